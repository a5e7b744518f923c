 /*
  * Handles user actions on the haircut import screen and the replies from the services it calls.
  * Key presses, lookup selections, file picks and focus changes either fill dependent fields
  * directly or start an asynchronous service call. Before each call, a completion handler is
  * subscribed, often on a newly created client. Most completion handlers unsubscribe themselves
  * first, then update controls or report the outcome. OptionName is compared against fixed option
  * strings to choose which buttons and messages apply. Shared fields link the steps: lOkEnable
  * carries a role reply into the upload-completed handler, and lbClientCheck tells the client
  * search reply whether it answers the search window or a typed account code.
  */
 using System;
 using System.Collections.Generic;
 using System.Linq;
 using System.Windows;
 using System.Windows.Controls;
 using System.Windows.Documents;
 using System.Windows.Input;
 using System.Windows.Media.Animation;
 using System.Windows.Input;
 using FenraTo.ImportProxy;
 using Model;
 using FenraTo.QueryDataProxy;
 using FenraTo.AddonProxy;
 using System.IO.Compression;
 using System.IO;
 using ICSharpCode.SharpZipLib.Zip;
 using AppControls;
 using FenraTo.LDErrorWriter;
 using DevExpress.Xpf.Grid;
 using DevExpress.Xpf.Editors;
 using DevExpress.Xpf.Editors.Validation.Native;
 using System.Globalization;
 using FenraTo.DayToDayProxy;
 using Microsoft.VisualBasic;
 using Microsoft.VisualBasic.FileIO;

