/*
 * Keeps the client container's child forms in step with one another and with its tab host.
 * _CheckRemisserDetails copies the sub-broker codes, rates and types entered on the
 * _RemissierDetails1 form into each visible row of the _RemissierDetails grid. It then stores the
 * applied rates in the Old* properties of that form's context, so the next call can tell rows
 * still holding the previous rate from rows edited by hand. GenerateForm places a child form in a
 * DocumentPanel inside MDIContainer, and while an inserted or updated record has no full name it
 * opens only ClientMaster. UpdateContractGrid sets the read-only state of the charge columns on
 * the institution-parameter grid from the client's charge flags, and GridColumnGenerator lays out
 * the columns of the search grid.
 */
using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Windows;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Bars;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Controls;
using System.Windows.Interactivity;
using DevExpress.Xpf.Docking.VisualElements;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Markup;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl
    {
        /// <summary>
        /// Walks rows 0 through VisibleRowCount - 1 of grdSubBrok, passing the loop counter as the
        /// row handle. In each row it rewrites four slots of nine columns: a sub-broker code, then
        /// a rate and a type for each of jobbing, delivery, futures and options. Text columns take
        /// the detail form's value unless that value is blank or whitespace, in which case the cell
        /// keeps what it had. Rate columns take the new rate only where the cell still equals the
        /// stored old rate.
        /// </summary>
        private void _CheckRemisserDetails()
        {
            // Nothing happens when the sub-broker grid form does not exist. The loop still runs
            // when _RemissierDetails1 is null, and every column it touches is then cleared:
            // jobbing rates are set to 0 and all other columns to an empty string.
            if (_RemissierDetails != null)
            {
                // Every rate comparison in this loop reads the Old* values as they were before
                // this call. Those values are refreshed only after the loop has covered all rows,
                // so each row is tested against the same baseline.
                for (var i = 0; i <= _RemissierDetails.grdSubBrok.VisibleRowCount - 1; i++)
                {
                    // A blank code on the detail form leaves the cell unchanged instead of erasing
                    // it. For example, a row holding code A keeps A when Csubrok11 is empty, and
                    // becomes B in every visible row when Csubrok11 is B.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Csubrok1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.RemissierDetail1Context.Csubrok11)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Csubrok1")
                            : _RemissierDetails1.RemissierDetail1Context.Csubrok11
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate1) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate1"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate11
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate1")
                        : 0);
                    // Type columns follow the same rule as codes, but they read the combo box's
                    // current Text instead of a context property.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype1")
                            : _RemissierDetails1.cbcjobbingtype1.Text
                        : string.Empty);

                    // Convert.ToString turns a null cell value into an empty string when its rate
                    // is not being replaced. A null cell reaches this branch when the Old value is
                    // not 0.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate1) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate1"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate11)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate1"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype1")
                            : _RemissierDetails1.cbcdeliverytype1.Text
                        : string.Empty);

                    // Futures rates are compared against OldFuturerate1, while the new value comes
                    // from Futuresrate11. The same pairing repeats in slots 2 to 4.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate1) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate1"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate11)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate1"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype1")
                            : _RemissierDetails1.cbcfuttype1.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate1) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate1"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate11)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate1"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype1")
                            : _RemissierDetails1.cbcoptiontype1.Text
                        : string.Empty);

                    // Slot 2 repeats slot 1 using the context's *12 properties and the cbc…2 combo
                    // boxes. Slots 3 and 4 do the same with *13 and *14, though their code columns
                    // are named Subrok3 and Subrok4 without the leading C.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Csubrok2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.RemissierDetail1Context.Csubrok12)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Csubrok2")
                            : _RemissierDetails1.RemissierDetail1Context.Csubrok12
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate2", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate2) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate2"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate12
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate2")
                        : 0);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype2")
                            : _RemissierDetails1.cbcjobbingtype2.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate2", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate2) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate2"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate12)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate2"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype2")
                            : _RemissierDetails1.cbcdeliverytype2.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate2", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate2) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate2"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate12)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate2"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype2")
                            : _RemissierDetails1.cbcfuttype2.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate2", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate2) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate2"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate12)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate2"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype2")
                            : _RemissierDetails1.cbcoptiontype2.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Subrok3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.RemissierDetail1Context.Subrok13)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Subrok3")
                            : _RemissierDetails1.RemissierDetail1Context.Subrok13
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate3) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate3"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate13
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate3")
                        : 0);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype3")
                            : _RemissierDetails1.cbcjobbingtype3.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate3) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate3"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate13)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate3"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype3")
                            : _RemissierDetails1.cbcdeliverytype3.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate3) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate3"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate13)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate3"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype3")
                            : _RemissierDetails1.cbcfuttype3.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate3) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate3"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate13)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate3"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype3")
                            : _RemissierDetails1.cbcoptiontype3.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Subrok4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.RemissierDetail1Context.Subrok14)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Subrok4")
                            : _RemissierDetails1.RemissierDetail1Context.Subrok14
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate4) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate4"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate14
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate4")
                        : 0);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype4")
                            : _RemissierDetails1.cbcjobbingtype4.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate4) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate4"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate14)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate4"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype4")
                            : _RemissierDetails1.cbcdeliverytype4.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate4) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate4"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate14)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate4"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype4")
                            : _RemissierDetails1.cbcfuttype4.Text
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate4) ==
                          Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate4"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate14)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate4"))
                        : string.Empty);
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype4")
                            : _RemissierDetails1.cbcoptiontype4.Text
                        : string.Empty);

                }
                // Without a detail form there are no new rates to store, so the Old* values stay
                // as they were after the grid has been cleared. The early return also keeps the
                // property reads below from running against a null form.
                if (_RemissierDetails1 == null)
                    return;
                // Records the rates just applied as the baseline for the next call. With Old =
                // 0.05 and new = 0.03, Old becomes 0.03 after this step, so only rows still at
                // 0.03 will follow the next change. Doing this before the loop would make every
                // comparison use the new rate, and rows at the former rate would then be left
                // untouched.
                _RemissierDetails1.RemissierDetail1Context.OldJobbingrate1 =
                                        _RemissierDetails1.RemissierDetail1Context.Jobbingrate11;
                _RemissierDetails1.RemissierDetail1Context.OldJobbingrate2 =
                                        _RemissierDetails1.RemissierDetail1Context.Jobbingrate12;
                _RemissierDetails1.RemissierDetail1Context.OldJobbingrate3 =
                                        _RemissierDetails1.RemissierDetail1Context.Jobbingrate13;
                _RemissierDetails1.RemissierDetail1Context.OldJobbingrate4 =
                                        _RemissierDetails1.RemissierDetail1Context.Jobbingrate14;
                // Delivery, futures and option baselines are stored the same way, giving sixteen
                // Old values across the four slots.
                _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate1 =
                                        _RemissierDetails1.RemissierDetail1Context.Deliveryrate11;
                _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate2 =
                    _RemissierDetails1.RemissierDetail1Context.Deliveryrate12;
                _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate3 =
                    _RemissierDetails1.RemissierDetail1Context.Deliveryrate13;
                _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate4 =
                    _RemissierDetails1.RemissierDetail1Context.Deliveryrate14;
                _RemissierDetails1.RemissierDetail1Context.OldFuturerate1 =
                                        _RemissierDetails1.RemissierDetail1Context.Futuresrate11;
                _RemissierDetails1.RemissierDetail1Context.OldFuturerate2 =
                                        _RemissierDetails1.RemissierDetail1Context.Futuresrate12;
                _RemissierDetails1.RemissierDetail1Context.OldFuturerate3 =
                                        _RemissierDetails1.RemissierDetail1Context.Futuresrate13;
                _RemissierDetails1.RemissierDetail1Context.OldFuturerate4 =
                                        _RemissierDetails1.RemissierDetail1Context.Futuresrate14;
                _RemissierDetails1.RemissierDetail1Context.OldOptionrate1 =
                                        _RemissierDetails1.RemissierDetail1Context.Optionrate11;
                _RemissierDetails1.RemissierDetail1Context.OldOptionrate2 =
                                        _RemissierDetails1.RemissierDetail1Context.Optionrate12;
                _RemissierDetails1.RemissierDetail1Context.OldOptionrate3 =
                                        _RemissierDetails1.RemissierDetail1Context.Optionrate13;
                _RemissierDetails1.RemissierDetail1Context.OldOptionrate4 =
                                        _RemissierDetails1.RemissierDetail1Context.Optionrate14;
            }
        }

        /// <summary>
        /// Shows vForm inside a new DocumentPanel tab of MDIContainer and gives it this container's
        /// DataContext. Any exception outside the inner add step ends in a message box with the
        /// exception message, and the method returns without selecting a tab.
        /// </summary>
        public void GenerateForm(FormName formName, BaseControl vForm)
        {
            try
            {
                // The non-short-circuit | evaluates both comparisons, which gives the same result
                // as || for these string tests. While a record is being inserted or updated, only
                // the ClientMaster form may open without a full name.
                if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                {
                    if (string.IsNullOrWhiteSpace(ClientInformationContext.Fullname) &&
                        formName != FormName.ClientMaster)
                    {
                        // BeginInvoke queues the focus request on the dispatcher instead of
                        // running it at once. The return leaves MDIContainer unchanged, so the
                        // user is sent to the full-name box instead of getting a new tab.
                        Dispatcher.BeginInvoke(() => { _ClientInformation.txtFullName.Focus(); });
                        return;
                    }
                }
                // Created before the branch is chosen; when a tab with the same caption is already
                // open, this panel is never added.
                var dp = new DocumentPanel();

                // When checkForm returns true, the panel gets only its content and caption. It
                // gets no button, closing or floating settings, AddCollection is not called, the
                // ribbon is not changed, and the return skips the final tab selection.
                if (checkForm(formName))
                {
                    vForm.DataContext = this.DataContext;
                    dp.Content = vForm;
                    dp.Caption = vForm.Title;
                    // Duplicates are detected by caption text alone. Any open panel whose Caption
                    // reads the same as vForm.Title stops the add, so two different forms with the
                    // same title share one tab. vForm has already received this DataContext even
                    // when it is not added.
                    for (var i = 0; i <= MDIContainer.Items.Count- 1; i++)
                    {
                        var str = MDIContainer.Items[i].Caption.ToString();
                        if (str == vForm.Title)
                            return;
                    }
                    MDIContainer.Items.Add(dp);
                    return;
                }
                else
                {
                    // This path configures the panel fully. ImmediatelyRemove takes the panel out
                    // of the container when it is closed, and the caption buttons let the user
                    // pin, float, minimize, maximize and restore it.
                    vForm.DataContext = this.DataContext;
                    dp.CustomizationCaption = vForm.Title;
                    dp.Caption = vForm.Title;
                    dp.Content = vForm;
                    dp.ClosingBehavior = ClosingBehavior.ImmediatelyRemove;
                    dp.FloatOnDoubleClick = true;
                    dp.ShowPinButton = true;
                    dp.ShowCloseButton = true;
                    dp.ShowRestoreButton = true;
                    dp.ShowMinimizeButton = true;
                    dp.ShowMaximizeButton = true;
                    dp.ShowRestoreButton = true;
                    dp.ShowBorder = true;
                    try
                    {
                        // The ribbon is minimized first, then the panel is added, then the form is
                        // registered through AddCollection. If any of these calls throws, the
                        // error is shown in message boxes and execution continues to the tab
                        // selection below.
                        ribbonControl1.IsMinimized = true;
                        MDIContainer.Items.Add(dp);
                        AddCollection(formName, vForm);
                    }
                    catch (Exception ex)
                    {
                        // With MessageBox.Show(text, caption, buttons), the fixed phrase appears
                        // in the body and the full exception text in the title bar. A second box
                        // follows with the inner exception message when there is one.
                        MessageBox.Show("Error While Adding New Form", Convert.ToString(ex), MessageBoxButton.OK);
                        if (ex.InnerException != null) MessageBox.Show(ex.InnerException.Message);
                    }
                }
                // Selects the last tab, which is the panel just added when the add succeeded. Only
                // the non-checkForm branch reaches this line.
                MDIContainer.SelectedTabIndex = MDIContainer.Items.Count - 1;
            }
            catch (Exception ex)
            {
                // Only the exception message is shown here; unlike GridColumnGenerator, nothing is
                // written to the error log.
                MessageBox.Show(ex.Message);
                return;
            }
        }

        /// <summary>
        /// Ties the read-only state of five charge columns on the institution-parameter grid to the
        /// client's flags. A true flag makes its column read-only; for example, Chargeservicetax =
        /// true locks colServiceTax. The columns are assigned once per call rather than bound, so
        /// the method must run again after the flags change.
        /// </summary>
        public void UpdateContractGrid()
        {
            // If either form or either context is missing, the call does nothing and the columns
            // keep whatever state they had.
            if (_InstParameter != null && _InstParameter.InstitutionParameterContext != null &&
                _ClientInformation != null && _ClientInformation.ClientInformationContext != null)
            {
                _InstParameter.colServiceTax.ReadOnly = _ClientInformation.ClientInformationContext.Chargeservicetax;
                _InstParameter.colTT.ReadOnly = _ClientInformation.ClientInformationContext.Chargeturnovertax;
                _InstParameter.colStampTax.ReadOnly = _ClientInformation.ClientInformationContext.Cstampcharges;
                _InstParameter.colOtherCharges.ReadOnly = _ClientInformation.ClientInformationContext.Cothercharges;
                _InstParameter.colSTTCharges.ReadOnly = _ClientInformation.ClientInformationContext.Chargestttax;
            }
        }

        /// <summary>
        /// Defines the eight columns of the search grid by passing a set of pipe-separated strings
        /// to SearchBox.Generate. Any exception is written to the error log through LDErrorWriter
        /// and is not rethrown or shown to the user.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox scSearchBox = new SearchBox();
                var columnHeader = string.Empty;
                var columnWidth = string.Empty;
                var dataType = string.Empty;
                var bindingPath = string.Empty;
                var parameters = string.Empty;
                var readOnly = string.Empty;

                // The six strings run in parallel, and the nth entry of each describes one column.
                // The first column is headed Client Code, bound to CCLIENTCODE, 150 wide, with
                // type C, parameter Y and read-only N. Adding or removing a column means editing
                // all six strings at the same position.
                columnHeader = "Client Code|Client Name|Client Branch|A/C Open Date|Client Terminal Detail|Client Pan Number|Client E-Mail|Client Mobile";
                columnWidth = "150|250|120|120|100|100|180|150";
                dataType = "C|C|C|C|C|C|C|C";
                // Binding paths are upper-case field names such as CCLIENTCODE. The A/C Open Date
                // column binds DACCOUNTOPENDON but is still typed C like the others.
                bindingPath = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|DACCOUNTOPENDON|CTERMINALID|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                parameters = "Y|Y|Y|Y|Y|Y|Y|Y";
                readOnly = "N|N|N|N|N|N|N|N";

                // The argument order differs from the declaration order above: bindingPath comes
                // second, and columnWidth comes fourth after parameters. The grid being filled is
                // gcSearch.GridControl.
                scSearchBox.Generate(columnHeader, bindingPath, parameters, columnWidth, dataType, readOnly, gcSearch.GridControl,
                   "", false, "", "");
            }
            catch (Exception ex)
            {
                // Logs the message, the stack trace and the current method's name, which is
                // obtained by reflection.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the File New bar item by calling AddDefaultControl; the sender and click
        /// arguments are not used.
        /// </summary>
        private void biFileNew_ItemClick(object sender, ItemClickEventArgs e)
        {
            AddDefaultControl();
        }
    }
}
