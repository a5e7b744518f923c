/*
 * Pushes the values edited in the `_RemissierDetails1` panel into every row of the `grdSubBrok`
 * grid on `_RemissierDetails`, then records those values as the new baseline for the next call. It
 * also copies the typed state and city into the client information context when the record is
 * being inserted or updated. `ErrorGenForm` maps a form name to one of the toolbar click handlers.
 * The `Old*` properties of `RemissierDetail1Context` are the shared state between calls: the grid
 * loop reads them before the baseline step overwrites them, so the two steps must stay in that
 * order.
 */
#region Using Directives
using System;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using Model;
using FenraTo.ClientMaster;
using System.Windows;
#endregion

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientContainer.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        #region Methods

        /// <summary>
        /// Works through four numbered groups, 1 to 4, with nine columns each: the sub-broker code,
        /// the jobbing, delivery, futures and option rates, their four type columns, and
        /// `cvolbrok`. Each group has three kinds of rule. A code column is overwritten outright. A
        /// rate column takes the panel's new value only when the cell still equals the stored `Old`
        /// value. A type column takes the combo text only when that text isn't blank. When
        /// `_RemissierDetails1` is null, every rate and type column is cleared instead.
        /// </summary>
        private void _CheckRemisserDetails()
        {
            // Without the grid panel, both the row loop and the baseline update are skipped. The
            // client information step further down still runs.
            if (_RemissierDetails != null)
            {
                // The index `i` runs from 0 to `VisibleRowCount` minus one and is passed as the
                // row argument to `GetCellValue` and `SetCellValue`. When the count is 0 the body
                // never runs, and the baseline below is still reset.
                for (int i = 0; i <= _RemissierDetails.grdSubBrok.VisibleRowCount - 1; i++)
                {
                    // The sub-broker code is copied to every row with no comparison, so any
                    // per-row value is replaced. If the panel is missing, the cell is set to
                    // `string.Empty`.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Csubrok1", _RemissierDetails1 != null
                        ? _RemissierDetails1.RemissierDetail1Context.Csubrok11
                        : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate1) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate1"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate11
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate1") : 0);

                    // If the combo box text is empty or only whitespace, the cell's current value
                    // is written back unchanged. Otherwise the combo text overwrites it in every
                    // row, so a type chosen in the panel wins over any per-row type. A missing
                    // panel clears the cell to `string.Empty`.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype1")
                            : _RemissierDetails1.cbcjobbingtype1.Text : string.Empty);

                    // Delivery, futures and option rates follow the same "unchanged since the last
                    // baseline" test as the jobbing rate. Here both branches are passed through
                    // `Convert.ToString` before writing, so these cells receive strings. A null
                    // cell value compares as 0 and is written back as an empty string.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate1) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate1"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate11)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate1")) : string.Empty);


                    // Same blank-text rule as the jobbing type, using the delivery type combo.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype1")
                            : _RemissierDetails1.cbcdeliverytype1.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate1) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate1"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate11)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate1")) : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype1")
                            : _RemissierDetails1.cbcfuttype1.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate1", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate1) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate1"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate11)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate1")) : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype1", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype1.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype1")
                            : _RemissierDetails1.cbcoptiontype1.Text : string.Empty);

                    // This column is compared as a string, not a double, so "05" and "5" count as
                    // different. When the cell equals `OldcVolBrokCode1`, it is replaced with
                    // `OldcVolBrokCode11`, which is the value the baseline step later copies into
                    // `OldcVolBrokCode1`.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "cvolbrok1", _RemissierDetails1 != null
                        ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode1) == Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok1"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode11)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok1")) : string.Empty);





                    // Group 2 repeats group 1's nine rules column for column, reading the context
                    // properties and combo boxes that end in 2. Its code column is overwritten
                    // with no comparison.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Csubrok2", _RemissierDetails1 != null
                        ? _RemissierDetails1.RemissierDetail1Context.Csubrok12
                       : string.Empty);


                    // Compared against `OldJobbingrate2` and replaced with `Jobbingrate12`, with
                    // the same exact-equality and null-as-0 behaviour as group 1.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate2", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate2) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate2"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate12
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate2") : 0);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype2")
                            : _RemissierDetails1.cbcjobbingtype2.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate2", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate2) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate2"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate12)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate2")) : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype2")
                            : _RemissierDetails1.cbcdeliverytype2.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate2", _RemissierDetails1 != null
                       ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate2) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate2"))
                           ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate12)
                           : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate2")) : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype2")
                            : _RemissierDetails1.cbcfuttype2.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate2", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate2) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate2"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate12)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate2")) : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype2", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype2.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype2")
                            : _RemissierDetails1.cbcoptiontype2.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "cvolbrok2", _RemissierDetails1 != null
                        ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode2) == Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok2"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode12)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok2")) : string.Empty);

                    // Group 3 starts here. Its code column is named `Subrok3` rather than
                    // `Csubrok3`, and it reads `Subrok13` from the context; the names are used as
                    // they stand.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Subrok3", _RemissierDetails1 != null
                        ? _RemissierDetails1.RemissierDetail1Context.Subrok13
                        : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate3) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate3"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate13
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate3") : 0);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype3")
                            : _RemissierDetails1.cbcjobbingtype3.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate3) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate3"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate13)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate3")) : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype3")
                            : _RemissierDetails1.cbcdeliverytype3.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate3) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate3"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate13)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate3")) : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype3")
                            : _RemissierDetails1.cbcfuttype3.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate3", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate3) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate3"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate13)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate3")) : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype3", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype3.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype3")
                            : _RemissierDetails1.cbcoptiontype3.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "cvolbrok3", _RemissierDetails1 != null
                        ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode3) == Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok3"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode13)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok3")) : string.Empty);

                    // Group 4 starts here, again with the `Subrok` naming. It reads the context
                    // properties ending in 4 and the combo boxes suffixed 4.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Subrok4", _RemissierDetails1 != null
                        ? _RemissierDetails1.RemissierDetail1Context.Subrok14
                        : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldJobbingrate4) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate4"))
                            ? _RemissierDetails1.RemissierDetail1Context.Jobbingrate14
                            : _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingrate4") : 0);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Jobbingtype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcjobbingtype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Jobbingtype4")
                            : _RemissierDetails1.cbcjobbingtype4.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deliveryrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldDeliveryrate4) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate4"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Deliveryrate14)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Deliveryrate4")) : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Deltype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcdeliverytype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Deltype4")
                            : _RemissierDetails1.cbcdeliverytype4.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futuresrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldFuturerate4) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate4"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Futuresrate14)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Futuresrate4")) : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Futtype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcfuttype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Futtype4")
                            : _RemissierDetails1.cbcfuttype4.Text : string.Empty);

                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Optionrate4", _RemissierDetails1 != null
                        ? Convert.ToDouble(_RemissierDetails1.RemissierDetail1Context.OldOptionrate4) == Convert.ToDouble(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate4"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.Optionrate14)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "Optionrate4")) : string.Empty);


                    _RemissierDetails.grdSubBrok.SetCellValue(i, "Opttype4", _RemissierDetails1 != null
                        ? string.IsNullOrWhiteSpace(_RemissierDetails1.cbcoptiontype4.Text)
                            ? _RemissierDetails.grdSubBrok.GetCellValue(i, "Opttype4")
                            : _RemissierDetails1.cbcoptiontype4.Text : string.Empty);

                    // Last column of the last group. After this line, all 36 columns of row `i`
                    // have been rewritten.
                    _RemissierDetails.grdSubBrok.SetCellValue(i, "cvolbrok4", _RemissierDetails1 != null
                        ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode4) == Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok4"))
                            ? Convert.ToString(_RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode14)
                            : Convert.ToString(_RemissierDetails.grdSubBrok.GetCellValue(i, "cvolbrok4")) : string.Empty);
                }

                // Resets the baseline only after every row has been compared with the old values.
                // If this ran before the loop, each row would be compared with the new value, and
                // the 2.5 row in the example above would stay 2.5. After it runs, a later call
                // with an unchanged panel finds rows equal to `Old` and writes the same value
                // again, so repeated calls leave the grid stable.
                if (_RemissierDetails1 != null)
                {
                    // `OldJobbingrate1` through `OldJobbingrate4` take the current panel rates
                    // `Jobbingrate11` to `Jobbingrate14`, matching the comparisons made in the
                    // loop.
                    _RemissierDetails1.RemissierDetail1Context.OldJobbingrate1 = _RemissierDetails1.RemissierDetail1Context.Jobbingrate11;
                    _RemissierDetails1.RemissierDetail1Context.OldJobbingrate2 = _RemissierDetails1.RemissierDetail1Context.Jobbingrate12;
                    _RemissierDetails1.RemissierDetail1Context.OldJobbingrate3 = _RemissierDetails1.RemissierDetail1Context.Jobbingrate13;
                    _RemissierDetails1.RemissierDetail1Context.OldJobbingrate4 = _RemissierDetails1.RemissierDetail1Context.Jobbingrate14;

                    // Each delivery, futures and option `Old` value is set from the matching panel
                    // value, group by group, so a rate edited in a row afterwards no longer
                    // matches the baseline and is left alone by the next call.
                    _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate1 = _RemissierDetails1.RemissierDetail1Context.Deliveryrate11;
                    _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate2 = _RemissierDetails1.RemissierDetail1Context.Deliveryrate12;
                    _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate3 = _RemissierDetails1.RemissierDetail1Context.Deliveryrate13;
                    _RemissierDetails1.RemissierDetail1Context.OldDeliveryrate4 = _RemissierDetails1.RemissierDetail1Context.Deliveryrate14;

                    _RemissierDetails1.RemissierDetail1Context.OldFuturerate1 = _RemissierDetails1.RemissierDetail1Context.Futuresrate11;
                    _RemissierDetails1.RemissierDetail1Context.OldFuturerate2 = _RemissierDetails1.RemissierDetail1Context.Futuresrate12;
                    _RemissierDetails1.RemissierDetail1Context.OldFuturerate3 = _RemissierDetails1.RemissierDetail1Context.Futuresrate13;
                    _RemissierDetails1.RemissierDetail1Context.OldFuturerate4 = _RemissierDetails1.RemissierDetail1Context.Futuresrate14;

                    _RemissierDetails1.RemissierDetail1Context.OldOptionrate1 = _RemissierDetails1.RemissierDetail1Context.Optionrate11;
                    _RemissierDetails1.RemissierDetail1Context.OldOptionrate2 = _RemissierDetails1.RemissierDetail1Context.Optionrate12;
                    _RemissierDetails1.RemissierDetail1Context.OldOptionrate3 = _RemissierDetails1.RemissierDetail1Context.Optionrate13;
                    _RemissierDetails1.RemissierDetail1Context.OldOptionrate4 = _RemissierDetails1.RemissierDetail1Context.Optionrate14;


                    // Both sides of these assignments carry the `OldcVolBrokCode` prefix: the
                    // two-digit-suffix property is the panel value, and the one-digit-suffix
                    // property is the baseline used in the string comparison.
                    _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode1 = _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode11;
                    _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode2 = _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode12;
                    _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode3 = _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode13;
                    _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode4 = _RemissierDetails1.RemissierDetail1Context.OldcVolBrokCode14;
                }
            }

            // Runs whether or not the grid panel exists. It needs the client information control
            // and its context to be non-null, and `CurrCRUDState` to be exactly "Updated" or
            // "Inserted"; the comparison is case-sensitive, so any other state skips the copy.
            if (_ClientInformation != null && _ClientInformation.ClientInformationContext != null && (CurrCRUDState == "Updated" || CurrCRUDState == "Inserted"))
            {
                // Only when the text-entry layout `lytCitytxt` is `Visible` do `StateperTxt` and
                // `CityperTxt` overwrite `Stateper` and `Cityper`. When it is `Collapsed` or
                // `Hidden`, the existing state and city values are kept.
                if (_ClientInformation.lytCitytxt.Visibility == Visibility.Visible)
                {
                    _ClientInformation.ClientInformationContext.Stateper =_ClientInformation.ClientInformationContext.StateperTxt;
                    _ClientInformation.ClientInformationContext.Cityper = _ClientInformation.ClientInformationContext.CityperTxt;
                }

            }
        }

        /// <summary>
        /// Opens a form by its name by calling the matching toolbar click handler directly, with a
        /// null sender and null event arguments. Each handler must therefore work without either
        /// argument. Adding a form means adding a case here with the exact name string its caller
        /// passes.
        /// </summary>
        public void ErrorGenForm(string formName)
        {
            // The match is exact and case-sensitive. A name with no case, or a null `formName`,
            // matches nothing and the method returns without doing anything or throwing.
            switch(formName)

            {

                case "SegmentProduct":
                    bbSegmentDetails_ItemClick(null,null);
                    break;
                // The name "ClientMaster" maps to the file-new handler, not to a handler named
                // after the form.
                case "ClientMaster":
                    biFileNew_ItemClick(null,null);
                    break;
                   case "KRAII":
                           bbKRAII_ItemClick(null,null);
                    break;
                case "OtherDetails":
                    bbOtherDetails_ItemClick(null,null);
                    break;
                case "KRAI":
                    bbKRAI_ItemClick(null,null);
                    break;
                // The case label is spelled "RemissierDetails", while the handler it calls is
                // named `bbRemissiserDetails_ItemClick`. Callers must pass the label spelling.
                case "RemissierDetails":
                    bbRemissiserDetails_ItemClick(null,null);
                    break;
                // The name "NomineeDetails" maps to `bbNominee_ItemClick`.
                case "NomineeDetails":
                    bbNominee_ItemClick(null,null);
                    break;

            }
        }

        #endregion
    }
}