namespace FenraTo.Import
{
    public partial class ImportHairCut : BaseControl
    {
        /// <summary>
        /// Runs when the upload control reports that the whole upload has finished. The exchange
        /// combos, the Ok button and the browse button are turned back on only when UploadVar holds
        /// at least one item, so an empty finished upload leaves them as they were.
        /// </summary>
        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                if (UploadVar.Items.Count > 0)
                {
                    ccboExchange.IsEnabled = true;
                    ccboExchange2.IsEnabled = true;
                    // For the three listed options the Ok button follows lOkEnable, which the role
                    // replies below set; every other option simply gets Ok enabled. For example,
                    // OptionName brClientMast1841 with lOkEnable false leaves Ok disabled after
                    // the upload.
                    this.navCrud.EnableButton(ButtonType.Ok, ((OptionName == "brClientMast2876") || (OptionName == "brClientMast1841") || (OptionName == "brDalvezoRe2636")) ? lOkEnable : true);
                    btnPath.IsEnabled = true;
                }
            }
            catch (Exception exception)
            {
                // Failures are logged with the running method's name, found by reflection, and are
                // not rethrown, so this handler shows the user no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// ccboExchange2 is wired to this handler too. Space opens or closes both exchange combos
        /// together, and ccboExchange's popup state decides which: if it is open, both are closed;
        /// otherwise both are shown.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (ccboExchange.IsPopupOpen == true)
                    {
                        ccboExchange.ClosePopup();
                        ccboExchange2.ClosePopup();
                    }
                    else
                    {
                        ccboExchange.ShowPopup();
                        ccboExchange2.ShowPopup();
                    }
                }
            }
            catch (Exception exception)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space toggles the depository combo's popup; any other key passes through unchanged.
        /// </summary>
        private void ccboDepository_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (ccboDepository.IsPopupOpen == true)
                    {
                        ccboDepository.ClosePopup();
                    }
                    else
                    {
                        ccboDepository.ShowPopup();
                    }
                }
            }
            catch (Exception exception)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same Space toggle as the depository combo, applied to the file-to-convert combo.
        /// </summary>
        private void ccboConvFile_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (ccboConvFile.IsPopupOpen == true)
                    {
                        ccboConvFile.ClosePopup();
                    }
                    else
                    {
                        ccboConvFile.ShowPopup();
                    }
                }
            }
            catch (Exception exception)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Lets the user pick one file of any type and starts uploading it into UploadVar.
        /// Cancelling the dialog changes nothing.
        /// </summary>
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Microsoft.Win32.OpenFileDialog ofdOpenDialog = new Microsoft.Win32.OpenFileDialog();

                ofdOpenDialog.Filter = "(*.*)|*.*";
                ofdOpenDialog.Multiselect = false;

                // ShowDialog returns a nullable bool, and only an explicit true counts as a
                // confirmed pick, so both false and null skip the upload.
                Nullable<bool> dialogOK = ofdOpenDialog.ShowDialog();

                if (dialogOK == true)
                {
                    // The chosen path is kept in both tcMailFileName and tcSourceFilePath. The
                    // progress bar is made visible before the upload starts.
                    tcMailFileName = ofdOpenDialog.FileName;
                    prgBar.Visibility = System.Windows.Visibility.Visible;
                    tcSourceFilePath = ofdOpenDialog.FileName;
                    // UploadFile receives the file, the fixed label "test" and the target upload
                    // control. The string it returns is kept in lcVarFile and also becomes the
                    // progress bar's display format.
                    lcVarFile = this.UploadFile(new FileInfo(ofdOpenDialog.FileName), "test", UploadVar);
                    prgBar.DisplayFormatString = lcVarFile;
                }
            }
            catch (Exception exception)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Second file picker with the same dialog as btnPath_Click, but the path goes to
        /// tcMailFileName1, the upload goes to UploadVar2, and the progress bar is left alone.
        /// </summary>
        private void btnPath2_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                Microsoft.Win32.OpenFileDialog ofdOpenDialog = new Microsoft.Win32.OpenFileDialog();

                ofdOpenDialog.Filter = "(*.*)|*.*";
                ofdOpenDialog.Multiselect = false;

                Nullable<bool> dialogOK = ofdOpenDialog.ShowDialog();

                if (dialogOK == true)
                {
                    tcMailFileName1 = ofdOpenDialog.FileName;
                    lcVarFile2 = this.UploadFile(new FileInfo(ofdOpenDialog.FileName), "test", UploadVar2);
                }
            }
            catch (Exception exception)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Copies the chosen DP entry's code into the lookup text and its depository name into
        /// ctxtDPName. obj is a field, so the last chosen entry stays available to the rest of the
        /// class.
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            obj = leDpDetails.SelectedItem as GetBeneficiaryToPool;
            leDpDetails.Text = obj.DPCode;
            ctxtDPName.Text = obj.DepositoryName;
        }
        #region cboExchangeBooktype_PopupClosed
        /// <summary>
        /// When the exchange and book type popup closes, shows the chosen settlement row as
        /// EXCHCODE;GROUPCODE;VALLAN and keeps its GROUPNAME and SEGMENTPERMITTED in fields.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboExchangeBooktype.SelectedItem != null)
            {
                loRow = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                if (loRow != null)
                    cboExchangeBooktype.Text = loRow.EXCHCODE + ";" + loRow.GROUPCODE + ";" + loRow.VALLAN;

                lcBooktype = loRow.GROUPNAME;
                tcSegmentPermitted = loRow.SEGMENTPERMITTED;
                // Only option brAddonUtili1271 with group code NN or NW fetches settlement
                // details; every other choice stops after updating the fields.
                if (OptionName == "brAddonUtili1271" && (loRow.GROUPCODE == "NN" || loRow.GROUPCODE == "NW"))
                {
                    IsLoading = true;
                    // The group code sent to the service is mapped: NN becomes NA and NW becomes
                    // NX.
                    string lcGroupCode = loRow.GROUPCODE == "NN" ? "NA" : "NX";

                    // A new client is made for each request, and its completed event is subscribed
                    // before the async call is sent.
                    objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                    objQuanevo.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                    // The reply goes to objQuanevo_getSettlementDetailsCompleted, the same handler
                    // the transaction date request uses. This request sends the popup row's
                    // exchange, mapped group and VALLAN with the last argument "PopUpClose".
                    objQuanevo.getSettlementDetailsAsync(0, 5, loRow.EXCHCODE, lcGroupCode, loRow.VALLAN, dtxtTransactionDate.DateTime, "", "PopUpClose");
                }
            }
        }
        #endregion cboExchangeBooktype_PopupClosed      
  
        #region
        /// <summary>
        /// Acts only when validation comes from a value change (UpdateSource ValueChanging); other
        /// validation sources do nothing.
        /// </summary>
        private void dtxtTransactionDate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.ValueChanging)
            {
                // The nine listed options skip the settlement lookup; every other option reloads
                // settlement details for the new transaction date.
                if (OptionName != "brftmenu2563" && OptionName != "brNOWFrontEn2571" && OptionName != "brOmnesys2570" && OptionName != "brClientMast1817" && OptionName != "brClientMast2875" && OptionName != "brClientMast1841" && OptionName != "brClientMast2876" && OptionName != "brClientMast2880" && OptionName != "brImpindfile2920")
                {
                    // The first ten characters of the date's current-culture string must form a
                    // dd/MM/yyyy date. Otherwise ParseExact throws, and since there is no catch
                    // here, the handler exits before the service is called.
                    DateTime date = DateTime.ParseExact(Convert.ToString(dtxtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    IsLoading = true;
                    objQuanevo = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                    objQuanevo.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                    // Unlike the popup request, exchange and group are empty, the numeric argument
                    // is 0 and the last argument is false.
                    objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtxtTransactionDate.DateTime, "", false);
                }
            }
        }
        #endregion

        #region Narration code Selection Event
        /// <summary>
        /// Shared by the three narration lookups; the sender's Name picks which four narration
        /// boxes to fill. The selected item's CODE is looked up in _Narration and the first match's
        /// four narration lines are copied, so with duplicate codes the earliest entry wins.
        /// </summary>
        private void ccboNarrationcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (((MyLookUp)sender).Name == "ccboNarrationcodejv" && ccboNarrationcodejv.SelectedIndex != -1)
            {
                ccbonarratonselecteditem = (getNarrationmaster)ccboNarrationcodejv.SelectedItem;
                mboj = new getNarrationmaster();
                mboj = (from x in _Narration where x.CODE == ccbonarratonselecteditem.CODE select x).FirstOrDefault();

                ctxtNarration1jv.Text = mboj.NARRATION1;
                ctxtNarration2jv.Text = mboj.NARRATION2;
                ctxtNarration3jv.Text = mboj.NARRATION3;
                ctxtNarration4jv.Text = mboj.NARRATION4;
            }
            else if (((MyLookUp)sender).Name == "ccboNarrationcodeRec" && ccboNarrationcodeRec.SelectedIndex != -1)
            {
                ccbonarratonselecteditem = (getNarrationmaster)ccboNarrationcodeRec.SelectedItem;
                mboj = new getNarrationmaster();
                mboj = (from x in _Narration where x.CODE == ccbonarratonselecteditem.CODE select x).FirstOrDefault();
                
                ctxtNarration1Rec.Text = mboj.NARRATION1;
                ctxtNarration2Rec.Text = mboj.NARRATION2;
                ctxtNarration3Rec.Text = mboj.NARRATION3;
                ctxtNarration4Rec.Text = mboj.NARRATION4;
            }
            else
            {
                // This branch also runs when the jv or Rec lookup raises the event with no
                // selection (index -1). It then checks the plain lookup and, if that has a
                // selection, refills the plain narration boxes.
                if (ccboNarrationcode.SelectedIndex != -1)
                {
                    ccbonarratonselecteditem = (getNarrationmaster)ccboNarrationcode.SelectedItem;
                    // Here mboj is a local that hides the field, so unlike the jv and Rec branches
                    // this one leaves the field mboj unchanged.
                    var mboj = new getNarrationmaster();
                    mboj = (from x in _Narration where x.CODE == ccbonarratonselecteditem.CODE select x).FirstOrDefault();


                    ctxtNarration1.Text = mboj.NARRATION1;
                    ctxtNarration2.Text = mboj.NARRATION2;
                    ctxtNarration3.Text = mboj.NARRATION3;
                    ctxtNarration4.Text = mboj.NARRATION4;
                }
            }
        }

        /// <summary>
        /// Wired to all three narration lookups, yet Space always toggles ccboNarrationcode's
        /// popup, whichever lookup had focus.
        /// </summary>
        private void ccboNarrationcode_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboNarrationcode.IsPopupOpen == true)
                {
                    ccboNarrationcode.ClosePopup();
                }
                else
                {
                    ccboNarrationcode.ShowPopup();
                }
            }
        }
        #endregion

        #region Bank accoutn selection and diff drlge value setting.

        /// <summary>
        /// Shows the chosen bank's FIBSACCT value in txtBankName. A selection that is not a
        /// getClientlisttable leaves the box unchanged, and selectedBank stays in a field for the
        /// rest of the class.
        /// </summary>
        private void mylookupBankCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            selectedBank = mylookupBankCode.SelectedItem as getClientlisttable;
            if (selectedBank != null)
                this.txtBankName.EditValue = selectedBank.FIBSACCT;
        }

        #endregion
        #region For Search

        /// <summary>
        /// Opens the account search window with an empty list, builds its columns and subscribes
        /// the letter filter. Each call adds one more RadioButtonChecked subscription, and
        /// mSearchBox_Closed removes them one at a time.
        /// </summary>
        private void Searchrecord()
        {

            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.ShowDialog();
            SearchColumnGenerator();
            mSearchBox.RadioButtonChecked +=new EventHandler(mSearchBox_RadioButtonChecked);
        }

        /// <summary>
        /// Removes one letter-filter subscription. SearchDone is removed and then re-added, which
        /// leaves exactly one subscription whether there were zero or one before.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {


            mSearchBox.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

        }

        private void SearchColumnGenerator()
        {
            try
            {
                // Columns are cleared first so that repeated searches do not stack duplicate
                // columns.
                mSearchBox.Columns.Clear();

                mSearchBox.Title = "Account Search";
                // Each pipe-separated string lists one value per column, in the same order. For
                // example, the second entry of each gives header Account Name, field CCLIENTNAME,
                // visible, width 250, type C and no summary.
                FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                FieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALID|CCOMMONBRANCHCODE";
                ColumnVisible = "Y|Y|Y|Y";
                ColumnWidth = "100|250|120|100";
                DataType = "C|C|C|C";

                ColumnSummary = "N|N|N|N";
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }

        }
        /// <summary>
        /// Runs when a letter button in the search window is checked, and its caption becomes the
        /// name filter. All becomes empty, 0-9 is passed as it is, and any other caption gets a
        /// trailing %, so A becomes A%.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Clearing lbClientCheck sends the reply to the grid branch of
                // loData_GetsearchClientCompleted, not to the typed-code check.
                lbClientCheck = false;
                mSearchBox.GridControl.ShowLoadingPanel = true;
                // Passed as the extra condition text; it restricts results with code like 'Fa%'.
                string lcClientcondition = " and Ldfibs.code like 'Fa%' ";
                mSearchBox.GridControl.ItemsSource = null;
                string SegName = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
                if (SegName.Equals("All"))
                    SegName = string.Empty;
                else
                    if (!SegName.Equals("0-9"))
                        SegName = SegName + "%";
                loData = FenraTo.ServiceFactory.CreateDayToDayClient();
                loData.GetsearchClientCompleted += new EventHandler<FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.GetsearchClientAsync(CurrentCompany.Firmnumber, SegName, "", lcClientcondition, null);
            }
            catch (Exception ex)
            {
                // On failure the loading panel is hidden again, because no reply will arrive to
                // hide it.
                mSearchBox.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the search window reports completion. With true, the selected row's code and
        /// name go into the debit account boxes and the window is hidden.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    loRange = mSearchBox.GridControl.SelectedItem as getSearchData;
                    
                    cTxtDivDrAcc.Text = loRange.CCLIENTCODE;
                    cTxtDivDrAccName.Text = loRange.CCLIENTNAME; 
                    mSearchBox.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// When the typed debit account loses focus with non-blank text, asks the service whether
        /// that code exists; blank or whitespace text skips the check.
        /// </summary>
        private void ctxtDivDrAcc_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(cTxtDivDrAcc.Text))
            {
                // Setting lbClientCheck to true routes the reply to the validation branch of
                // loData_GetsearchClientCompleted.
                lbClientCheck = true;

                // Single quotes are doubled so the typed code stays inside the quoted literal: O'K
                // is sent as O''K.
                string lcconditon = " and ldfibs.oOwncode='" + cTxtDivDrAcc.Text.Replace("'", "''") + "' and Ldfibs.code like 'Fa%' ";
                loData = FenraTo.ServiceFactory.CreateDayToDayClient();
                // The box stays disabled until the reply arrives; both the normal and the
                // exception paths of the completion handler turn it back on.
                cTxtDivDrAcc.IsEnabled = false;
                loData.GetsearchClientCompleted += new EventHandler<FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.GetsearchClientAsync(CurrentCompany.Firmnumber, "", "", lcconditon, null);
            }
        }




        private void cTxtDivDrAcc_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            Searchrecord();
        }
        #endregion

        /// <summary>
        /// Space flips the current import row's RowState between G and A. Any value other than G
        /// becomes G, so an empty state turns into G.
        /// </summary>
        private void grvwImportData_keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                Reversepayment obj = grdImportData.CurrentItem as Reversepayment;
                if (obj.RowState == "G")
                    obj.RowState = "A";
                else
                    obj.RowState = "G";
            }
        }

        /// <summary>
        /// Role reply. Result[0] decides whether the user may use this option, and it is also
        /// stored in lOkEnable for the upload-completed handler.
        /// </summary>
        private void mAddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mAddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if ((e.Result != null) && (e.Result.Count > 0))
            {
                lOkEnable = Convert.ToBoolean(e.Result[0]);
                // For the three brdemflconv options the flag drives the delete button.
                // brAddonUtili1271 also drives delete and reads Result[1] for the trade upload
                // check box, so its reply must hold two entries. All other options get the Ok
                // button.
                if ((OptionName == "brdemflconv997" || OptionName == "brdemflconv1151" || OptionName == "brdemflconv1960"))
                {
                    navCrud.EnableButton(ButtonType.delete, Convert.ToBoolean(e.Result[0]));
                }
                else if (OptionName == "brAddonUtili1271")
                {
                    navCrud.EnableButton(ButtonType.delete, Convert.ToBoolean(e.Result[0]));
                    if (Convert.ToBoolean(e.Result[1]))
                        chkTradeUpload.IsEnabled = true;
                    else
                        chkTradeUpload.IsEnabled = false;
                }
                else
                    navCrud.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));

                // A false first entry also shows the no-rights message, after the buttons have
                // been set.
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }

        /// <summary>
        /// Trade role reply, carried as a string; each option group reads it differently after the
        /// error check and a non-null test.
        /// </summary>
        private void loWebSrv_CheckTradeRoleCompleted(object sender, CheckTradeRoleCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
            {
                if (OptionName == "brClientMast1817" || OptionName == "brClientMast2875")
                {
                    this.navCrud.EnableButton(ButtonType.Custom, e.Result.ToString().ToLower() == "true" ? true : false);
                }
                else if (OptionName == "brClientMast2876" || OptionName == "brClientMast1841")
                {
                    // Only the first character is compared, lower-cased: "true" and "True" both
                    // give t and enable Ok, while "false" gives f and disables it. The same value
                    // is kept in lOkEnable.
                    lOkEnable = e.Result[0].ToString().ToLower() == "t" ? true : false;
                    this.navCrud.EnableButton(ButtonType.Ok, e.Result[0].ToString().ToLower() == "t" ? true : false);
                }
                else if (OptionName == "brClientMast2880" || OptionName == "braddonpart22505")
                {
                    this.navCrud.EnableButton(ButtonType.Ok, e.Result.ToString().ToLower() == "true" ? true : false);
                }
                else if (OptionName == "brPersonalAd2070" && !string.IsNullOrWhiteSpace(e.Result))
                {
                    this.navCrud.EnableButton(ButtonType.Ok, e.Result.ToString().ToLower() == "true" ? true : false);
                }
                else
                {
                    // This branch compares the whole string case-sensitively, so "true" enables
                    // the bank upload box but "True" disables it.
                    if (e.Result == "true")
                        chkBankUpload.IsEnabled = true;
                    else
                        chkBankUpload.IsEnabled = false;
                }
            }
        }

        #region loData_GetsearchClientCompleted
        /// <summary>
        /// Unsubscribes first, then uses lbClientCheck to tell a search-window reply apart from a
        /// typed-code check.
        /// </summary>
        private void loData_GetsearchClientCompleted(object sender, GetsearchClientCompletedEventArgs e)
        {
            loData.GetsearchClientCompleted -= new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
            try
            {
                _Searchcl = new List<getSearchData>();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                if (!lbClientCheck)
                {
                    mSearchBox.GridControl.ItemsSource = null;
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, "") && DeCompressor.Execute(e.Result, e.Error, out _Searchcl))
                    {
                        // An empty result shows a message and leaves the window's list empty.
                        if (_Searchcl.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            mSearchBox.ItemsSource = null;
                            return;
                        }
                        else
                            mSearchBox.ItemsSource = _Searchcl;
                    }
                }
                else
                {
                    // The flag is cleared first so that a later search-window reply is not taken
                    // for a code check.
                    lbClientCheck = false;
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, "") && DeCompressor.Execute(e.Result, e.Error, out _Searchcl))
                    {
                        if (_Searchcl.Count > 0)
                        {
                            // Only the first row's name is used when several rows match.
                            cTxtDivDrAccName.Text = _Searchcl[0].CCLIENTNAME;                           
                        }
                        else
                        {
                            // The same message and clearing also follow a failed error check or
                            // parse below, so both cases look the same to the user.
                            MessageHelper.Show("No details exists for selected Client Code", "Validation", cTxtDivDrAcc);
                            cTxtDivDrAcc.Clear();
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No details exists for selected Client Code", "Validation", cTxtDivDrAcc);
                        cTxtDivDrAcc.Clear();
                    }

                    // Re-enabled after either outcome; the catch below does the same.
                    cTxtDivDrAcc.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,System.Reflection.MethodBase.GetCurrentMethod().Name);
                cTxtDivDrAcc.IsEnabled = true;
            }
            
        }
        #endregion

        /// <summary>
        /// Var margin import reply. The Ok button, browse button and inputs are re-enabled before
        /// the error check, so they come back even on failure; on success the user is asked whether
        /// to download the file.
        /// </summary>
        private void loWebSrv_FtodinvarCompleted(object sender, FtodinvarCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.FtodinvarCompleted -= new EventHandler<FtodinvarCompletedEventArgs>(loWebSrv_FtodinvarCompleted);
            navCrud.EnableButton(ButtonType.Ok, true);
            btnPath.IsEnabled = true;
            EnableDisable(true);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                ConfirmationWindow dlgPool = new ConfirmationWindow("Would you Wish To Download the Var Margin file ?", "Confirmation Window");
                // The reply is handed to a VarMarginFileSaver, whose Save runs with the
                // confirmation window's answer.
                VarMarginFileSaver saver = new VarMarginFileSaver { e = e };
                dlgPool.WorkDone += saver.Save;
                dlgPool.Show();
            }
        }

        /// <summary>
        /// Spice reversal reply: re-enables the controls first, then picks the success text.
        /// brClientMast2880 gets the NON POA client text and the MFESP form type gets a plain
        /// upload text. Otherwise brClientMast1841 reads Spice POA Reversal and any other option
        /// reads Spice Non-POA Reversal.
        /// </summary>
        private void loWebSrv_getImportSpiceReversalCompleted(object sender, getImportSpiceReversalCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                loWebSrv.getImportSpiceReversalCompleted -= new EventHandler<getImportSpiceReversalCompletedEventArgs>(loWebSrv_getImportSpiceReversalCompleted);
                navCrud.EnableButton(ButtonType.Ok, true);
                btnPath.IsEnabled = true;
                EnableDisable(true);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (OptionName == "brClientMast2880")
                        MessageHelper.Show("SPICE NON POA Client Uploaded Successfully", "Import", "Successful");
                    else if(_FormTypeName == FormTypeName.MFESP)
                        MessageHelper.Show("File Uploaded Successfully", "Import", "Successful");
                    else
                        MessageHelper.Show("Spice" + (OptionName == "brClientMast1841" ? " " : " Non-") + "POA Reversal Uploaded Successfully", "Import", "Successful");
                }
            }
            catch (Exception ex)
            {
                // The controls are re-enabled in the catch too, in case the failure came before
                // EnableDisable ran above.
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Haircut import reply: same steps as the reversal reply, with one fixed success message.
        /// </summary>
        private void loWebSrv_ImportHairCutCompleted(object sender, ImportHairCutCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                loWebSrv.ImportHairCutCompleted -= new EventHandler<ImportHairCutCompletedEventArgs>(loWebSrv_ImportHairCutCompleted);
                navCrud.EnableButton(ButtonType.Ok, true);
                btnPath.IsEnabled = true;
                EnableDisable(true);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    MessageHelper.Show("Hair Cut Uploaded Successfully", "Import", "Successful");
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// DP details reply: keeps only the NSDL entries for the DP lookup, which displays and
        /// matches them by DPCode.
        /// </summary>
        private void loWebSrv_getDpDetailsCompleted(object sender, getDpDetailsCompletedEventArgs e)
        {
            loWebSrv.getDpDetailsCompleted -= new EventHandler<getDpDetailsCompletedEventArgs>(loWebSrv_getDpDetailsCompleted);
            IsLoading = false;
            _listSerachDepos = new List<GetBeneficiaryToPool>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _listSerachDepos))
            {
                // With an empty reply _listDPDetails is not reassigned, so the lookup is bound
                // again to whatever list it held before.
                if (_listSerachDepos.Count > 0)
                    _listDPDetails = _listSerachDepos.Where(p => p.CDepository.Equals("NSDL")).ToList();
                leDpDetails.DisplayMember = "DPCode";
                leDpDetails.ValueMember = "DPCode";
                leDpDetails.ItemsSource = _listDPDetails;
            }

        }
        
    }
}
