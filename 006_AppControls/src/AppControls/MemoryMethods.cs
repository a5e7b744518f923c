/*
 * Resets WPF and DevExpress controls so they can be reused or let go. A set of ClearPropertyValues
 * extension overloads removes the local values of chosen dependency properties, so each property
 * falls back to its style, inherited or default value. UnRegisterElementName removes an element's
 * name from a parent's name scope, and GarbageCollection forces full collections. The compiler
 * picks an overload from the type of the extended parameter. The clearing itself is done on the
 * second argument, and most overloads first check that argument's runtime type, so an element of
 * another type is left untouched. Work inside each try block hands any exception to
 * AppErrorWriter.WriteErrorLog and returns normally, so a control can end up partly cleared. No
 * state is kept between calls.
 */
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using LayoutGroup = DevExpress.Xpf.LayoutControl.LayoutGroup;
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// Must stay static and non-generic for its methods to be usable as extension methods.
    /// </summary>
    public static class MemoryMethods
    {
        /// <summary>
        /// Runs two blocking full collections, each followed by a wait for finalizers, and then
        /// tells the runtime not to finalize vFrameworkElement. The element takes no part in the
        /// collections; it is passed only to SuppressFinalize.
        /// </summary>
        public static void GarbageCollection(FrameworkElement vFrameworkElement)
        {            
            // Any exception from the GC calls below, including the one for a null element, is
            // caught and logged rather than thrown to the caller.
            try
            {
                // Forcing Garbage Clean (GC)
                GC.Collect();
                // Blocks until the finalizer thread has run every finalizer queued by the
                // collection above. Objects with finalizers survive that first pass because they
                // must stay alive until their finalizers run.
                GC.WaitForPendingFinalizers();
                // Now that their finalizers have run, this second pass can reclaim the objects
                // that the first pass could only queue.
                GC.Collect();
                // Waits again for finalizers queued by the second pass, so the method returns only
                // after both rounds have finished.
                GC.WaitForPendingFinalizers();


                // Removes vFrameworkElement from finalization. A null argument makes this call
                // throw ArgumentNullException, which the catch below logs.
                GC.SuppressFinalize(vFrameworkElement);
            }
            catch (System.Exception ex)
            {                
                // Errors are logged and swallowed, and the void return gives the caller no sign of
                // failure.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Removes vFrameworkElement's name from the name scope reached through vParent, so
        /// FindName on that scope no longer returns the element and the name can be registered
        /// again. Names that are empty, whitespace, or that start with the core text for key 201
        /// are left alone.
        /// </summary>
        public static void UnRegisterElementName(this BaseControl vParent, FrameworkElement vFrameworkElement)
        {
            // An unnamed element was never registered, so there is nothing to remove. This check
            // sits outside the try, so a null vFrameworkElement raises to the caller instead of
            // being logged.
            if (!String.IsNullOrWhiteSpace(vFrameworkElement.Name))
            {
                // Only the prefix lookup and UnregisterName are covered by the handler.
                try
                {
                    // StartsWith(string) uses a culture-aware, case-sensitive comparison, so only
                    // names that begin with exactly that text keep their registration.
                    if (!vFrameworkElement.Name.StartsWith(AppCoreTexts.GetCoreText(201)))   // "DeleteControl"
                        vParent.UnregisterName(vFrameworkElement.Name);
                }
                catch (System.Exception ex)
                {                    
                    // UnregisterName throws when the name cannot be found in the scope, for
                    // example on a second call for the same element. That case ends here and is
                    // only logged.
                    AppErrorWriter.WriteErrorLog(ex);
                }
            }
        }


        /// <summary>
        /// This clears the custom row, selection and report properties of an EvraNex and drops
        /// its printable link reference.
        /// </summary>
        public static void ClearPropertyValues(this EvraNex vEvraNex, FrameworkElement vFrameworkElement)
        {
            // Once any ClearValue throws, the rest of the sequence is skipped, so the later
            // properties and _PrintableControlLink keep their current values.
            try
            {
                // An element that is not an EvraNex falls through with nothing cleared and nothing
                // logged.
                if (vFrameworkElement is EvraNex)
                {
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.SetRowLimitProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.RowLimitProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.ActivateEnableDisableProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.AllowCommitOnCellValueChangedProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.StoreRowStateProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.ErrorMessageProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.CustomReportHeaderProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.ClientIDForReportProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.IsAddEnabledProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.BestFitOnSourceChangeProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.ValidateBeforeAddProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.AllowAddButtonProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.AllowDeleteButtonProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.SetSelectionBoxBehaviourProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.SelectionBoxVisibleProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.CheckBoxEnableProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.SelectionBoxHeaderProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.SelectionCheckBoxProperty);
                    ((EvraNex)vFrameworkElement).ClearValue(EvraNex.CheckBoxEnableProperty);
                    ((EvraNex)vFrameworkElement)._PrintableControlLink = null;
                }
            }
            catch (System.Exception ex)
            {                
                // The exception is logged and swallowed, and the caller returns as if the clearing
                // had finished.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Clears a GridControl's columns and the local values of its data source,
        /// column-generation flags, current cell, column and item, summary sources, view and layout
        /// settings.
        /// </summary>
        public static void ClearPropertyValues(this GridControl vGridControl, FrameworkElement vFrameworkElement)
        {
            // The columns are removed before ItemsSource is cleared. If Columns.Clear throws, the
            // data source stays set and nothing below runs.
            try
            {
                // Columns is a collection rather than a single dependency property value, so
                // ClearValue cannot empty it; it is emptied directly before the ClearValue calls.
                if (vFrameworkElement is GridControl)
                {
                    ((GridControl)vFrameworkElement).Columns.Clear();
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.ItemsSourceProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.AutoPopulateColumnsProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.AutoGenerateColumnsProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.CurrentCellValueProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.CurrentColumnProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.CurrentItemProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.FontFamilyProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.GroupSummarySourceProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.HorizontalAlignmentProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.IsEnabledProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.MarginProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.ToolTipProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.TotalSummarySourceProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.VerticalAlignmentProperty);
                    ((GridControl)vFrameworkElement).ClearValue(GridControl.ViewProperty);
                }
            }
            catch (System.Exception ex)
            {                
                // Logged and swallowed, as in the other overloads.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Clears the columns of the grid that the LookUpEdit returns from GetGridControl, then the
        /// editor's local ItemsSource and ActualWidth values.
        /// </summary>
        public static void ClearPropertyValues(this LookUpEdit vLookUpEdit, FrameworkElement vFrameworkElement)
        {
            // A failure in the grid lookup or in either ClearValue ends the method here without
            // clearing the remaining values.
            try
            {
                // Other element types are skipped silently.
                if (vFrameworkElement is LookUpEdit)
                {
                    // GetGridControl is called twice. The null check lets an editor that returns
                    // no grid still have its ItemsSource cleared.
                    if (((LookUpEdit)vFrameworkElement).GetGridControl() != null)
                        ((LookUpEdit)vFrameworkElement).GetGridControl().Columns.Clear();

                    ((LookUpEdit)vFrameworkElement).ClearValue(LookUpEdit.ItemsSourceProperty);
                    ((LookUpEdit)vFrameworkElement).ClearValue(LookUpEdit.ActualWidthProperty);

                }
            }
            catch (System.Exception ex)
            {                
                // Logged only, so the caller keeps going with whatever state the editor reached.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }
        
        /// <summary>
        /// Resets a ComboBoxEdit's member mapping, text, items, popup sizes, selection, filtering,
        /// popup behaviour, layout values and Tag to what its style or defaults supply.
        /// </summary>
        public static void ClearPropertyValues(this ComboBoxEdit vComboBoxEdit, FrameworkElement vFrameworkElement)
        {
            // The member mapping is cleared first, then the text, items and selection. If one
            // ClearValue throws, every value after it keeps its current setting.
            try
            {
                // Tag is cleared through FrameworkElement.TagProperty, the same identifier every
                // FrameworkElement uses, so anything the caller stored in Tag is dropped as well.
                if (vFrameworkElement is ComboBoxEdit)
                {
                    /// Edit
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.DisplayMemberProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.ValueMemberProperty);
                    //_ClearPropertyValuesOnDefaultStyles
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.HorizontalAlignmentProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.VerticalAlignmentProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.WidthProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.HeightProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.TextProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.ItemsSourceProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.PopupHeightProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.PopupWidthProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.PopupMaxWidthProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.PopupMaxHeightProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.EditValueProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.SelectedIndexProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.SelectedItemProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.MarginProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.AutoCompleteProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.IncrementalFilteringProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(ComboBoxEdit.ImmediatePopupProperty);
                    ((ComboBoxEdit)vFrameworkElement).ClearValue(FrameworkElement.TagProperty);
                }


            }
            catch (System.Exception ex)
            {                
                // Logged and swallowed.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Resets a CheckEdit's checked state and three-state mode, together with its size,
        /// alignment, enabled state, tooltip, edit value, margin and Tag, so a reused CheckEdit
        /// shows whatever check state its style or default gives.
        /// </summary>
        public static void ClearPropertyValues(this CheckEdit vCheckEdit, FrameworkElement vFrameworkElement)
        {
            // A throw part-way leaves the later values, such as EditValue and Tag, as they were.
            try
            {
                // An element of any other type is ignored without logging.
                if (vFrameworkElement is CheckEdit)
                {
                    //CheckEdit
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.IsCheckedProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.IsThreeStateProperty);
                    //_ClearPropertyValuesOnDefaultStyles
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.HorizontalAlignmentProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.VerticalAlignmentProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.WidthProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.HeightProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.IsEnabledProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.ToolTipProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.EditValueProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(CheckEdit.MarginProperty);
                    ((CheckEdit)vFrameworkElement).ClearValue(FrameworkElement.TagProperty);
                }
            }
            catch (System.Exception ex)
            {                
                // Logged only.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Returns a TextEdit to its style and default values for text and edit value, formatting,
        /// fonts and colours, masks, size limits, read-only and enabled state, null text and tab
        /// order.
        /// </summary>
        public static void ClearPropertyValues(this TextEdit vTextEdit, FrameworkElement vFrameworkElement)
        {
            // The sequence has no rollback, so an exception leaves the earlier values cleared and
            // the later ones untouched.
            try
            {
                // Text and EditValue are cleared as separate values, and the mask settings one by
                // one, so each falls back on its own to its style or default.
                if (vFrameworkElement is TextEdit)
                {
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.TextDecorationsProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.TextWrappingProperty);
                    //_ClearPropertyValuesOnDefaultStyles
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.HorizontalAlignmentProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.VerticalAlignmentProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.WidthProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.HeightProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.TextProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.TextTrimmingProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.ToolTipProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.AllowNullInputProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.BackgroundProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.DisplayFormatStringProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.EditValueProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.FontFamilyProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.FontSizeProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.FontWeightProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MarginProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.ForegroundProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.IsReadOnlyProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.IsEnabledProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaskAutoCompleteProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaskCultureProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaskProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaskTypeProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaskUseAsDisplayFormatProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaxHeightProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MinHeightProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaxWidthProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MinWidthProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.MaxLengthProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.NullTextProperty);
                    ((TextEdit)vFrameworkElement).ClearValue(TextEdit.TabIndexProperty);
                }
            }
            catch (System.Exception ex)
            {                
                // Logged and swallowed.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// This clears the same set of values as the TextEdit overload, and also clears DateTime
        /// and Visibility.
        /// </summary>
        public static void ClearPropertyValues(this DateEdit vDateEdit, FrameworkElement vFrameworkElement)
        {
            // An exception stops the sequence, so the values listed after the failing one keep
            // their local settings.
            try
            {
                // DateTime is cleared first, before the text and EditValue values that follow.
                if (vFrameworkElement is DateEdit)
                {
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.DateTimeProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.TextDecorationsProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.TextWrappingProperty);
                    //_ClearPropertyValuesOnDefaultStyles
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.HorizontalAlignmentProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.VerticalAlignmentProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.WidthProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.HeightProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.TextProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.TextTrimmingProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.ToolTipProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.AllowNullInputProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.BackgroundProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.DisplayFormatStringProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.EditValueProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.FontFamilyProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.FontSizeProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.FontWeightProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MarginProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.ForegroundProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.IsReadOnlyProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.IsEnabledProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.VisibilityProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaskAutoCompleteProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaskCultureProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaskProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaskTypeProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaskUseAsDisplayFormatProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaxHeightProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MinHeightProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaxWidthProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MinWidthProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.MaxLengthProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.NullTextProperty);
                    ((DateEdit)vFrameworkElement).ClearValue(DateEdit.TabIndexProperty);
                }
            }
            catch (System.Exception ex)
            {                
                // Logged only, with no sign to the caller.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Resets a LayoutItem's content, label text, label placement and alignment, content
        /// alignment, and its own size, alignment and visibility.
        /// </summary>
        public static void ClearPropertyValues(this LayoutItem vLayoutItem, FrameworkElement vFrameworkElement)
        {
            // A failing ClearValue skips everything listed after it.
            try
            {
                // Content is cleared first, so the item lets go of its hosted element even if a
                // later label or layout value fails to clear.
                if (vFrameworkElement is LayoutItem)
                {
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.ContentProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.LabelProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.LabelPositionProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.LabelHorizontalAlignmentProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.LabelVerticalAlignmentProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.VerticalContentAlignmentProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.HorizontalContentAlignmentProperty);
                    
                    //_ClearPropertyValuesOnDefaultStyles
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.HorizontalAlignmentProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.VerticalAlignmentProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.WidthProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.HeightProperty);
                    ((LayoutItem)vFrameworkElement).ClearValue(LayoutItem.VisibilityProperty);
                }
            }
            catch (System.Exception ex)
            {
                // Logged and swallowed.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// LayoutGroup here is the LayoutControl namespace's type, chosen by the alias at the top
        /// of the file, because the imported Docking namespace also declares a LayoutGroup and the
        /// bare name would be ambiguous.
        /// </summary>
        public static void ClearPropertyValues(this LayoutGroup vLayoutGroup, FrameworkElement vFrameworkElement)
        {
            // The work runs in a fixed order with no rollback, so a throw leaves the remaining
            // values as they were.
            try
            {
                // Name is cleared too, which sets it back to an empty string.
                // UnRegisterElementName skips empty names, so it must run before this overload
                // while the name is still there.
                if (vFrameworkElement is LayoutGroup)
                {
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.ItemSpaceProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.ItemLabelsAlignmentProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.HeaderProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.HeaderTemplateProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.ViewProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.OrientationProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.PaddingProperty);
                    //_ClearPropertyValuesOnDefaultStyles
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.HorizontalAlignmentProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.VerticalAlignmentProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.WidthProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.HeightProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.VisibilityProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.NameProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.IsCollapsibleProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.IsEnabledProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.IsCollapsedProperty);
                    ((LayoutGroup)vFrameworkElement).ClearValue(LayoutGroup.BackgroundProperty);
                }
            }
            catch (System.Exception ex)
            {
                // Logged only.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Clears the same set of values as the LayoutGroup overload, but on a LayoutControl,
        /// including Name. The same rule applies: call UnRegisterElementName first.
        /// </summary>
        public static void ClearPropertyValues(this LayoutControl vLayoutGroup, FrameworkElement vFrameworkElement)
        {
            // A throw part-way leaves the later values, Background among them, unchanged.
            try
            {
                // An element of any other type is skipped without logging.
                if (vFrameworkElement is LayoutControl)
                {
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.ItemSpaceProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.ItemLabelsAlignmentProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.HeaderProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.HeaderTemplateProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.ViewProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.OrientationProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.PaddingProperty);
                    //_ClearPropertyValuesOnDefaultStyles
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.HorizontalAlignmentProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.VerticalAlignmentProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.WidthProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.HeightProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.VisibilityProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.NameProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.IsCollapsibleProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.IsEnabledProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.IsCollapsedProperty);
                    ((LayoutControl)vFrameworkElement).ClearValue(LayoutControl.BackgroundProperty);
                }
            }
            catch (System.Exception ex)
            {                
                // Logged and swallowed.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Clears the three-state flag, IsEnabled, ToolTip and Tag on a CheckEditSettings object.
        /// The extended parameter only selects this overload; the second argument is the object
        /// that gets cleared.
        /// </summary>
        public static void ClearPropertyValues(this CheckEditSettings vCheckEdit, CheckEditSettings vFrameworkElement)
        {
            // An exception stops the sequence, so Tag and the other later values may keep their
            // current settings.
            try
            {
                // The parameter is already typed as CheckEditSettings, so only null is screened
                // out; a null argument does nothing and logs nothing.
                if (vFrameworkElement != null)
                {
                    //CheckEditSettings
                    vFrameworkElement.ClearValue(CheckEditSettings.IsThreeStateProperty);
                    // IsEnabled and the two values after it are reached through the ContentElement
                    // and FrameworkContentElement identifiers rather than FrameworkElement ones.
                    vFrameworkElement.ClearValue(ContentElement.IsEnabledProperty);
                    vFrameworkElement.ClearValue(FrameworkContentElement.ToolTipProperty);
                    vFrameworkElement.ClearValue(FrameworkContentElement.TagProperty);
                }
            }
            catch (System.Exception ex)
            {                
                // Logged and swallowed, like every other overload here.
                AppErrorWriter.WriteErrorLog(ex);
            }
        }
    }
}
