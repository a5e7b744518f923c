/*
 * Keeps RemissierDetail1Context and the grid in step with the four sub-broker slots on the
 * remissier split screen. Each slot has a code lookup, a name box and jobbing, delivery, futures
 * and option rate boxes, and slot N writes the context members ending in 1N. A code reaches the
 * context through EditValueChanged, SelectedIndexChanged or PopupClosed, and is then matched
 * against a cached sub-broker list to fill the name. Rate edits record the pre-edit value in Old*
 * members, and leaving a jobbing box copies its rate into zero rates. Most handlers finish by
 * calling ChangeGridData with the editor's name when CurrCRUDState is "Updated".
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class RemisserUpdate
    {
        /// <summary>
        /// Runs on every change of the slot 3 code editor's value. The lookup runs only while the
        /// master's CrudState reads "Inserted" or "Updated" and the box is not blank, so this
        /// handler leaves Subrok13 and the name box untouched when the box is cleared.
        /// </summary>
        private void ctxtsubcode3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            List<Model.ClientDetailSC> _GetSubName;
            // CrudState comes from the client master's UserAction and is compared as a string. It
            // is separate from CurrCRUDState, which alone decides the ChangeGridData call at the
            // end.
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                // The non-short-circuit | evaluates both comparisons, and either match lets the
                // lookup run. Any other state skips straight to the grid check.
                if (ClientMasterInst.UserAction.CrudState.ToString() == "Inserted" | ClientMasterInst.UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode3.Text))
                    {
                        RemissierDetail1Context.Subrok13 = (!string.IsNullOrWhiteSpace(ctxtsubcode3.Text)) ? ctxtsubcode3.Text : string.Empty;
                        if (ctxtsubcode3 != null)
                        {
                            // Clientcode is matched by exact, case-sensitive string equality. If
                            // several entries share a code, the first in list order supplies the
                            // name. If nothing matches, ctxtsubname3 keeps whatever text it showed
                            // before.
                            _GetSubName = this._GetSubBrok3.Where(j => j.Clientcode == ctxtsubcode3.Text.ToString()).ToList();
                            if (_GetSubName.Count > 0)
                            {
                                // Count > 0 above guarantees that FirstOrDefault returns an entry
                                // here rather than null.
                                ctxtsubname3.Text = _GetSubName.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Subrok13 = RemissierDetail1Context.Subrok13;
                                // The blank test reads the box texts as they stand after the name
                                // was filled. Both blank sets the four slot 3 rate boxes to
                                // "00.00" and passes true to SubBrok3ReadOnly; anything else
                                // passes false.
                                if (string.IsNullOrWhiteSpace(ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                                {
                                    ctxtjobbingrate3.Text = "00.00";
                                    ctxtdelgrate3.Text = "00.00";
                                    ctxtfutrate3.Text = "00.00";
                                    ctxtoptionrate3.Text = "00.00";
                                    SubBrok3ReadOnly(true);
                                }
                                else
                                {
                                    SubBrok3ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
            // This sits outside the CrudState checks, so the grid is told about slot 3 whenever
            // CurrCRUDState is "Updated". That includes the cases where the box was cleared or the
            // code was not found.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtsubcode3");
        }

        /// <summary>
        /// Reacts to a row picked in the slot 2 lookup grid. The code comes from the selected
        /// ClientDetailSC, not from the editor text. It is written to Csubrok12 before the name
        /// lookup, so a code missing from _GetSubBrok1 is still stored.
        /// </summary>
        private void ctxtsubcode2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            // Precondition: this handler must be attached to a LookUpEdit whose items are
            // ClientDetailSC objects, because both as casts are dereferenced without a null check.
            DevExpress.Xpf.Grid.LookUp.LookUpEdit ctxtcscname = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (ctxtcscname.SelectedItem != null)
            {
                string _GetSubCode = (ctxtcscname.SelectedItem as Model.ClientDetailSC).Clientcode;
                List<Model.ClientDetailSC> _GetSubName;
                RemissierDetail1Context.Csubrok12 = _GetSubCode;
                if (ctxtsubcode2 != null)
                {
                    // Slot 2 searches _GetSubBrok1, the same list as slot 1.
                    _GetSubName = this._GetSubBrok1.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname2.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok12 = RemissierDetail1Context.Csubrok12;
                        // The blank test reads the editor's Text rather than _GetSubCode, so it
                        // reflects what the box shows at the moment the event fires.
                        if (string.IsNullOrWhiteSpace(ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                        {
                            ctxtjobbingrate2.Text = "00.00";
                            ctxtdelgrate2.Text = "00.00";
                            ctxtfutrate2.Text = "00.00";
                            ctxtoptionrate2.Text = "00.00";
                            SubBrok2ReadOnly(true);
                        }
                        else
                        {
                            SubBrok2ReadOnly(false);
                        }
                    }
                }
                // This call is nested inside the SelectedItem check, so clearing the selection to
                // null does not notify the grid. The EditValueChanged handlers notify it
                // regardless.
                if (CurrCRUDState == "Updated")
                    ChangeGridData("ctxtsubcode2");
            }
        }

        /// <summary>
        /// Runs when the slot 2 dropdown closes and takes the code from e.EditValue. No CrudState
        /// check is made and ChangeGridData is not called here. The zero path also calls
        /// SetGridDataZero("2").
        /// </summary>
        private void ctxtsubcode2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // A null EditValue skips the whole handler. An empty or whitespace value stores
            // string.Empty in Csubrok12, and the lookup then finds a match only if some Clientcode
            // has that same text.
            if (e.EditValue != null)
            {
                List<Model.ClientDetailSC> _GetSubName;
                RemissierDetail1Context.Csubrok12 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode2 != null)
                {
                    // A match requires the string form of EditValue to equal a Clientcode exactly.
                    _GetSubName = this._GetSubBrok1.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname2.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok12 = RemissierDetail1Context.Csubrok12;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                        {
                            ctxtjobbingrate2.Text = "00.00";
                            ctxtdelgrate2.Text = "00.00";
                            ctxtfutrate2.Text = "00.00";
                            ctxtoptionrate2.Text = "00.00";
                            // Only the PopupClosed handlers call SetGridDataZero, passing the slot
                            // number as a string.
                            SetGridDataZero("2");
                            SubBrok2ReadOnly(true);
                        }
                        else
                        {
                            SubBrok2ReadOnly(false);
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Typed-code path for slot 2. It follows the slot 3 handler step for step, but writes
        /// Csubrok12 and searches _GetSubBrok1.
        /// </summary>
        private void ctxtsubcode2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            List<Model.ClientDetailSC> _GetSubName;
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (ClientMasterInst.UserAction.CrudState.ToString() == "Inserted" | ClientMasterInst.UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode2.Text))
                    {
                        RemissierDetail1Context.Csubrok12 = (!string.IsNullOrWhiteSpace(ctxtsubcode2.Text)) ? ctxtsubcode2.Text : string.Empty;
                        if (ctxtsubcode2 != null)
                        {
                            // The lambda reads ctxtsubcode2.Text for every element, so the filter
                            // uses the box's current text.
                            _GetSubName = this._GetSubBrok1.Where(j => j.Clientcode == ctxtsubcode2.Text.ToString()).ToList();
                            if (_GetSubName.Count > 0)
                            {
                                ctxtsubname2.Text = _GetSubName.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Csubrok12 = RemissierDetail1Context.Csubrok12;
                                if (string.IsNullOrWhiteSpace(ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                                {
                                    ctxtjobbingrate2.Text = "00.00";
                                    ctxtdelgrate2.Text = "00.00";
                                    ctxtfutrate2.Text = "00.00";
                                    ctxtoptionrate2.Text = "00.00";
                                    SubBrok2ReadOnly(true);
                                }
                                else
                                {
                                    SubBrok2ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
            // The grid is notified even when the CrudState checks skipped the lookup.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtsubcode2");
        }

        /// <summary>
        /// Slot 1 also gates the other slots. After a name match, slots 2–4's code editors become
        /// read-only when slot 1's code and name are both blank, and editable otherwise. Without a
        /// match, their read-only state is left as it was.
        /// </summary>
        private void ctxtsubcode1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DevExpress.Xpf.Grid.LookUp.LookUpEdit ctxtcscname = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (ctxtcscname.SelectedItem != null)
            {
                string _GetSubCode = (ctxtcscname.SelectedItem as Model.ClientDetailSC).Clientcode;
                List<Model.ClientDetailSC> _GetSubName;
                // Stored before the lookup, so Csubrok11 holds the picked code even if
                // _GetSubBrok1 lacks it.
                RemissierDetail1Context.Csubrok11 = _GetSubCode;
                if (ctxtsubcode1 != null)
                {
                    _GetSubName = this._GetSubBrok1.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname1.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok11 = RemissierDetail1Context.Csubrok11;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                        {
                            ctxtjobbingrate1.Text = "00.00";
                            ctxtdelgrate1.Text = "00.00";
                            ctxtfutrate1.Text = "00.00";
                            ctxtoptionrate1.Text = "00.00";
                            // Setting IsReadOnly on slots 2–4 stops the user from entering later
                            // sub-brokers while the first slot is empty.
                            ctxtsubcode2.IsReadOnly = true;
                            ctxtsubcode3.IsReadOnly = true;
                            ctxtsubcode4.IsReadOnly = true;
                            SubBrok1ReadOnly(true);
                        }
                        else
                        {
                            // Any match with a non-blank code or name makes slots 2–4's code
                            // editors editable again.
                            ctxtsubcode2.IsReadOnly = false;
                            ctxtsubcode3.IsReadOnly = false;
                            ctxtsubcode4.IsReadOnly = false;
                            SubBrok1ReadOnly(false);
                        }
                    }
                }
                // As with slot 2, the grid is notified only when a row is actually selected.
                if (CurrCRUDState == "Updated")
                    ChangeGridData("ctxtsubcode1");
            }
        }

        /// <summary>
        /// Popup path for slot 1, writing Csubrok11. On the zero path it sets the slot 1 rate boxes
        /// to "00.00", locks slots 2–4, calls SetGridDataZero("1") and then passes true to
        /// SubBrok1ReadOnly, in that order.
        /// </summary>
        private void ctxtsubcode1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
            {

                List<Model.ClientDetailSC> _GetSubName;
                // A blank EditValue string is stored as string.Empty. A null one never reaches
                // this line.
                RemissierDetail1Context.Csubrok11 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode1 != null)
                {
                    _GetSubName = this._GetSubBrok1.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname1.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok11 = RemissierDetail1Context.Csubrok11;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                        {
                            ctxtjobbingrate1.Text = "00.00";
                            ctxtdelgrate1.Text = "00.00";
                            ctxtfutrate1.Text = "00.00";
                            ctxtoptionrate1.Text = "00.00";
                            ctxtsubcode2.IsReadOnly = true;
                            ctxtsubcode3.IsReadOnly = true;
                            ctxtsubcode4.IsReadOnly = true;
                            // Called after slots 2–4 are locked and before SubBrok1ReadOnly,
                            // matching the order used by the other slots' popup handlers.
                            SetGridDataZero("1");
                            SubBrok1ReadOnly(true);
                        }
                        else
                        {
                            ctxtsubcode2.IsReadOnly = false;
                            ctxtsubcode3.IsReadOnly = false;
                            ctxtsubcode4.IsReadOnly = false;
                            SubBrok1ReadOnly(false);
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Slot 1's typed-code path. It is the only sub-code handler that repeats the non-blank
        /// test before the lookup and that substitutes string.Empty for a null Clientname.
        /// </summary>
        private void ctxtsubcode1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            List<Model.ClientDetailSC> _GetSubName;
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                // Lookup and gating run only for "Inserted" or "Updated". The grid call at the end
                // is governed by CurrCRUDState instead.
                if (ClientMasterInst.UserAction.CrudState.ToString() == "Inserted" | ClientMasterInst.UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode1.Text))
                    {
                        RemissierDetail1Context.Csubrok11 = (!string.IsNullOrWhiteSpace(ctxtsubcode1.Text)) ? ctxtsubcode1.Text : string.Empty;
                        if (ctxtsubcode1 != null && !string.IsNullOrWhiteSpace(ctxtsubcode1.Text))
                        {
                            _GetSubName = this._GetSubBrok1.Where(j => j.Clientcode == ctxtsubcode1.Text.ToString()).ToList();
                            if (_GetSubName.Count > 0)
                            {
                                // A matching entry whose Clientname is null blanks the name box
                                // instead of passing null to it.
                                ctxtsubname1.Text = (_GetSubName.FirstOrDefault().Clientname != null) ? _GetSubName.FirstOrDefault().Clientname : string.Empty;
                                RemissierDetail1Context.Csubrok11 = RemissierDetail1Context.Csubrok11;
                                if (string.IsNullOrWhiteSpace(ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                                {
                                    ctxtjobbingrate1.Text = "00.00";
                                    ctxtdelgrate1.Text = "00.00";
                                    ctxtfutrate1.Text = "00.00";
                                    ctxtoptionrate1.Text = "00.00";
                                    // Same lock-out of slots 2–4 as the selection and popup
                                    // handlers. Keep all three slot 1 handlers in step when
                                    // changing this rule.
                                    ctxtsubcode2.IsReadOnly = true;
                                    ctxtsubcode3.IsReadOnly = true;
                                    ctxtsubcode4.IsReadOnly = true;
                                    SubBrok1ReadOnly(true);
                                }
                                else
                                {
                                    ctxtsubcode2.IsReadOnly = false;
                                    ctxtsubcode3.IsReadOnly = false;
                                    ctxtsubcode4.IsReadOnly = false;
                                    SubBrok1ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
            // The grid is notified whenever CurrCRUDState is "Updated", whether or not a code was
            // found.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtsubcode1");
        }

        /// <summary>
        /// Records the slot 4 option rate as it was before editing. The old value is stored only
        /// while OldOptionrate4 is still 0.00, so the first non-zero prior value sticks: editing
        /// 1.5 to 2 and then to 3 keeps 1.5. If the box started at 0, the 0 is stored and the
        /// member stays 0, so the next edit, 2 to 3, stores 2.
        /// </summary>
        private void ctxtoptionrate4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                // Any non-blank CrudState allows the capture, not just "Inserted" or "Updated". A
                // null or whitespace state skips it.
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldOptionrate4 == 0.00 && RemissierDetail1Context.OldOptionrate4 == 0.00)
                            RemissierDetail1Context.OldOptionrate4 = Convert.ToDouble(e.OldValue);
                    }
                }
            }
            // Option rates reach the grid on every value change, whereas jobbing rates are pushed
            // from LostFocus.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtoptionrate4");
        }

        /// <summary>
        /// Slot 3 counterpart of the option-rate capture: the first non-zero pre-edit value is kept
        /// in OldOptionrate3.
        /// </summary>
        private void ctxtoptionrate3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldOptionrate3 == 0.00 && RemissierDetail1Context.OldOptionrate3 == 0.00)
                            RemissierDetail1Context.OldOptionrate3 = Convert.ToDouble(e.OldValue);
                    }
                }
            }
            // Notifies the grid of the slot 3 option change when CurrCRUDState is "Updated".
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtoptionrate3");

        }

        /// <summary>
        /// Slot 2 counterpart, writing OldOptionrate2 under the same stays-until-non-zero rule.
        /// </summary>
        private void ctxtoptionrate2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldOptionrate2 == 0.00 && RemissierDetail1Context.OldOptionrate2 == 0.00)
                            RemissierDetail1Context.OldOptionrate2 = Convert.ToDouble(e.OldValue);
                    }
                }
            }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtoptionrate2");

        }

        /// <summary>
        /// Slot 1 counterpart, writing OldOptionrate1. A captured old value of exactly 0 leaves the
        /// member open for the next edit to overwrite.
        /// </summary>
        private void ctxtoptionrate1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldOptionrate1 == 0.00 && RemissierDetail1Context.OldOptionrate1 == 0.00)
                            RemissierDetail1Context.OldOptionrate1 = Convert.ToDouble(e.OldValue);
                    }
                }
            }
            // Notifies the grid for slot 1's option rate, with the same CurrCRUDState gate as the
            // other rate boxes.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtoptionrate1");

        }

        /// <summary>
        /// On leaving the slot 4 jobbing box, each delivery, futures or option rate that is still
        /// exactly 0.00 takes Jobbingrate14, and non-zero rates are kept. Example: jobbing 0.05
        /// with delivery 0, futures 0.02 and option 0 gives delivery 0.05, futures 0.02 and option
        /// 0.05.
        /// </summary>
        private void ctxtjobbingrate4_LostFocus(object sender, RoutedEventArgs e)
        {
            // The copy happens only when the validstring flag is set and the box is not blank.
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate4.Text))
            {
                // The copied value is read from RemissierDetail1Context.Jobbingrate14, not parsed
                // from the box, so the box text only decides whether the copy runs.
                RemissierDetail1Context.Deliveryrate14 = RemissierDetail1Context.Deliveryrate14 == 0.00 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Deliveryrate14;
                RemissierDetail1Context.Futuresrate14 = RemissierDetail1Context.Futuresrate14 == 0.00 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Futuresrate14;
                RemissierDetail1Context.Optionrate14 = RemissierDetail1Context.Optionrate14 == 0.00 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Optionrate14;

            }
            // ChangeGridData runs even when the copy was skipped.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtjobbingrate4");
        }

        /// <summary>
        /// Captures the pre-edit slot 4 jobbing rate into OldJobbingrate4 under the same
        /// first-non-zero rule as the option rates. It does not call ChangeGridData; the LostFocus
        /// handler does that.
        /// </summary>
        private void ctxtjobbingrate4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldJobbingrate4 == 0.00 && RemissierDetail1Context.OldJobbingrate4 == 0.00)
                            RemissierDetail1Context.OldJobbingrate4 = Convert.ToDouble(e.OldValue);
                    }
                }
            }
        }

        /// <summary>
        /// Slot 3 version of the jobbing fallback. Zero delivery, futures and option rates take
        /// Jobbingrate13.
        /// </summary>
        private void ctxtjobbingrate3_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate3.Text))
            {
                // Comparison with 0.00 is exact, so a rate such as 0.001 is treated as set and is
                // not replaced.
                RemissierDetail1Context.Deliveryrate13 = RemissierDetail1Context.Deliveryrate13 == 0.00 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Deliveryrate13;
                RemissierDetail1Context.Futuresrate13 = RemissierDetail1Context.Futuresrate13 == 0.00 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Futuresrate13;
                RemissierDetail1Context.Optionrate13 = RemissierDetail1Context.Optionrate13 == 0.00 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Optionrate13;
            }
            // Sends the slot 3 jobbing change to the grid only after focus leaves the box.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtjobbingrate3");
        }

        /// <summary>
        /// Keeps the first non-zero pre-edit slot 3 jobbing rate in OldJobbingrate3. There is no
        /// grid call here.
        /// </summary>
        private void ctxtjobbingrate3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldJobbingrate3 == 0.00 && RemissierDetail1Context.OldJobbingrate3 == 0.00)
                            RemissierDetail1Context.OldJobbingrate3 = Convert.ToDouble(e.OldValue);
                    }
                }
            }
        }

        /// <summary>
        /// Slot 2 version of the jobbing fallback, filling zero rates ending in 12 from
        /// Jobbingrate12.
        /// </summary>
        private void ctxtjobbingrate2_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate2.Text))
              {
                RemissierDetail1Context.Deliveryrate12 = RemissierDetail1Context.Deliveryrate12 == 0.00 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Deliveryrate12;
                RemissierDetail1Context.Futuresrate12 = RemissierDetail1Context.Futuresrate12 == 0.00 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Futuresrate12;
                RemissierDetail1Context.Optionrate12 = RemissierDetail1Context.Optionrate12 == 0.00 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Optionrate12;
            }
            // The grid is notified after the fallback, so it sees the filled-in rates.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtjobbingrate2");
        }

        /// <summary>
        /// Keeps the first non-zero pre-edit slot 2 jobbing rate in OldJobbingrate2.
        /// </summary>
        private void ctxtjobbingrate2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldJobbingrate2 == 0.00 && RemissierDetail1Context.OldJobbingrate2 == 0.00)
                            RemissierDetail1Context.OldJobbingrate2 = Convert.ToDouble(e.OldValue);
                    }
                }
            }
        }

        /// <summary>
        /// Slot 1 version of the jobbing fallback, filling zero rates ending in 11 from
        /// Jobbingrate11.
        /// </summary>
        private void ctxtjobbingrate1_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate1.Text))
            {
                RemissierDetail1Context.Deliveryrate11 = RemissierDetail1Context.Deliveryrate11 == 0.00 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Deliveryrate11;
                RemissierDetail1Context.Futuresrate11 = RemissierDetail1Context.Futuresrate11 == 0.00 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Futuresrate11;
                RemissierDetail1Context.Optionrate11 = RemissierDetail1Context.Optionrate11 == 0.00 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Optionrate11;
            }
            // Runs after the fallback, so the grid receives the updated slot 1 rates.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtjobbingrate1");
        }

        /// <summary>
        /// Keeps the first non-zero pre-edit slot 1 jobbing rate in OldJobbingrate1. Like the other
        /// jobbing value handlers, it leaves grid updates to LostFocus.
        /// </summary>
        private void ctxtjobbingrate1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                    {
                        if (RemissierDetail1Context.OldJobbingrate1 == 0.00 && RemissierDetail1Context.OldJobbingrate1 == 0.00)
                            RemissierDetail1Context.OldJobbingrate1 = Convert.ToDouble(e.OldValue);
                    }
                }
            }

        }


        // Slots 3 and 4 take their names from the second sub-broker list (_GetSubBrok3), as in
        // the client master's remissier tab; otherwise they follow slot 2.
        private void ctxtsubcode3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // A null EditValue skips everything, including any change to Subrok13.
            if (e.EditValue != null)
            {
                List<Model.ClientDetailSC> _GetSubName;
                RemissierDetail1Context.Subrok13 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode3 != null)
                {
                    // Matching is by exact string equality between EditValue's text and
                    // Clientcode.
                    _GetSubName = this._GetSubBrok3.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname3.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok13 = RemissierDetail1Context.Subrok13;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                        {
                            ctxtjobbingrate3.Text = "00.00";
                            ctxtdelgrate3.Text = "00.00";
                            ctxtfutrate3.Text = "00.00";
                            ctxtoptionrate3.Text = "00.00";
                            // Zeroes slot 3's grid data as well as its rate boxes, which only this
                            // popup path does for slot 3.
                            SetGridDataZero("3");
                            SubBrok3ReadOnly(true);
                        }
                        else
                        {
                            SubBrok3ReadOnly(false);
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Row-selection path for slot 3, writing Subrok13 from the selected item's Clientcode
        /// before searching _GetSubBrok3.
        /// </summary>
        private void ctxtsubcode3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            DevExpress.Xpf.Grid.LookUp.LookUpEdit ctxtcscname = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (ctxtcscname.SelectedItem != null)
            {
                string _GetSubCode = (ctxtcscname.SelectedItem as Model.ClientDetailSC).Clientcode;
                List<Model.ClientDetailSC> _GetSubName;
                // Stored even when the code has no match in the list.
                RemissierDetail1Context.Subrok13 = _GetSubCode;
                if (ctxtsubcode3 != null)
                {
                    _GetSubName = this._GetSubBrok3.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname3.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok13 = RemissierDetail1Context.Subrok13;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                        {
                            ctxtjobbingrate3.Text = "00.00";
                            ctxtdelgrate3.Text = "00.00";
                            ctxtfutrate3.Text = "00.00";
                            ctxtoptionrate3.Text = "00.00";
                            SubBrok3ReadOnly(true);
                        }
                        else
                        {
                            SubBrok3ReadOnly(false);
                        }
                    }
                }
                // Skipped when the selection is null, like the other SelectedIndexChanged
                // handlers.
                if (CurrCRUDState == "Updated")
                    ChangeGridData("ctxtsubcode3");
            }
        }

        /// <summary>
        /// Popup path for slot 4, writing Subrok14. The zero path also calls SetGridDataZero("4"),
        /// and no ChangeGridData call is made.
        /// </summary>
        private void ctxtsubcode4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
            {
                List<Model.ClientDetailSC> _GetSubName;
                RemissierDetail1Context.Subrok14 = (!string.IsNullOrWhiteSpace(e.EditValue.ToString())) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode4 != null)
                {
                    // Slot 4 shares its lookup list with slot 3.
                    _GetSubName = this._GetSubBrok3.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname4.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok14 = RemissierDetail1Context.Subrok14;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                        {
                            ctxtjobbingrate4.Text = "00.00";
                            ctxtdelgrate4.Text = "00.00";
                            ctxtfutrate4.Text = "00.00";
                            ctxtoptionrate4.Text = "00.00";
                            // The slot number goes to SetGridDataZero as the string "4", the same
                            // form used for the other slots.
                            SetGridDataZero("4");
                            SubBrok4ReadOnly(true);
                        }
                        else
                        {
                            SubBrok4ReadOnly(false);
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Row-selection path for slot 4. The code from the selected ClientDetailSC goes to
        /// Subrok14 before the name lookup.
        /// </summary>
        private void ctxtsubcode4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            DevExpress.Xpf.Grid.LookUp.LookUpEdit ctxtcscname = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (ctxtcscname.SelectedItem != null)
            {
                string _GetSubCode = (ctxtcscname.SelectedItem as Model.ClientDetailSC).Clientcode;
                List<Model.ClientDetailSC> _GetSubName;
                RemissierDetail1Context.Subrok14 = _GetSubCode;
                if (ctxtsubcode4 != null)
                {
                    // A missing match leaves ctxtsubname4 showing its previous text.
                    _GetSubName = this._GetSubBrok3.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (_GetSubName.Count > 0)
                    {
                        ctxtsubname4.Text = _GetSubName.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok14 = RemissierDetail1Context.Subrok14;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                        {
                            ctxtjobbingrate4.Text = "00.00";
                            ctxtdelgrate4.Text = "00.00";
                            ctxtfutrate4.Text = "00.00";
                            ctxtoptionrate4.Text = "00.00";
                            SubBrok4ReadOnly(true);
                        }
                        else
                        {
                            SubBrok4ReadOnly(false);
                        }
                    }
                }
                // Grid notification happens only for a non-null selection.
                if (CurrCRUDState == "Updated")
                    ChangeGridData("ctxtsubcode4");
            }
        }

        /// <summary>
        /// Typed-code path for slot 4. It runs the lookup only in the "Inserted" or "Updated" state
        /// with a non-blank box, and always reaches the grid check afterwards.
        /// </summary>
        private void ctxtsubcode4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            List<Model.ClientDetailSC> _GetSubName;
            if (ClientMasterInst.UserAction.CrudState != null)
            {
                if (ClientMasterInst.UserAction.CrudState.ToString() == "Inserted" | ClientMasterInst.UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode4.Text))
                    {
                        RemissierDetail1Context.Subrok14 = (!string.IsNullOrWhiteSpace(ctxtsubcode4.Text)) ? ctxtsubcode4.Text : string.Empty;
                        if (ctxtsubcode4 != null)
                        {
                            // The first matching entry in _GetSubBrok3 supplies the name.
                            // Duplicate codes beyond the first are ignored.
                            _GetSubName = this._GetSubBrok3.Where(j => j.Clientcode == ctxtsubcode4.Text.ToString()).ToList();
                            if (_GetSubName.Count > 0)
                            {
                                ctxtsubname4.Text = _GetSubName.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Subrok14 = RemissierDetail1Context.Subrok14;
                                if (string.IsNullOrWhiteSpace(ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                                {
                                    ctxtjobbingrate4.Text = "00.00";
                                    ctxtdelgrate4.Text = "00.00";
                                    ctxtfutrate4.Text = "00.00";
                                    ctxtoptionrate4.Text = "00.00";
                                    SubBrok4ReadOnly(true);
                                }
                                else
                                {
                                    SubBrok4ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
            // The grid hears about slot 4 whenever CurrCRUDState is "Updated", including for
            // cleared or unknown codes.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtsubcode4");
        }
    }
}
