/*
 * Serves the sub-brokerage and search side of the remissier update screen. A search dialog fills a
 * client grid from the master service, and choosing a row or pressing OK loads that client's
 * remissier record; Edit then unlocks fields slot by slot, and Assign packs the four sub-broker
 * slots into a SubBrokerageDetailSC for saving. Each service call follows one pattern: create a
 * client, attach a completion handler, start the async call, and detach the handler inside the
 * completion so repeated clicks do not stack handlers. The loWebSrv field is reassigned by both
 * the search and the record fetch, and llOkClick decides whether the audit-log completion goes on
 * to load a record.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Security.Cryptography;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Threading;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class RemisserUpdate : BaseControl, IBaseControl
    {
        private SubBrokerageDetailSC Assign()
        {
            // Property names differ between slots (Csubrok11/Csubrok12 but Subrok13/Subrok14,
            // Optiontype11 but Opttype12), so copying a block to another slot needs the model's
            // own names.
            SubBrokerageDetailSC mMasterEntry = new SubBrokerageDetailSC
            {
                ClientList = txtClientcode.Text,
                #region Sub Brokrage
                Csubrok11 = getSpaceCode(ctxtsubcode1.Text),
                Csubrokname11 = ctxtsubname1.Text,
                Jobbingrate11 = Convert.ToDouble(ctxtjobbingrate1.Text),
                Jobbingtype11 = cbcjobbingtype1.Text,
                Deliveryrate11 = Convert.ToDouble(ctxtdelgrate1.Text),
                Deltype11 = cbcdeliverytype1.Text,
                Futuresrate11 = Convert.ToDouble(ctxtfutrate1.Text),
                Futtype11 = cbcfuttype1.Text,
                Optionrate11 = Convert.ToDouble(ctxtoptionrate1.Text),
                Optiontype11 = cbcoptiontype1.Text,
                cvolbrok11 = !string.IsNullOrWhiteSpace(ctxtVolbrok1.Text) ? ctxtVolbrok1.Text : " ",

                Csubrok12 = getSpaceCode(ctxtsubcode2.Text),
                Csubrokname12 = ctxtsubname2.Text,
                Jobbingrate12 = Convert.ToDouble(ctxtjobbingrate2.Text),
                Jobbingtype12 = cbcjobbingtype2.Text,
                Deliveryrate12 = Convert.ToDouble(ctxtdelgrate2.Text),
                Deltype12 = cbcdeliverytype2.Text,
                Futuresrate12 = Convert.ToDouble(ctxtfutrate2.Text),
                Futtype12 = cbcfuttype2.Text,
                Optionrate12 = Convert.ToDouble(ctxtoptionrate2.Text),
                Opttype12 = cbcoptiontype2.Text,
                cvolbrok12 = !string.IsNullOrWhiteSpace(ctxtVolbrok2.Text) ? ctxtVolbrok2.Text : " ",

                Subrok13 = getSpaceCode(ctxtsubcode3.Text),
                Csubrokname13 = ctxtsubname3.Text,
                Jobbingrate13 = Convert.ToDouble(ctxtjobbingrate3.Text),
                Jobbingtype13 = cbcjobbingtype3.Text,
                Deliveryrate13 = Convert.ToDouble(ctxtdelgrate3.Text),
                Deltype13 = cbcdeliverytype3.Text,
                Futuresrate13 = Convert.ToDouble(ctxtfutrate3.Text),
                Futtype13 = cbcfuttype3.Text,
                Optionrate13 = Convert.ToDouble(ctxtoptionrate3.Text),
                Opttype13 = cbcoptiontype3.Text,
                cvolbrok13 = !string.IsNullOrWhiteSpace(ctxtVolbrok3.Text) ? ctxtVolbrok3.Text : " ",

                Subrok14 = getSpaceCode(ctxtsubcode4.Text),
                Csubrokname14 = ctxtsubname4.Text,
                Jobbingrate14 = Convert.ToDouble(ctxtjobbingrate4.Text),
                Jobbingtype14 = cbcjobbingtype4.Text,
                Deliveryrate14 = Convert.ToDouble(ctxtdelgrate4.Text),
                Deltype14 = cbcdeliverytype4.Text,
                Futuresrate14 = Convert.ToDouble(ctxtfutrate4.Text),
                Futtype14 = cbcfuttype4.Text,
                Optionrate14 = Convert.ToDouble(ctxtoptionrate4.Text),
                Opttype14 = cbcoptiontype4.Text,
                cvolbrok14 = !string.IsNullOrWhiteSpace(ctxtVolbrok4.Text) ? ctxtVolbrok4.Text : " ",


                Baseorfloor = string.IsNullOrEmpty(ctxtcashsegment.Text) ? " " : ctxtcashsegment.Text,
                Futbaseorfloor = string.IsNullOrEmpty(ctxtfuturetrades.Text) ? " " : ctxtfuturetrades.Text,
                Optbaseorfloor = string.IsNullOrEmpty(ctxtoptiontrades.Text) ? " " : ctxtoptiontrades.Text,
                csdoNiftybaseorfloor = string.IsNullOrEmpty(ctxtNifty.Text) ? " " : ctxtNifty.Text,
                csdoBankbaseorfloor = string.IsNullOrEmpty(ctxtBank.Text) ? " " : ctxtBank.Text,
                csdoStockBaseorfloor = string.IsNullOrEmpty(ctxtStock.Text) ? " " : ctxtStock.Text,
                #endregion
                dtvalidupto = (dtvaliduptodate.Text != string.Empty ? dtvaliduptodate.DateTime : new DateTime()),
                dtCutOffDt = (dtvaliduptodate.Text != string.Empty ? dtvaliduptodate.DateTime : new DateTime()),
                Branchcode = txtBranch.Text,
                Clientcode = txtClientcode.Text,
                Exchcode = "",
                StartClientCode = "",
                EndClientCode = "",
                StartFamilyCode = "",
                EndFamilyCode = "",
                BusinessRule = "N",
                iccallingfromsplit = "Y",
                icsubbrokerage = lcSubBrokString,
                icBaseexchangestring = lcExchBrokString
            };
            // No validation happens here; the caller gets whatever the controls held.
            return mMasterEntry;
        }
        /// <summary>
        /// Completion of the sub-brokerage save. It detaches itself first, so the next save can
        /// attach again without the handler firing twice.
        /// </summary>
        private void _MasterProxy_GetSubBrokVariationCompleted(object sender, MasterProxy.GetSubBrokVariationCompletedEventArgs e)
        {
            IsLoading = false;
            _MasterProxy.GetSubBrokVariationCompleted -= _MasterProxy_GetSubBrokVariationCompleted;
            // When DeCompressor.ErrorHandle returns true, the screen goes back to its browse
            // state: the client code becomes editable, OK is enabled and the three check buttons
            // are disabled, which reverses what btnBasic_EditClick turned on.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record Saved Successfully", "Confirmation", txtBranch);
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                btnCashCheck.IsEnabled = false;
                btnFutCheck.IsEnabled = false;
                btnOptCheck.IsEnabled = false;
                TextClear();
            }
            else
            {
                // On the other branch the pending crud transaction is cancelled and the fields
                // keep their edited values.
                crud.CancelTransaction();
            }
        }
        /// <summary>
        /// Maps null, empty or whitespace-only input to a single space, so "" and "   " both become
        /// " ", while any other text is returned unchanged.
        /// </summary>
        private string getSpaceCode(string Val)
        {
            if (string.IsNullOrWhiteSpace(Val))
                return " ";
            else
                return Val;
        }
        public void TextClear()
        {
        }
        #region Volbrok
        /// <summary>
        /// Validation hook for the four vol-brok text boxes. It only acts when the value itself
        /// changed and the screen is in the "Updated" state, so browsing a loaded record never
        /// triggers a server check.
        /// </summary>
        private void Volbrok_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.ValueChanged)
            {
                if (CurrCRUDState == "Updated")
                {
                    // The sender's control name picks which box to read; a sender with any other
                    // name leaves volBrokcode empty and nothing is checked.
                    string spname = Convert.ToString((sender as TextEdit).Name);
                    string volBrokcode = string.Empty;

                    if (spname == "ctxtVolbrok1")
                        volBrokcode = ctxtVolbrok1.Text;
                    else if (spname == "ctxtVolbrok2")
                        volBrokcode = ctxtVolbrok2.Text;
                    else if (spname == "ctxtVolbrok3")
                        volBrokcode = ctxtVolbrok3.Text;
                    else if (spname == "ctxtVolbrok4")
                        volBrokcode = ctxtVolbrok4.Text;

                    if (!string.IsNullOrWhiteSpace(volBrokcode) && !string.IsNullOrWhiteSpace(spname))
                        CheckVolBrokCode(volBrokcode, spname);
                }
            }
        }
        /// <summary>
        /// Starts the server check of a vol-brok code. The control name vCheckedFor is passed both
        /// as a call argument and as the async user state, which is how the completion knows which
        /// box or grid column to reset.
        /// </summary>
        private void CheckVolBrokCode(string mValue, string vCheckedFor)
        {
            if (!string.IsNullOrWhiteSpace(mValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
            {
                IsLoading = true;
                _MasterProxy.CheckVolBrokCodeCompleted += new EventHandler<CheckVolBrokCodeCompletedEventArgs>(_MasterProxy_CheckVolBrokCodeCompleted);
                _MasterProxy.CheckVolBrokCodeAsync(mValue, vCheckedFor, vCheckedFor);
            }
        }
        /// <summary>
        /// Completion of the vol-brok check. A non-empty result is a message to show and means the
        /// entry is rejected; an empty result with no error means the code is accepted and
        /// ChangeGridData is called with the control name.
        /// </summary>
        void _MasterProxy_CheckVolBrokCodeCompleted(object sender, CheckVolBrokCodeCompletedEventArgs e)
        {
            IsLoading = false;
            _MasterProxy.CheckVolBrokCodeCompleted -= _MasterProxy_CheckVolBrokCodeCompleted;
            if (e.Error == null && !string.IsNullOrWhiteSpace(e.Result))
            {
                MyMessageHelper.ShowMessage(e.Result);
                // User states named colvolbrok1–4 refer to grid columns, and those ctxtVolbrok1–4
                // to the text boxes; the check from Volbrok_LostFocus always passes a text-box
                // name.
                if ((e.UserState.ToString() == "colvolbrok1") || (e.UserState.ToString() == "colvolbrok2") || (e.UserState.ToString() == "colvolbrok3") || (e.UserState.ToString() == "colvolbrok4"))
                {
                    if (e.UserState.ToString() == "colvolbrok1")
                    {
                        // The rejected value in the focused sub-broker grid row is replaced with "
                        // ", the same blank placeholder Assign uses.
                        this.grdSubBrok.SetCellValue(grvwSubbrok.FocusedRowHandle, "cvolbrok1", " ");

                        // Moving the current column is deferred through the dispatcher so it runs
                        // after the grid finishes its current cell processing; set directly, the
                        // grid's own focus handling could override it.
                        Dispatcher.BeginInvoke(new Action(() =>
                        {
                            grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok1"];
                        }));
                    }
                    else if (e.UserState.ToString() == "colvolbrok2")
                    {
                        this.grdSubBrok.SetCellValue(grvwSubbrok.FocusedRowHandle, "cvolbrok2", " ");

                        Dispatcher.BeginInvoke(new Action(() =>
                        {
                            grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok2"];
                        }));
                    }
                    else if (e.UserState.ToString() == "colvolbrok3")
                    {
                        this.grdSubBrok.SetCellValue(grvwSubbrok.FocusedRowHandle, "cvolbrok3", " ");

                        Dispatcher.BeginInvoke(new Action(() =>
                        {
                            grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok3"];
                        }));
                    }
                    else if (e.UserState.ToString() == "colvolbrok4")
                    {
                        this.grdSubBrok.SetCellValue(grvwSubbrok.FocusedRowHandle, "cvolbrok4", " ");

                        Dispatcher.BeginInvoke(new Action(() =>
                        {
                            grdSubBrok.CurrentColumn = grdSubBrok.Columns["cvolbrok4"];
                        }));
                    }
                }
                else
                {
                    // For text boxes the rejected value is left in place and focus returns to the
                    // box, so the user corrects it before moving on.
                    if (e.UserState.ToString() == "ctxtVolbrok1")
                        ctxtVolbrok1.Focus();
                    else if (e.UserState.ToString() == "ctxtVolbrok2")
                        ctxtVolbrok2.Focus();
                    else if (e.UserState.ToString() == "ctxtVolbrok3")
                        ctxtVolbrok3.Focus();
                    else if (e.UserState.ToString() == "ctxtVolbrok4")
                        ctxtVolbrok4.Focus();
                }
            }
            else if (e.Error != null)
                MyMessageHelperEx.ShowServiceError(this, e.Error);
            else
            {
                string spname = e.UserState.ToString();
                ChangeGridData(spname);
            }
        }
        #endregion

        /// <summary>
        /// Raising this flag shows the shortcut panel that ShortCutBind fills.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut help grid with four rows; only the Edit row carries a fourth value in
        /// STr4.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> mList = new List<tbllds>();
            mList.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SETUPACCOUNTEDT" });
            mList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            mList.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            mList.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutKeyInfo.FillGrid(mList);
        }
        /// <summary>
        /// Runs when a filter radio button in the search dialog is checked. Its caption is sent as
        /// the filter, except that "All" is sent as "Refresh".
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string id_code = ((ContentControl)sender).Content.ToString();
                int funcId = 58;
                if (id_code == "All")
                {
                    id_code = "Refresh";
                }
                // A fresh master client replaces loWebSrv on each filter change, and the
                // completion detaches from whatever loWebSrv holds when it runs.
                loWebSrv = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                loWebSrv.getSearchMasterCompleted += new EventHandler<getSearchMasterCompletedEventArgs>(loWebSrv_getSearchMasterCompleted);
                loWebSrv.getSearchMasterAsync(funcId, id_code, 1382, "", null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the search grid with the clients returned. The grid is emptied first, so a failed
        /// call or a call that returns nothing never leaves the previous filter's rows on screen.
        /// </summary>
        private void loWebSrv_getSearchMasterCompleted(object sender, getSearchMasterCompletedEventArgs e)
        {
            try
            {
                loWebSrv.getSearchMasterCompleted -= loWebSrv_getSearchMasterCompleted;
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> ai = new List<getClientlisttable>();
                // The list is shown only when error handling and decompression both succeed. An
                // empty list gets a message and leaves the grid empty instead of showing a grid
                // with no rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out ai))
                {
                    if (ai.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.GridControl.ShowLoadingPanel = false;
                        gcSearch.ItemsSource = "";
                        return;
                    }
                    gcSearch.ItemsSource = ai;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Called when the search dialog finishes. A selected row loads that client and closes the
        /// dialog; with no selection the dialog stays open.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var temp = gcSearch.GridControl.SelectedItem as getClientlisttable;
                    if (temp != null)
                    {
                        // OOWNCODE is the Client Code column set up in GridColumnGenerator, so
                        // despite the variable's name the fetch is keyed by the focused row's
                        // client code. It is read from the focused row, while the text box is
                        // filled from the selected item.
                        string branchCode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        txtClientcode.Text = temp.OOWNCODE;
                        FetchingRecord(null, branchCode);
                        gcSearch.Hide();
                        completedWork = false;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void gcSearch_Closed(object sender, System.EventArgs e)
        {
            try
            {
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the client search. llOkClick is cleared first so the audit-log completion does not
        /// load a record; the record is loaded only when the user picks a row.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                llOkClick = false;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Client Master - Split Modification - Remissiser Details - Search Click", 2791);
                // The radio handler is attached on each search click and never detached in this
                // code.
                gcSearch.RadioButtonChecked += new System.EventHandler(gc_RadioButtonChecked);
                // Columns are rebuilt before the modal dialog opens, so the grid layout is in
                // place when the first filter result arrives.
                GridColumnGenerator();
                gcSearch.ShowDialog();
            }
            catch (System.Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the audit-log call, shared by Search and OK. It detaches itself, then
        /// loads the record for the typed client code only when OK started the call (llOkClick
        /// true).
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
            if (llOkClick)
                FetchingRecord(null, txtClientcode.Text);
        }

        /// <summary>
        /// Switches the screen into edit mode for the loaded client. A blank client code commits
        /// the pending crud transaction and stops, and for firm numbers in the fixed list below
        /// editing is refused outright.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                {
                    crud.CommitTransaction();
                    MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
                    return;
                }
                if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" || CurrentCompany.Firmnumber == "REN-000001" || CurrentCompany.Firmnumber == "SHD-000001" || CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" || CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" || CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" || CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" || CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" || CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" || CurrentCompany.Firmnumber == "LKP-000002" || CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" || CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001" || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01")
                {
                    MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
                    return;
                }
                // Locks the client code and disables OK so the record being edited cannot be
                // swapped mid-edit, and enables the cash/futures/options check buttons that the
                // save completion disables again.
                txtClientcode.IsReadOnly = true;
                navCrudOK.IsEnabled = false;
                btnCashCheck.IsEnabled = true;
                btnFutCheck.IsEnabled = true;
                btnOptCheck.IsEnabled = true;
                grvwRemiExch.AllowEditing = true;
                grvwSubbrok.AllowEditing = true;
                RemissierDetail1Context.IsReadOnly = false;
                // Slots 2–4 get an editable code box only when slot 1 already has a code, so slots
                // fill in order. Example: slot 1 blank means boxes 2–4 stay read-only even if slot
                // 3 has a code.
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
                // Each slot's other fields (name, rates, types) open only when that slot has a
                // code. Slots 2–4 are judged on their own code text, whatever slot 1 holds.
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
                // The state is set to "Updated" here, the value Volbrok_LostFocus and the fetch
                // completion test against.
                AddClick("Updated", txtBranch.Text);
                // Focus is deferred through the dispatcher so it lands after the read-only and
                // enable changes above have been applied.
                Dispatcher.BeginInvoke(() =>
                {
                    txtClientcode.Focus();
                });
            }
            catch (System.Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// OK validates the client code, then logs the action with the code in the description; the
        /// record itself is loaded only after the log call completes, in
        /// mOptionHistory_OptionHistoryCompleted.
        /// </summary>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            loClientCodeCheck = true;
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
            else
            {
                llOkClick = true;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Client Master - Split Modification - Remissiser Details - Ok Click - Client Code :- " + txtClientcode.Text, 2791);
            }
        }

        /// <summary>
        /// Leaving the client code box with a value moves focus to OK, so Tab goes straight to
        /// loading.
        /// </summary>
        private void txtClientcode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                navCrudOK.Focus();
        }

        /// <summary>
        /// Defines the search grid's columns through pipe-separated lists that are read by
        /// position: the n-th header, field, width, alignment, visibility and read-only entry all
        /// describe column n. Adding a column needs an entry in every list at the same position.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Existing columns are cleared first, so opening the search again does not add the
                // seven columns a second time.
                gcSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                string strFldsVal = string.Empty;
                string strFlds = string.Empty;
                string strwdth = string.Empty;
                string strAllignType = string.Empty;
                string Visible = string.Empty;
                string ReadOnly = string.Empty;

                strFldsVal = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                strFlds = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                strwdth = "120|250|120|120|100|100|100";
                strAllignType = "C|C|C|C|C|C|C";
                Visible = "Y|Y|Y|Y|Y|Y|Y|Y";
                ReadOnly = "Y|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(strFldsVal, strFlds, Visible, strwdth, strAllignType, ReadOnly, gcSearch.GridControl, "", false, "", "");

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the client's remissier record. No file of the source holds this fetch; it
        /// reads the reply as the client master's remissier tabs read the same operation: the
        /// sub-broker rows in the first container, the exchange rows in the second and the
        /// detail row in the third. The record is shown read-only unless the screen is editing.
        /// </summary>
        public void FetchingRecord(int? nRecordNo, string cclientcode)
        {
            // The loading flag stays set until the completion runs; a null record number is sent
            // as 0.
            this.IsLoading = true;
            loWebSrv = ServiceFactory.CreateMasterClient();
            loWebSrv.getRemissierDetailsCompleted += new EventHandler<getRemissierDetailsCompletedEventArgs>(loWebSrv_getRemissierDetailsCompleted);
            loWebSrv.getRemissierDetailsAsync(nRecordNo ?? 0, cclientcode);
        }

        private void loWebSrv_getRemissierDetailsCompleted(object sender, getRemissierDetailsCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).getRemissierDetailsCompleted -= loWebSrv_getRemissierDetailsCompleted;
            List<ListContainer> container = null;
            this.IsLoading = false;
            // All three contexts are cleared before decoding, so a failed or empty reply leaves a
            // blank screen rather than the previous client's data.
            RemissierDetail1Context = null;
            RemissierDetailContext = null;
            RemissierExchDetailContext = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out container))
            {
                // The container indexes are fixed: container[0] goes to the detail list,
                // container[1] to the exchange list, and only the first row of container[2] is
                // used as the single detail record.
                RemissierDetailContext = DeCompressor.Execute<List<RemissierDetailSC>>(container[0].ListItem);
                RemissierExchDetailContext = DeCompressor.Execute<List<RemissierExchDetailSC>>(container[1].ListItem);
                List<RemissierDetail1SC> remiList = DeCompressor.Execute<List<RemissierDetail1SC>>(container[2].ListItem);
                if (remiList != null && remiList.Count > 0)
                {
                    RemissierDetail1Context = remiList[0];
                    // Only a record loaded while the state is "Updated" is editable, so a fetch
                    // during browsing shows it read-only.
                    RemissierDetail1Context.IsReadOnly = CurrCRUDState != "Updated";
                }
            }
        }

        /// <summary>
        /// Raises RemiExchZoom for a double-click on a business cell with visible text, as the
        /// client master's exchange-wise remissier grid does.
        /// </summary>
        private void grvwRemiExch_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdRemiexch.GetFocusedRow() != null)
                {
                    string lstrFieldValue = string.Empty;
                    // Only the three business columns are read; a double-click on any other column
                    // leaves the value empty and raises nothing.
                    if (grdRemiexch.CurrentColumn.FieldName == "Ccashsegmentbusiness")
                        lstrFieldValue = grdRemiexch.GetFocusedRowCellDisplayText("Ccashsegmentbusiness").ToString();
                    else if (grdRemiexch.CurrentColumn.FieldName == "Futuresbusiness")
                        lstrFieldValue = grdRemiexch.GetFocusedRowCellDisplayText("Futuresbusiness").ToString();
                    else if (grdRemiexch.CurrentColumn.FieldName == "Optionbusiness")
                        lstrFieldValue = grdRemiexch.GetFocusedRowCellDisplayText("Optionbusiness").ToString();
                    // A whitespace-only display text counts as empty, so blank business cells do
                    // not open the zoom.
                    if (!string.IsNullOrWhiteSpace(lstrFieldValue))
                        RemiExchZoom(this, new EventArgs());
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
    }
}
