/*
 * Handles the replies from the day-to-day and add-on web services for a cash/bank receipt entry
 * screen, plus the Add command and the grid's Delete and Return keys. Each completion handler
 * unsubscribes itself first, then checks the reply through DeCompressor.ErrorHandle and updates
 * shared form state: lcMode, lShowDtls, IsLoading, the loBrowse22 grid rows and the BankNameSC
 * bank list. The page-load reply fills every lookup and sets the Add/Edit/Delete rights. Account
 * validation fills a grid row and locks or unlocks its columns. After a save, a fresh client
 * reloads the series list and the cash balance for the next voucher.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.DayToDayProxy;
using AppControls;
using FenraTo.LDErrorWriter;
using System.Windows.Threading;
using System.Linq.Expressions;
using TalteTra;
using System.ComponentModel;
using Model;



namespace FenraTo.DayToDay.CBReceipt
{
    public partial class CBManualEntry : BaseControl, IBaseControl
    {
        #region " Control Events "

        #region " Save / Cancle Events "

        /// <summary>
        /// Runs when the save call returns. On success it reports the result, prepares the form for
        /// the next voucher and starts two more service calls. On failure it rolls the CRUD
        /// transaction back.
        /// </summary>
        void loWebSrv_CashBankProcedureCompleted(object sender, CashBankProcedureCompletedEventArgs e)
        {
            // Detaching first stops this handler from running again when a later call on the same
            // client completes.
            loWebSrv.CashBankProcedureCompleted -= loWebSrv_CashBankProcedureCompleted;
            if (DeCompressor.ErrorHandle(e.Error,String.Empty))
            {
                VouIncFirst = true;
                string Action = string.Empty;
                Action = e.UserState.ToString();
                // In ADD mode the message shows the new voucher number, which is the result string
                // with its first three characters dropped. In any other mode the UserState text is
                // used as the message.
                if (lcMode == "ADD" ) Action = "Voucher No : " + e.Result.Substring(3) + " Inserted";

                ErrorWindow.Result ret = MessageHelper.Show("Receipt Entry " + Action + " Successfully");    // If Ok Button Is Pressed
                // Only the first save of the session is kept here; LastSavedVoucher is overwritten
                // on every save.
                if (string.IsNullOrWhiteSpace(FirstSavedVoucher)) FirstSavedVoucher = txtDoc.Text;
                ImageCtrl = new ImageCtrl();
                LastSavedVoucher = txtDoc.Text;
                // The CRUD buttons are reset only when the user confirms the message with Ok.
                if (ret == ErrorWindow.Result.Ok)
                    crud.AfterSaveButtonSetting((CRUDString)e.UserState);
                // IsLoading stays true until loWebSrv_CashBankPayDetailsCompleted_1 receives the
                // reloaded series list.
                IsLoading = true;
                DisableHead(true);
                ClearGrid();
                // A new client is created, so only the handlers attached below listen for these
                // two replies.
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.CashBankPayDetailsCompleted += loWebSrv_CashBankPayDetailsCompleted_1;
                loWebSrv.CashBankPayDetailsAsync("RESeries",lcMode);
                loWebSrv.showcashCompleted += loWebSrv_showcashCompleted;
                // Asks for the cash balance of the account selected in leCashbank, using that
                // row's OOWNCODE.
                loWebSrv.showcashAsync(((List<getClientlisttable>)leCashbank.ItemsSource)[leCashbank.SelectedIndex].OOWNCODE);
                txtAmount.Text = string.Empty; 
                // Focus is queued on the dispatcher so it is applied after the pending layout and
                // binding work.
                Dispatcher.BeginInvoke(() =>
                                                            {
                                                                leSeries.Focus();
                                                            });
                AllowEditGrid();
                grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
            }
            else
            {
                // Clears the busy flag, because no follow-up call will clear it on the failure
                // path.
                IsLoading = false;
                crud.CancelTransaction();
            }
        }



        /// <summary>
        /// Handles the series list reloaded after a save. It rebinds leSeries and keeps the user's
        /// current series selected.
        /// </summary>
        void loWebSrv_CashBankPayDetailsCompleted_1(object sender, CashBankPayDetailsCompletedEventArgs e1)
        {
            loWebSrv.CashBankPayDetailsCompleted -= loWebSrv_CashBankPayDetailsCompleted_1;
            IsLoading = false;
            List<getSeriesmaster> list = null;

             if (DeCompressor.ErrorHandle(e1.Error,String.Empty) && DeCompressor.Execute(e1.Result, out list))
             {
                // The index is saved before the source is replaced, so the same position is
                // selected again once the new list is bound.
                int lnselectedSeries = leSeries.SelectedIndex;
                 leSeries.ItemsSource = null;
               
                 leSeries.ItemsSource = list;
                 
                 leSeries.SelectedIndex = lnselectedSeries;
                 Dispatcher.BeginInvoke(() =>
                 {
                     leSeries.Focus();
                 });
             }
        }


        /// <summary>
        /// Handles the page-load reply, a list of eight packed lists. In order they are: series,
        /// exchange, branch, product, cash/bank account, narration, bank details and purpose codes.
        /// It binds each list to its lookup, then reads the lock date and the user's rights from
        /// vCBDetail.
        /// </summary>
        void loWebSrv_CashBankPayDetailsCompleted(object sender, CashBankPayDetailsCompletedEventArgs e)
        {
            loWebSrv.CashBankPayDetailsCompleted -= loWebSrv_CashBankPayDetailsCompleted;
  
             try
            {
                IsLoading = false;
                List<ListContainer> TotalList = null;
                if (DeCompressor.ErrorHandle(e.Error,String.Empty) && DeCompressor.Execute(e.Result,out TotalList))
                {
                    List<getSeriesmaster> Lst1 = DeCompressor.Execute< List<getSeriesmaster>>(TotalList[0].ListItem);
                    leSeries.ItemsSource = Lst1;
                    // When an existing voucher is being shown, the series whose code matches
                    // characters 2 to 6 of lcVoucherNo is selected. The loop does not break, so
                    // the last match wins.
                    if (lShowDtls)
                    {
                        List<getSeriesmaster> Lst= (List<getSeriesmaster> )leSeries.ItemsSource;
                        for (int colcnt = 0; colcnt <= Lst.Count() - 1; colcnt++)
                        {
                            if (Lst[colcnt].SERIESCODE.ToString().Trim()== lcVoucherNo.Substring(2,5).Trim())
                            {
                                leSeries.SelectedIndex = colcnt;
                            }
                        }
                    }
                    else
                    {
                        leSeries.SelectedIndex = 0;
                    }
                    cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(TotalList[1].ListItem);
                    // Selects the first exchange row whose NPREFERENCE is "1". If none matches,
                    // SelectedItem becomes null.
                    cboExchange.SelectedItem = (from x in (List<getExchangemaster>)cboExchange.ItemsSource where x.NPREFERENCE == "1" select x).FirstOrDefault();
                    leBranchMaster.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(TotalList[2].ListItem);
                    leBranchMaster.SelectedIndex = 0;
                    // The service's default branch replaces the first branch when it is in the
                    // list. If it is not found, index 0 is kept.
                    if (!string.IsNullOrWhiteSpace(e.DefBranch))
                    {
                        List<GetBranchMaster> BranchMaster = (List<GetBranchMaster>)leBranchMaster.ItemsSource;
                        var item = BranchMaster.Where(br => br.BRANCHCODE == e.DefBranch).FirstOrDefault();
                        int index = item == null ? 0 : BranchMaster.IndexOf(item);
                        if (index >= 0) leBranchMaster.SelectedIndex = index;

                    }
                    listProduct = DeCompressor.Execute<List<GetProductMaster>>(TotalList[3].ListItem);
                    cboProduct.ItemsSource = listProduct;
                    // Selects the product whose code is "0". With no break, the last such product
                    // is chosen.
                    if (listProduct.Count > 0)
                    {
                        List<GetProductMaster> pd = (List<GetProductMaster>)cboProduct.ItemsSource;
                        for (int colcnt = 0; colcnt <= listProduct.Count - 1; colcnt++)
                        {
                            if (pd[colcnt].NPRODUCTCODE.ToString() == "0")
                            {
                                cboProduct.SelectedIndex = colcnt;
                            }
                        }
                    }
                    CashBanklist = DeCompressor.Execute<List<getClientlisttable>>(TotalList[4].ListItem);
                    leCashbank.ItemsSource = CashBanklist;
                    leCashbank.SelectedIndex = 0;

                 

                    // vCBDetail is split on "|". Part 0 is a lock date in dd/MM/yyyy form, read
                    // with the en-GB culture. Part 1 holds the rights as three booleans joined by
                    // "~", in the order Add, Edit, Delete.
                    string[] lcFix2 = e.vCBDetail.Split(new string[] { "|" }, StringSplitOptions.None);
                    if (CommonMethod.IsDate(lcFix2[0])) ldLockDate = DateTime.ParseExact(lcFix2[0], "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                    // The rights are read only when part 1 holds a "~" after its first character
                    // and at least one series was loaded. Otherwise Add, Edit and Delete keep
                    // their earlier values.
                    if (!String.IsNullOrWhiteSpace(lcFix2[1]) && lcFix2[1].IndexOf("~") > 0 && ((List<getSeriesmaster>)leSeries.ItemsSource).Count > 0)
                    {
                        string[] lcRight = lcFix2[1].Split(new string[] { "~" }, StringSplitOptions.None);
                        Add = Convert.ToBoolean(lcRight[0]);
                        Edit = Convert.ToBoolean(lcRight[1]);
                        Delete = Convert.ToBoolean(lcRight[2]);
                    }
                    BtnEnableDissable(Add, Edit, Delete, false, false);
                    // Reads the series code from characters 2 to 6 of the document number. For
                    // example, "XXRE001…" gives "RE001". The matching series is selected, then the
                    // voucher opens in View mode.
                    if (lShowDtls)
                    {
                        string seris = txtDoc.Text.Substring(2,5);
                        getSeriesmaster f1 = Lst1.Where(s => s.SERIESCODE.ToString().Trim() == seris).FirstOrDefault();
                        leSeries.SelectedIndex = Lst1.IndexOf(f1);
                        JVEdit("View");
                    }
                    // Without any right, a new entry shows a warning. A voucher being viewed only
                    // has printing turned off. With any right, printing is turned on unless the
                    // screen is zoomed.
                    if (!Add && !Edit && !Delete)
                    {
                        if(!lShowDtls)
                            MessageHelper.Show("User don't have rights to access this option");
                        else
                            crud.SetEnable(ButtonType.PrintReport,false);
                    }
                    else
                        if(!ZoomFlag) crud.SetEnable(ButtonType.PrintReport, true);
                    _NarrationMaster.GridControl.ItemsSource = _Narration = DeCompressor.Execute<List<getNarrationmaster>>(TotalList[5].ListItem);
                    
                    // Editing on the bank column is switched off while its lookup source is
                    // replaced, then switched back on.
                    colBankName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    BankNameSC = DeCompressor.Execute<List<BankDetails>>(TotalList[6].ListItem);
                    // With no bank details loaded, third-party cheques are not accepted.
                    if (BankNameSC == null || BankNameSC.Count < 1) ThirdpartychqAccept = false;
                    ((LookUpEditSettings)colBankName.EditSettings).ItemsSource = BankNameSC;
                    colBankName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    List<Purposecode> LstPurposecode = DeCompressor.Execute< List<Purposecode>>(TotalList[7].ListItem);
                    lePurpose.ItemsSource = LstPurposecode;
                    lePurpose.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                // Exceptions are logged with this method's name and are not rethrown, so the form
                // stays open with whatever was bound before the failure.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles the account-code check for a grid row. A rejection message clears that row and
        /// reports the error. A reply of the form "rowId|name|…" fills the row's name, income code
        /// and narrations, then the client's bank accounts, and moves the editor to the Dr/Cr
        /// column.
        /// </summary>
        void loWebSrv_fnVoucherClientValidateCompleted(object sender, fnVoucherClientValidateCompletedEventArgs e)
        {
            loWebSrv.fnVoucherClientValidateCompleted -= loWebSrv_fnVoucherClientValidateCompleted;
            try
            {
                IsLoading = false;
                CellValChanged = false;

                if (DeCompressor.ErrorHandle(e.Error, String.Empty))
                {
                   
                    bool cancel;


                    // The check fails only when p_msg holds two or more characters, does not start
                    // with "99", and a grid row is focused. For example, p_msg "AB:Closed" on row
                    // 2 fails and shows "Closed", with the first three characters dropped. An
                    // empty p_msg goes to the success branch.
                    if (!String.IsNullOrWhiteSpace(e.p_msg) && e.p_msg.Length > 1 && e.p_msg.Substring(0, 2) != "99")
                       cancel = grAutoCashBank.View.FocusedRowHandle < 0;
                    else
                        cancel = true;
                  
                    if (!cancel)
                    {
                        loBrowse22[grAutoCashBank.View.FocusedRowHandle].AcName = string.Empty; 
                        // The row's debit and credit amounts are zeroed, except for a reconcile
                        // entry, which keeps them.
                        if (!ReconcileEntry) loBrowse22[grAutoCashBank.View.FocusedRowHandle].DrAmount = loBrowse22[grAutoCashBank.View.FocusedRowHandle].CrAmount = 0;
                        colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing = colBankName.AllowEditing = colAcNo.AllowEditing = colCheque.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        // lcErrorOccured stays true until a later successful check resets it in
                        // this handler.
                        lcErrorOccured = true;
                        IsLoading = false;

                        MessageHelper.Show(e.p_msg.Substring(3), "Message Box", grAutoCashBank, grAutoCashBank.Columns["AcCode"]);
                    }
                    else if (e.Result != null && !String.IsNullOrWhiteSpace(e.Result) && e.Result.IndexOf("|") > 0)
                    {
                        TextEditSettings te = new TextEditSettings();
                        te.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx; 
                        // Narrations accept 1 to 45 characters drawn from upper-case letters,
                        // digits, spaces and the listed punctuation.
                        te.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,45}";
                        colNarration.EditSettings = te; 
                        colNarrat2.EditSettings = te;
                        colNarrat3.EditSettings = te;
                        colNarrat4.EditSettings = te;
                        string[] lcDetails = e.Result.Split(new string[] { "|" }, StringSplitOptions.None);
                        int lnRowId;
                        // Part 0 of the reply is the grid row index. Every update below targets
                        // that row rather than the focused row.
                        lnRowId = Convert.ToInt16(lcDetails[0]);
                        // In EDIT mode, a voucher whose current code is BANKACCTS or CASH cannot
                        // be switched to a different code. The row's previous account code is
                        // restored, and the handler stops before anything else changes.
                        if ((lcCode == "BANKACCTS" && (lcMode == "EDIT")) && (e.lcCode.Trim() != "BANKACCTS") ||
                                    (lcCode == "CASH" && (lcMode == "EDIT")) && (e.lcCode.Trim() != "CASH"))
                        {
                            loBrowse22[lnRowId].AcCode = loBrowse22[lnRowId].OldAcCode;
                            MessageHelper.Show("You cannot edit Contra Account to Normal Account");
                            return;
                        }
                        // After a valid account, only the debit amount stays editable here. The
                        // other amount, bank, cheque, narration and account-number columns are
                        // locked.
                        colDrAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.True; 
                        colDrCr.AllowEditing = colCrAmount.AllowEditing = colBankName.AllowEditing = colCheque.AllowEditing =
                        colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing=  DevExpress.Utils.DefaultBoolean.False;
                        colAcNo.AllowEditing  = DevExpress.Utils.DefaultBoolean.False;
                        string acname = lcDetails[1];
                        loBrowse22[lnRowId].AcName = acname;
                        loBrowse22[lnRowId].InCode = e.lcCode;
                        // A positive voucher number in part 4 is loaded through
                        // txtvoucher_LostFocus, and the Duplicate button is then enabled.
                        if (!String.IsNullOrWhiteSpace(lcDetails[4]) && Convert.ToInt64(lcDetails[4]) > 0)
                        {
                            txtvoucher.Text = lcDetails[4];
                            txtvoucher_LostFocus(sender, null, true);
                            crud.SetEnable(ButtonType.Duplicate, true);
                        }

                        //*****Binding data of Branch by 'INCODE' in case of IN entry
                        string vBranch = lcDetails[5];
                        string CurrBranch = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE.ToString();

                        // For the first row of an "In" entry whose branch (part 5) differs from
                        // the selected branch, the lookup moves to that branch. If the branch is
                        // not in the list, the selection is left unchanged.
                        if (lcDetails[6].Substring(0, 2) == "In" && lnRowId == 0 && vBranch != CurrBranch)
                        {
                            int index = 0;
                            foreach (GetBranchMaster item in (List<GetBranchMaster>)leBranchMaster.ItemsSource)
                            {
                                if (item.BRANCHCODE == vBranch)
                                {
                                    leBranchMaster.SelectedIndex = index;
                                    break;
                                }
                                else
                                {
                                    index += 1;
                                    continue;
                                }
                            }
                        }

                        // The narration master entry with purpose "RE-Default" fills the row's
                        // four narration lines, but only when adding a voucher.
                        getNarrationmaster GetNarrationPurpose = (from x in (List<getNarrationmaster>)((DevExpress.Xpf.Grid.DataControlBase)(_NarrationMaster.GridControl)).ItemsSource where x.PURPOSE == "RE-Default" select x).FirstOrDefault();
                        if (lcMode == "ADD" && GetNarrationPurpose != null)
                        {
                            loBrowse22[lnRowId].Narration = GetNarrationPurpose.NARRATION1;
                            loBrowse22[lnRowId].Narrat2 = GetNarrationPurpose.NARRATION2;
                            loBrowse22[lnRowId].Narrat3 = GetNarrationPurpose.NARRATION3;
                            loBrowse22[lnRowId].Narrat4 = GetNarrationPurpose.NARRATION4;
                        }

                        // Edits are committed and the grid refreshed before the account code is
                        // read back for GetPersonalDetail.
                        grAutoCashBank.View.CommitEditing();
                        grAutoCashBank.RefreshData();
                        lcErrorOccured = false;
                        IsLoading = VouIncFirst = false;
                        GetPersonalDetail(grAutoCashBank.GetCellValue(lnRowId, "AcCode").ToString(), lnRowId);
                        lcCode = e.lcCode.Trim();

                        // The branch lookup stays enabled only for an uncorrelated entry whose
                        // code does not start with "In". Once it is disabled, BranchEnable is
                        // cleared, so it stays off until CommandAdd sets the flag again.
                        if (lnCorrelate == 0 && lcCode.Substring(0, 2) != "In" && BranchEnable)
                        {
                            leBranchMaster.IsEnabled = true;
                        }
                        else
                        {
                            leBranchMaster.IsEnabled = BranchEnable = false;
                        }
                        grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["grAutoCashBank"];

                        string[] aBankDet = null;
                        // AccBankDet lists the client's bank accounts as "code~name~account"
                        // segments separated by "|". The loop stops before the last segment. For
                        // example, "B1~N1~A1|B2~N2~A2|" handles two accounts and skips the empty
                        // tail.
                        if (!string.IsNullOrWhiteSpace(e.AccBankDet) && e.AccBankDet.IndexOf("~") > 0)
                        {
                            aBankDet = e.AccBankDet.Split(new string[] { "|" }, StringSplitOptions.None);
                            IEnumerable<BankDetails> BankDetSort = null;
                            for (int ctrL = 0; ctrL < aBankDet.Length - 1; ctrL++)
                            {
                                var BankCol = aBankDet[ctrL].Split(new string[] { "~" }, StringSplitOptions.None);
                                // Accounts are matched by bank code plus account number, so an
                                // account already in the lookup is not added twice.
                                var ExistingBank = BankNameSC.Where(x => x.ValMember == BankCol[0].Trim() + BankCol[2].Trim()).FirstOrDefault();
                                if (ExistingBank == null)
                                    BankNameSC.Add(new BankDetails() { ClientCode = loBrowse22[lnRowId].AcCode.Trim(), Bankcode = BankCol[0].Trim(),
                                        BankName = BankCol[1].Trim(), Account = BankCol[2].Trim(),
                                        ValMember = BankCol[0].Trim() + BankCol[2].Trim()
                                    });

                                BankDetSort = BankNameSC.OrderBy(x => x.ClientCode).ThenBy(BankDetails => BankDetails.BankName).AsEnumerable<BankDetails>();
                                // In ADD mode the first listed account is prefilled into the row
                                // as its default bank.
                                if (ctrL == 0 && lcMode == "ADD")
                                {
                                    loBrowse22[lnRowId].Bankcode = BankCol[0];
                                    loBrowse22[lnRowId].BankName = BankCol[1];
                                    loBrowse22[lnRowId].Account = BankCol[2];
                                    loBrowse22[lnRowId].ValMember = BankCol[0].Trim() + BankCol[2].Trim();

                                }

                                loBrowse22[lnRowId].ClientBankDet = true;
                            }

                            // The list is rebuilt from the copy sorted by client code and then
                            // bank name, so the lookup shows it in that order.
                            BankNameSC = new List<BankDetails>(BankDetSort);

                            colBankName.AllowEditing = colCheque.AllowEditing = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            colAcNo.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        }

                        // A blank entry is added so the bank lookup always has at least one item
                        // to bind.
                        if (BankNameSC == null) BankNameSC = new List<BankDetails>();
                        if (BankNameSC.Count == 0)
                            BankNameSC.Add(new BankDetails() { ClientCode = "", Bankcode = "", BankName = "", chequeno = 0, Account = ""});


                        ((LookUpEditSettings)colBankName.EditSettings).ItemsSource = BankNameSC;
                        grAutoCashBank.CurrentColumn = colDrCr;
                        grvwAutoCashBank.ShowEditor();

                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Handles the duplicate-cheque check. An error from the service means the cheque number is
        /// a duplicate. Cancel clears the cheque on the row whose index is in UserState and reopens
        /// the cheque editor. Ok, or no error, moves on to the narration.
        /// </summary>
        void loWebAddonSrv_DuplClientChqNoCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            loWebAddonSrv.DuplClientChqNoCompleted -= loWebAddonSrv_DuplClientChqNoCompleted;
            if (e.Error != null)
            {
                ErrorWindow.Result ret = MessageHelper.Show(e.Error.Message, "Cheque Duplication", MsgBoxBtnType.OkCancel);
                if (ret == ErrorWindow.Result.Cancel)
                {
                    loBrowse22[Convert.ToInt32(e.UserState)].Cheque = "";
                    grAutoCashBank.CurrentColumn= grAutoCashBank.Columns["Cheque"];
                    grAutoCashBank.View.ShowEditor();
                }
                else
                {
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["Narration"];
                    grAutoCashBank.View.ShowEditor();
                }
            }
            else
            {
                grAutoCashBank.CurrentColumn = colNarration;
                grAutoCashBank.View.ShowEditor();
            }
        }

        #endregion " Save / Cancle Events "

        #region Command Button Click Events

        /// <summary>
        /// Switches the form to ADD mode. If a saved voucher was being viewed, the page is reloaded
        /// with FillData("REPageLoad") before lShowDtls is cleared. Grid sorting is turned off so
        /// rows stay in entry order.
        /// </summary>
        private void CommandAdd()
        {
            try
            {
                lcMode = "ADD";
                ZoomFlag = false;
                if (lShowDtls) FillData("REPageLoad");
                lShowDtls = false;
                DisableHead(true);
                grvwAutoCashBank.AllowSorting = false;
                AllowEditGrid();
                // The first three flags are Add, Edit and Delete, passed as false while the
                // voucher is being entered.
                BtnEnableDissable(false, false, false, false, true);
                // A series is selected when none is, so SeriesTagSetting has a series to work
                // from.
                if (leSeries.SelectedIndex == -1) leSeries.SelectedIndex = 0;
                leSeries.Focus();
                SeriesTagSetting();
                // These flags let the first account check enable the branch lookup, and let the
                // voucher-number logic treat the entry as new.
                BranchEnable = VouIncFirst = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion " Command Button Click Events "

        /// <summary>
        /// Handles grid keys while the screen is not zoomed. Delete removes the current row. Return
        /// adds a row, except in the Bankcode column and when the two labels txtPrchs and txtSale
        /// hold equal content.
        /// </summary>
        private void grvwAutoCashBank_KeyDown(object sender, KeyEventArgs e)
        {
            if (!ZoomFlag && e.Key == System.Windows.Input.Key.Delete)
            {
                DeleteRow();
            }
            if (!ZoomFlag && e.Key == System.Windows.Input.Key.Return)
            {
                if (((TableView)sender).Grid.CurrentColumn.FieldName != "Bankcode")
                {
                    if (!object.Equals(txtPrchs.Content, txtSale.Content))
                    {
                        CreateRow();
                    }
                }
            }
        }
        #endregion " Control Events "
    }
}
