/*
 * Handles edits to the sub-broker rate fields on the remisser update screen and copies them into
 * every visible row of the sub-broker grid. The future-rate and delivery-rate EditValueChanged
 * handlers remember the first non-zero previous value of each rate on RemissierDetail1Context.
 * When CurrCRUDState is "Updated", they also call ChangeGridData with the editor's name, which
 * rewrites the matching grid columns row by row. AddClick prepares the screen for insert or
 * update: it starts an asynchronous sub-broker lookup while the first sub-code editor has no
 * items, and makes each sub-broker group editable only when its code is filled. The lookup's
 * completion handler fills the four sub-code editors from the two lists the service returns.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.MasterProxy;
using Model;
using System.Data;
using System.Windows.Threading;


namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class RemisserUpdate : BaseControl, IBaseControl
    {

        #region User defined events

        /// <summary>
        /// The eight rate handlers here share one pattern. They capture the previous value into the
        /// matching Old... property only while that property is still 0, so the first pre-edit
        /// value survives later edits. Example: edits 5 -&gt; 6 -&gt; 7 store 5 on the first
        /// change, and the second change sees OldFuturerate4 = 5 and leaves it alone. If the
        /// starting value was 0, edits 0 -&gt; 6 -&gt; 7 store 0, which leaves the property at 0,
        /// and the next change then stores 6.
        /// </summary>
        private void ctxtfutrate4_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // UserAction.CrudState is only checked for being set and non-blank, not for a
            // particular value.
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldFuturerate4 == 0)
                                RemissierDetail1Context.OldFuturerate4 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            // The grid sync runs whether or not the capture above happened. It is gated by
            // CurrCRUDState, a separate state from UserAction.CrudState.
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtfutrate4");
        }

        /// <summary>
        /// Same capture and grid-sync pattern as the handler above, for OldFuturerate3 and the
        /// Futuresrate3/Futtype3 columns.
        /// </summary>
        private void ctxtfutrate3_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldFuturerate3 == 0)
                                RemissierDetail1Context.OldFuturerate3 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtfutrate3");
        }

        /// <summary>
        /// Same pattern for OldFuturerate2 and the group 2 future columns.
        /// </summary>
        private void ctxtfutrate2_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldFuturerate2 == 0)
                                RemissierDetail1Context.OldFuturerate2 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtfutrate2");
        }

        /// <summary>
        /// Same pattern for OldFuturerate1 and the group 1 future columns.
        /// </summary>
        private void ctxtfutrate1_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldFuturerate1 == 0)
                                RemissierDetail1Context.OldFuturerate1 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtfutrate1");
        }

        /// <summary>
        /// Same capture rule applied to the delivery rate of group 4. ChangeGridData writes
        /// Deliveryrate4 together with the Deltype4 combo text.
        /// </summary>
        private void ctxtdelgrate4_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldDeliveryrate4 == 0)
                                RemissierDetail1Context.OldDeliveryrate4 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtdelgrate4");
        }

        /// <summary>
        /// Same pattern for OldDeliveryrate3 and the group 3 delivery columns.
        /// </summary>
        private void ctxtdelgrate3_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldDeliveryrate3 == 0)
                                RemissierDetail1Context.OldDeliveryrate3 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtdelgrate3");
        }

        /// <summary>
        /// Same pattern for OldDeliveryrate2 and the group 2 delivery columns.
        /// </summary>
        private void ctxtdelgrate2_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldDeliveryrate2 == 0)
                                RemissierDetail1Context.OldDeliveryrate2 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtdelgrate2");
        }

        /// <summary>
        /// Same pattern for OldDeliveryrate1 and the group 1 delivery columns.
        /// </summary>
        private void ctxtdelgrate1_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (null != FenraTo.ClientMasterInst.UserAction.CrudState)
                if (!string.IsNullOrWhiteSpace(FenraTo.ClientMasterInst.UserAction.CrudState.ToString()))
                {
                    if (RemissierDetail1Context != null)
                    {
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(e.OldValue)))
                        {
                            if (RemissierDetail1Context.OldDeliveryrate1 == 0)
                                RemissierDetail1Context.OldDeliveryrate1 = Convert.ToDouble(e.OldValue);
                        }
                    }
                }
            if (CurrCRUDState == "Updated")
                ChangeGridData("ctxtdelgrate1");
        }


        /// <summary>
        /// Copies the notes chosen in the popup into the context's cClientnotes.
        /// RemissierDetail1Context must already exist when the popup closes.
        /// </summary>
        private void CtxtClientnotes_PopupClosed(object sender, ClosePopupEventArgs e)
        {

            // A null edit value, for example a popup closed without a choice, leaves the stored
            // notes unchanged.
            if (e.EditValue != null)
                RemissierDetail1Context.cClientnotes = e.EditValue.ToString();
        }

        /// <summary>
        /// Each check button passes a segment code to UpdateFirstGridData: "3" for options, "2" for
        /// futures and "1" for cash. It does so only in the "Updated" state and when that segment's
        /// trade text is non-blank.
        /// </summary>
        private void btnOptCheck_Click(object sender, MouseButtonEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtoptiontrades.Text) && CurrCRUDState == "Updated")
                UpdateFirstGridData("3");
        }

        private void btnFutCheck_Click(object sender, MouseButtonEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtfuturetrades.Text) && CurrCRUDState == "Updated")
                UpdateFirstGridData("2");
        }

        private void btnCashCheck_Click(object sender, MouseButtonEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtcashsegment.Text) && CurrCRUDState == "Updated")
                UpdateFirstGridData("1");
        }

        private void btnNiftyCheck_Click(object sender, MouseButtonEventArgs e)
        {

        }

        private void btnBankCheck_Click(object sender, MouseButtonEventArgs e)
        {

        }

        private void btnStockCheck_Click(object sender, MouseButtonEventArgs e)
        {

        }

        #endregion

        #region Common 

        /// <summary>
        /// Each SubBrokNReadOnly method toggles the nine editors of one sub-broker group: four rate
        /// boxes, four type combos and the volume brokerage box. The group's sub-code editor is not
        /// included; AddClick sets those separately.
        /// </summary>
        private void SubBrok4ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate4.IsReadOnly = IsReadOnly;
            ctxtdelgrate4.IsReadOnly = IsReadOnly;
            ctxtfutrate4.IsReadOnly = IsReadOnly;
            ctxtoptionrate4.IsReadOnly = IsReadOnly;
            cbcjobbingtype4.IsReadOnly = IsReadOnly;
            cbcdeliverytype4.IsReadOnly = IsReadOnly;
            cbcfuttype4.IsReadOnly = IsReadOnly;
            cbcoptiontype4.IsReadOnly = IsReadOnly;
            ctxtVolbrok4.IsReadOnly = IsReadOnly;
        }
        private void SubBrok2ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate2.IsReadOnly = IsReadOnly;
            ctxtdelgrate2.IsReadOnly = IsReadOnly;
            ctxtfutrate2.IsReadOnly = IsReadOnly;
            ctxtoptionrate2.IsReadOnly = IsReadOnly;
            cbcjobbingtype2.IsReadOnly = IsReadOnly;
            cbcdeliverytype2.IsReadOnly = IsReadOnly;
            cbcfuttype2.IsReadOnly = IsReadOnly;
            cbcoptiontype2.IsReadOnly = IsReadOnly;
            ctxtVolbrok2.IsReadOnly = IsReadOnly;
        }
        private void SubBrok1ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate1.IsReadOnly = IsReadOnly;
            ctxtdelgrate1.IsReadOnly = IsReadOnly;
            ctxtfutrate1.IsReadOnly = IsReadOnly;
            ctxtoptionrate1.IsReadOnly = IsReadOnly;
            cbcjobbingtype1.IsReadOnly = IsReadOnly;
            cbcdeliverytype1.IsReadOnly = IsReadOnly;
            cbcfuttype1.IsReadOnly = IsReadOnly;
            cbcoptiontype1.IsReadOnly = IsReadOnly;
            ctxtVolbrok1.IsReadOnly = IsReadOnly;
        }
        private void SubBrok3ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate3.IsReadOnly = IsReadOnly;
            ctxtdelgrate3.IsReadOnly = IsReadOnly;
            ctxtfutrate3.IsReadOnly = IsReadOnly;
            ctxtoptionrate3.IsReadOnly = IsReadOnly;
            cbcjobbingtype3.IsReadOnly = IsReadOnly;
            cbcdeliverytype3.IsReadOnly = IsReadOnly;
            cbcfuttype3.IsReadOnly = IsReadOnly;
            cbcoptiontype3.IsReadOnly = IsReadOnly;
            ctxtVolbrok3.IsReadOnly = IsReadOnly;
        }

        /// <summary>
        /// Prepares the sub-broker section for an insert or update. The first letter of UserAction
        /// chooses the path, and the filled sub-codes decide which groups are editable.
        /// </summary>
        public void AddClick(string UserAction, string cBranchcode)
        {
            // The lookup runs only while ctxtsubcode1 has no ItemsSource. Once the completion
            // handler assigns it, later calls skip the service round trip.
            if (ctxtsubcode1.ItemsSource == null)
            {
                // Because && binds tighter than ||, this reads as (not null and "Inserted") or
                // "Updated". In effect it is true exactly when UserAction is one of those two
                // strings.
                if (UserAction != null && UserAction == "Inserted" || UserAction == "Updated")
                {
                    // IsLoading stays true until the completion handler clears it.
                    IsLoading = true;
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    // The completion handler is attached before the async call starts, so the
                    // result is not missed.
                    _MasterProxy.getSubBrokerDetailsCompleted += new EventHandler<getSubBrokerDetailsCompletedEventArgs>(_MasterProxy_getSubBrokerDetailsCompleted);
                    _MasterProxy.getSubBrokerDetailsAsync(cBranchcode, null);
                }
            }
            // Substring(0, 1) needs a non-empty UserAction; null or "" throws here. Unlike the
            // exact comparison above, any value starting with "I" or "U" takes these paths.
            if (UserAction.Substring(0, 1) == "I")
            {
                // An existing context is kept, so only a missing one is replaced with a fresh
                // RemissierDetail1SC.
                if (RemissierDetail1Context == null)
                    RemissierDetail1Context = new RemissierDetail1SC();

                RemissierDetail1Context.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // The update path assumes RemissierDetail1Context was already set before AddClick
                // is called.
                RemissierDetail1Context.IsReadOnly = false;
                // Sub-code 1 gates the sub-code editors of groups 2 to 4 as well as group 1's rate
                // editors. With sub-code 1 blank, all of them become read-only regardless of the
                // other codes.
                if (!string.IsNullOrWhiteSpace(ctxtsubcode1.Text))
                {
                    ctxtsubcode2.IsReadOnly = false;
                    ctxtsubcode3.IsReadOnly = false;
                    ctxtsubcode4.IsReadOnly = false;
                    SubBrok1ReadOnly(false);
                }
                else
                {
                    ctxtsubcode2.IsReadOnly = true;
                    ctxtsubcode3.IsReadOnly = true;
                    ctxtsubcode4.IsReadOnly = true;
                    SubBrok1ReadOnly(true);
                }
                // Each later group's rate editors follow its own sub-code. Example: sub-code 1 "A"
                // and sub-code 2 blank leave sub-codes 2 to 4 and group 1 editable but group 2's
                // rates read-only.
                if (!string.IsNullOrWhiteSpace(ctxtsubcode2.Text))
                    SubBrok2ReadOnly(false);
                else
                    SubBrok2ReadOnly(true);
                if (!string.IsNullOrWhiteSpace(ctxtsubcode3.Text))
                    SubBrok3ReadOnly(false);
                else
                    SubBrok3ReadOnly(true);
                if (!string.IsNullOrWhiteSpace(ctxtsubcode4.Text))
                    SubBrok4ReadOnly(false);
                else
                    SubBrok4ReadOnly(true);
            }
        }

        /// <summary>
        /// Receives the sub-broker lists requested by AddClick, fills the sub-code editors and
        /// moves focus to the first one.
        /// </summary>
        private void _MasterProxy_getSubBrokerDetailsCompleted(object sender, getSubBrokerDetailsCompletedEventArgs e)
        {
            // Loading is cleared before the result is checked, so a failed call also ends the
            // loading state.
            IsLoading = false;
            List<ListContainer> _GetSubBroker;
            // The editors are filled only when both ErrorHandle and the Execute unpacking return
            // true. Otherwise they keep no ItemsSource, and the next AddClick requests the lists
            // again.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _GetSubBroker))
            {
                // Container 0 feeds sub-codes 1 and 2, and container 1 feeds sub-codes 3 and 4.
                // The result must hold at least two containers.
                _GetSubBrok1 = DeCompressor.Execute<List<ClientDetailSC>>(_GetSubBroker[0].ListItem);
                // An entry whose fields are a single space is added so the user can choose "no
                // sub-broker". Its place in the list follows the Clientname sort on the next line.
                _GetSubBrok1.Add(new ClientDetailSC { Branchcode = " ", Clientcode = " ", Clientname = " " });
                _GetSubBrok1 = _GetSubBrok1.OrderBy(i => i.Clientname).ToList();
                _GetSubBrok3 = DeCompressor.Execute<List<ClientDetailSC>>(_GetSubBroker[1].ListItem);
                _GetSubBrok3.Add(new ClientDetailSC { Branchcode = " ", Clientcode = " ", Clientname = " " });
                _GetSubBrok3 = _GetSubBrok3.OrderBy(i => i.Clientname).ToList();
                // Editors 1 and 2 share the same list instance, as do editors 3 and 4. Each editor
                // shows and stores Clientcode.
                ctxtsubcode1.ItemsSource = _GetSubBrok1;
                ctxtsubcode1.DisplayMember = "Clientcode";
                ctxtsubcode1.ValueMember = "Clientcode";
                ctxtsubcode2.ItemsSource = _GetSubBrok1;
                ctxtsubcode2.DisplayMember = "Clientcode";
                ctxtsubcode2.ValueMember = "Clientcode";
                ctxtsubcode3.ItemsSource = _GetSubBrok3;
                ctxtsubcode3.DisplayMember = "Clientcode";
                ctxtsubcode3.ValueMember = "Clientcode";
                ctxtsubcode4.ItemsSource = _GetSubBrok3;
                ctxtsubcode4.DisplayMember = "Clientcode";
                ctxtsubcode4.ValueMember = "Clientcode";
                // Focus is queued on the dispatcher rather than set directly, so it runs after
                // this handler returns.
                ctxtsubcode1.Dispatcher.BeginInvoke(delegate
                {
                    ctxtsubcode1.Focus();
                });
            }
        }

        /// <summary>
        /// Writes the current value of the named editor into the matching column of every visible
        /// grid row. Rate editors also write their paired type combo. Example: with 3 visible rows,
        /// "ctxtfutrate2" sets Futuresrate2 and Futtype2 in rows 0, 1 and 2. With zero rows nothing
        /// happens. An unmatched name still moves focus and commits each row but writes no cell.
        /// </summary>
        private void ChangeGridData(string tcFieldName)
        {

            // x runs from 0 to VisibleRowCount - 1, so the loop only reaches rows the view
            // currently shows.
            for (int x = 0; x <= grdSubBrok.VisibleRowCount - 1; x++)
            {
                // SetFocusedRowCellValue targets the focused row, so focus must move to row x
                // before writing. When the loop ends, the last visible row is left focused.
                grvwSubbrok.FocusedRowHandle = x;
                // Column names must match the grid exactly and are not uniform. Groups 1 and 2 use
                // "Csubrok1"/"Csubrok2", groups 3 and 4 use "Subrok3"/"Subrok4", and the volume
                // columns are lowercase "cvolbrokN".
                if (tcFieldName == "ctxtsubcode1")
                    grdSubBrok.SetFocusedRowCellValue("Csubrok1", ctxtsubcode1.Text);
                // Values are written as editor Text strings, not converted numbers.
                if (tcFieldName == "ctxtjobbingrate1")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate1", ctxtjobbingrate1.Text);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype1", cbcjobbingtype1.Text);
                }
                if (tcFieldName == "ctxtdelgrate1")
                {
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate1", ctxtdelgrate1.Text);
                    grdSubBrok.SetFocusedRowCellValue("Deltype1", cbcdeliverytype1.Text);
                }
                if (tcFieldName == "ctxtfutrate1")
                {
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate1", ctxtfutrate1.Text);
                    grdSubBrok.SetFocusedRowCellValue("Futtype1", cbcfuttype1.Text);
                }
                if (tcFieldName == "ctxtoptionrate1")
                {
                    grdSubBrok.SetFocusedRowCellValue("Optionrate1", ctxtoptionrate1.Text);
                    grdSubBrok.SetFocusedRowCellValue("Opttype1", cbcoptiontype1.Text);
                }
                if (tcFieldName == "ctxtVolbrok1")
                {
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok1", ctxtVolbrok1.Text);
                }

                // Group 2 mirrors group 1 column for column, with the suffix 2.
                if (tcFieldName == "ctxtsubcode2")
                    grdSubBrok.SetFocusedRowCellValue("Csubrok2", ctxtsubcode2.Text);
                if (tcFieldName == "ctxtjobbingrate2")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate2", ctxtjobbingrate2.Text);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype2", cbcjobbingtype2.Text);
                }
                if (tcFieldName == "ctxtdelgrate2")
                {
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate2", ctxtdelgrate2.Text);
                    grdSubBrok.SetFocusedRowCellValue("Deltype2", cbcdeliverytype2.Text);
                }
                if (tcFieldName == "ctxtfutrate2")
                {
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate2", ctxtfutrate2.Text);
                    grdSubBrok.SetFocusedRowCellValue("Futtype2", cbcfuttype2.Text);
                }
                if (tcFieldName == "ctxtoptionrate2")
                {
                    grdSubBrok.SetFocusedRowCellValue("Optionrate2", ctxtoptionrate2.Text);
                    grdSubBrok.SetFocusedRowCellValue("Opttype2", cbcoptiontype2.Text);
                }
                if (tcFieldName == "ctxtVolbrok2")
                {
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok2", ctxtVolbrok2.Text);
                }

                // Group 3's sub-code column drops the leading "C" used by groups 1 and 2.
                if (tcFieldName == "ctxtsubcode3")
                    grdSubBrok.SetFocusedRowCellValue("Subrok3", ctxtsubcode3.Text);
                if (tcFieldName == "ctxtjobbingrate3")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate3", ctxtjobbingrate3.Text);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype3", cbcjobbingtype3.Text);
                }
                if (tcFieldName == "ctxtdelgrate3")
                {
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate3", ctxtdelgrate3.Text);
                    grdSubBrok.SetFocusedRowCellValue("Deltype3", cbcdeliverytype3.Text);
                }
                if (tcFieldName == "ctxtfutrate3")
                {
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate3", ctxtfutrate3.Text);
                    grdSubBrok.SetFocusedRowCellValue("Futtype3", cbcfuttype3.Text);
                }
                if (tcFieldName == "ctxtoptionrate3")
                {
                    grdSubBrok.SetFocusedRowCellValue("Optionrate3", ctxtoptionrate3.Text);
                    grdSubBrok.SetFocusedRowCellValue("Opttype3", cbcoptiontype3.Text);
                }
                if (tcFieldName == "ctxtVolbrok3")
                {
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok3", ctxtVolbrok3.Text);
                }

                // Group 4 uses the "Subrok4" naming, like group 3.
                if (tcFieldName == "ctxtsubcode4")
                    grdSubBrok.SetFocusedRowCellValue("Subrok4", ctxtsubcode4.Text);
                if (tcFieldName == "ctxtjobbingrate4")
                {
                    grdSubBrok.SetFocusedRowCellValue("Jobbingrate4", ctxtjobbingrate4.Text);
                    grdSubBrok.SetFocusedRowCellValue("Jobbingtype4", cbcjobbingtype4.Text);
                }
                if (tcFieldName == "ctxtdelgrate4")
                {
                    grdSubBrok.SetFocusedRowCellValue("Deliveryrate4", ctxtdelgrate4.Text);
                    grdSubBrok.SetFocusedRowCellValue("Deltype4", cbcdeliverytype4.Text);
                }
                if (tcFieldName == "ctxtfutrate4")
                {
                    grdSubBrok.SetFocusedRowCellValue("Futuresrate4", ctxtfutrate4.Text);
                    grdSubBrok.SetFocusedRowCellValue("Futtype4", cbcfuttype4.Text);
                }
                if (tcFieldName == "ctxtoptionrate4")
                {
                    grdSubBrok.SetFocusedRowCellValue("Optionrate4", ctxtoptionrate4.Text);
                    grdSubBrok.SetFocusedRowCellValue("Opttype4", cbcoptiontype4.Text);
                }
                if (tcFieldName == "ctxtVolbrok4")
                {
                    grdSubBrok.SetFocusedRowCellValue("cvolbrok4", ctxtVolbrok4.Text);
                }
                // Editing is committed for each row before focus moves to the next, so every row's
                // written values are posted rather than left pending.
                grdSubBrok.View.CommitEditing();
            }
        }

        #endregion


    }
}
