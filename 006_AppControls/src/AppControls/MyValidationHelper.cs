/*
 * Validation helpers for DevExpress editors and grid views. The attached Validate property
 * subscribes ValidateRule to an editor's Validate event, and that handler fails empty values using
 * the label found by GetErrorLabel. IsValid on a FrameworkElement follows several steps. It pushes
 * EditValue bindings and runs DoValidate on the editors under the element through
 * SetValidationSourceAll. It then reads ValidationService errors for the base control and records
 * new ones in that control's ValidationCollector, which decides the result. The
 * ValidationEventArgs extensions check strings, dates and numbers and write the error into the
 * args.
 */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraEditors.DXErrorProvider;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    public static class MyValidationHelper
    {
        // The rule a screen names on an editor in XAML (Empty, LookUpEmptyCheck).
        // Either rule fails an empty value, as IsValidString does.
        public static readonly DependencyProperty ValidateProperty =
            DependencyProperty.RegisterAttached("Validate", typeof(string), typeof(MyValidationHelper),
                new PropertyMetadata(null, (d, e) =>
                {
                    // Targets that are not BaseEdit are ignored, so the property has no effect
                    // there.
                    BaseEdit edit = d as BaseEdit;
                    if (edit == null) return;
                    // Detaching first keeps a second assignment from subscribing the handler
                    // twice; a null or empty value leaves it detached.
                    edit.Validate -= ValidateRule;
                    if (!string.IsNullOrEmpty((string)e.NewValue)) edit.Validate += ValidateRule;
                }));
        private static void ValidateRule(object sender, ValidationEventArgs e)
        {
            // The label becomes the message prefix, so a control labelled "Name" shows "Name is
            // Required".
            e.IsValidString(GetErrorLabel((DependencyObject)sender));
        }
        public static string GetValidate(DependencyObject d) { return (string)d.GetValue(ValidateProperty); }
        public static void SetValidate(DependencyObject d, string value) { d.SetValue(ValidateProperty, value); }

        /// <summary>
        /// Commits the pending cell edit first so the row being edited is included. It returns true
        /// at the first index for which GetErrorRowByIndex gives null. Example: three rows where
        /// rows 0 and 1 have errors and row 2 does not returns true. If every row has an error, or
        /// the ItemsSource is null or not an IList, it returns false.
        /// </summary>
        public static bool HasValidRows(this EvraNex vMyTableView)
        {
            ((DataViewBase)vMyTableView).CommitEditing(true, false);

            List<ValidationSettings> ValidationCollector = null;
            bool IsValidRowAvailable = false;
            var SourceCollection = ((DataControlBase)((GridViewBase)vMyTableView).Grid).ItemsSource as System.Collections.IList;
            ValidationCollector = new List<ValidationSettings>();

            if (SourceCollection != null)
            {
                BaseControl myControl = vMyTableView.GetBaseControl();
                for (int i = 0; i < SourceCollection.Count; i++)
                {
                    var myRow = vMyTableView.GetErrorRowByIndex(i);
                    if (myRow == null)
                    {
                        IsValidRowAvailable = true;
                        break;
                    }
                }
            }
            return IsValidRowAvailable;
        }


        public static bool IsValidString(this ValidationEventArgs vValidationEventArgs, string vFieldName = "")
        {
            bool IsValid = true;

            // Convert.ToString turns null into an empty string, so null, empty and whitespace all
            // fail; with the default field name the message is just " is Required".
            if (string.IsNullOrWhiteSpace(Convert.ToString(vValidationEventArgs.Value)))
            {
                vValidationEventArgs.IsValid = false;
                vValidationEventArgs.ErrorContent = vFieldName + " is Required";
                vValidationEventArgs.ErrorType = ErrorType.Information;
                vValidationEventArgs.Handled = true;
                IsValid = false;
            }
            else
            {
                IsValid = true;
            }
            return IsValid;
        }
        /// <summary>
        /// Error content may be an object array holding the control at index 0 and the display text
        /// at index 1; other content is shown as its string form.
        /// </summary>
        static string DisplayData(object o)
        {
            if (o is object[])
            {
                object[] vObjectArray = o as object[];
                return Convert.ToString(vObjectArray[1]);
            }
            else
                return Convert.ToString(o);
        }
        static System.Windows.Controls.Control DisplayData2(object o)
        {
            if (o is object[])
            {
                object[] vObjectArray = o as object[];
                return (System.Windows.Controls.Control)vObjectArray[0];
            }
            else
                return null;
        }

        /// <summary>
        /// The lookup order is the RequiredLabel set on the control, then the Label of the nearest
        /// parent LayoutItem, then the fixed fallback text.
        /// </summary>
        public static string GetErrorLabel(DependencyObject vControl)
        {
            string vError = "Selecte Label For Validation";
            string vLabel = string.Empty;

            vLabel = MyControlManager.GetRequiredLabel(vControl);

            if (!string.IsNullOrWhiteSpace(vLabel))
            {
                vError = vLabel;
            }
            else
            {


                LayoutItem Item = DevExpress.Xpf.Core.Native.LayoutHelper.FindParentObject<LayoutItem>(vControl);

                if (Item != null)
                {
                    vError = Convert.ToString(Item.Label);
                }
            }
            return vError;
        }

        /// <summary>
        /// EvraNex always counts as valid here; grid rows are checked through HasValidRows.
        /// With no sources given, only the base control's EditValue binding is pushed before
        /// validating.
        /// </summary>
        public static bool IsValid(this FrameworkElement vControl, params FrameworkElement[] vUpdateSources)
        {

            // Validation errors and the collector are read from the base control, either the
            // element itself or the BaseControl found through GetBaseControl.
            BaseControl vBase = null;
            vBase = vControl as BaseControl;
            if (vBase == null)
                vBase = vControl.GetBaseControl();

            if (vControl is EvraNex)
            {

                return true;
            }
            if (vUpdateSources == null || vUpdateSources.Count() == 0)
            {
                vUpdateSources = new FrameworkElement[1];
                vUpdateSources[0] = vBase;

            }

            foreach (var item in vUpdateSources)
            {
                MyControlManager.UpdateMySource(item, "EditValue");
            }



            // Runs after the bindings are pushed, so editors validate the values just written to
            // their sources.
            SetValidationSourceAll(vControl);
            ReadOnlyObservableCollection<BaseValidationError> validationErrors = ValidationService.GetValidationErrors(vBase);
            if (validationErrors == null)
                return true;

            // An error of type None whose text is "Error" short-circuits: its control gets focus
            // and false is returned without touching the collector.
            var qErrors = validationErrors.FirstOrDefault(m => m.ErrorType == ErrorType.None && DisplayData(m.ErrorContent).Equals("Error"));
            if (qErrors != null)
            {
                var vDisplayObject = Convert.ToString(qErrors.ErrorContent);
                var vControlError = MyExtendedMethods.FindErrorControl(vBase, vDisplayObject) as System.Windows.Controls.Control;
                BaseControl.SetFocus(vControlError);
                return false;
            }
            else
            {
                foreach (var item in validationErrors)
                {
                    // Grid cell errors are skipped here; rows are checked through HasValidRows
                    // instead.
                    if (item is GridCellValidationError)
                    {
                        continue;
                    }
                    // Messages already in the collector are skipped, so calling IsValid again does
                    // not add duplicates.
                    if (vBase.ValidationCollector.Any(c => c.ErrorMessage == Convert.ToString(DisplayData(item.ErrorContent))))
                    {
                        continue;
                    }
                    else
                    {
                        if (DisplayData2(item.ErrorContent) != null)
                        {
                            // Errors from disabled, read-only or collapsed editors are ignored.
                            // The control at index 0 is cast to BaseEdit here, so it has to be
                            // one.
                            if (!(DisplayData2(item.ErrorContent).IsEnabled && !((BaseEdit)DisplayData2(item.ErrorContent)).IsReadOnly && DisplayData2(item.ErrorContent).Visibility != Visibility.Collapsed))
                            {
                                continue;
                            }

                            var vSettings = vBase.AddValidation(DisplayData(item.ErrorContent));
                            vSettings.ValidationControl = MyExtendedMethods.FindErrorControl(vBase, vSettings.ErrorMessage);
                        }
                        else
                        {
                            var vSettings = vBase.AddValidation(DisplayData(item.ErrorContent));
                            vSettings.ValidationControl = MyExtendedMethods.FindErrorControl(vBase, vSettings.ErrorMessage);
                        }
                    }
                }



                // The collector is not cleared here, so entries that were present before this call
                // also make the result false.
                if (vBase.ValidationCollector.Count() > 0)
                    return false;
                else
                {
                    return true;
                }
            }
        }

        public static bool IsValid(this BaseEdit vBaseEditItem, bool ShowMessageOnError = false)
        {
            // The result depends only on HasValidationError after DoValidate runs.
            bool results = vBaseEditItem.DoValidate();


            if (vBaseEditItem.HasValidationError)
            {
                BaseControl myBase = vBaseEditItem.GetBaseControl();
            }
            return (!vBaseEditItem.HasValidationError) ? true : false;
        }

        /// <summary>
        /// Walks only Panel.Children, so editors inside non-panel containers are not reached.
        /// Editors that sit in a GridCell or have no Parent are skipped.
        /// </summary>
        private static void SetValidationSourceAll(UIElement vElement)
        {
            BaseEdit vEdit = vElement as BaseEdit;
            if (vEdit != null && vEdit.Parent != null && vEdit.Parent.GetType() != typeof(GridCell))
            {
                bool vResult = vEdit.DoValidate();
            }
            else
            {
                System.Windows.Controls.Panel vPanel = vElement as System.Windows.Controls.Panel;
                if (vPanel != null)
                {
                    foreach (UIElement vChild in vPanel.Children)
                    {
                        SetValidationSourceAll(vChild);
                    }
                }
            }
        }



        public static bool IsValidDate(this ValidationEventArgs vValidationEventArgs)
        {
            // Null or a date later than now fails. The cast assumes Value is a DateTime. ErrorType
            // is left unchanged, unlike in the string and number checks.
            if (vValidationEventArgs.Value == null || (DateTime)vValidationEventArgs.Value > DateTime.Now)
            {
                vValidationEventArgs.IsValid = false;
                vValidationEventArgs.ErrorContent = "Please Select Valid Date";
                vValidationEventArgs.Handled = true;
            }
            return vValidationEventArgs.IsValid;
        }
        public static bool IsValidNumber(this ValidationEventArgs vValidationEventArgs, string vFieldName = "")
        {
            bool IsValid = true;

            // Empty or zero fails. Convert.ToInt64 rounds a fractional value, so 0.4 becomes 0 and
            // fails, and it throws FormatException on non-numeric text.
            if (string.IsNullOrWhiteSpace(Convert.ToString(vValidationEventArgs.Value)) || Convert.ToInt64(vValidationEventArgs.Value) == 0)
            {
                vValidationEventArgs.IsValid = false;
                vValidationEventArgs.ErrorContent = vFieldName + " is Required";
                vValidationEventArgs.ErrorType = ErrorType.Information;
                vValidationEventArgs.Handled = true;
                IsValid = false;
            }
            else
            {
                IsValid = true;
            }
            return IsValid;
        }
    }

    /// <summary>
    /// Keeps content, type and exception in its own fields behind settable properties.
    /// </summary>
    public class MyBaseValidationError : DevExpress.Xpf.Editors.Validation.BaseValidationError
    {
        object _ErrorContent;
        ErrorType _ErrorType;
        Exception _Exception;

        public object ErrorContent { get => _ErrorContent; set => _ErrorContent = value; }
        public ErrorType ErrorType { get => _ErrorType; set => _ErrorType = value; }
        public Exception Exception { get => _Exception; set => _Exception = value; }
    }

}
