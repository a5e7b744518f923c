using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using FenraTo;
using Model;
using DevExpress.Xpf.Editors;
using System.ServiceModel;
using FenraTo.AddonProxy;
using System.IO;
using DevExpress.Xpf.Controls;
using System.Windows.Media;
using AppControls;
using FenraTo.UtilityServiceProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.MainReportProxy;
using FenraTo.Common;
using FenraTo.Import;
using System.Windows.Controls;

namespace FenraTo.GeneralUtilities.Export
{

    public partial class ExportToDORLELIO : BaseControl
    {
        #region [ Member Variable ]
        /// <summary>
        /// Utility service client for most calls. LoadData, SaveClick, RefreshClick, OkClick and
        /// the record-insert handler each assign a new client here before calling. Handlers that
        /// detach through this field therefore act on whichever client it holds at that moment, and
        /// Dispose aborts only the last one.
        /// </summary>
        private UtilityServiceClient uobj = null;
        private SystemSupportServiceClient sobj = null;
        /// <summary>
        /// Reports client for the series master load and the role check. In response mode
        /// FillMasters creates it first, and CheckRole reuses that same instance, so both
        /// completion handlers hang on one client.
        /// </summary>
        private MainReportsServiceClient MainReportProxy = null;
        /// <summary>
        /// Created on each ClearData or Export click in response mode, only to log that click. Its
        /// reply is not handled anywhere.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Exchange rows from the third container of the investor/segment reply. Both exchange
        /// combos share this list, and RefreshClick casts the selected item back to ExchangeMaster
        /// to read OPERATION and CSEGMENTPERMITTED.
        /// </summary>
        public List<ExchangeMaster> lstExchange;
        /// <summary>
        /// Receipt series, taken from the master list where SERIESTAG is "RE"; bound to
        /// ccboRecSeries.
        /// </summary>
        List<SeriesmasterSC> _SeriesRec;
        /// <summary>
        /// Payment series, taken from the same master list where SERIESTAG is "PY"; bound to
        /// ccboPaySeries.
        /// </summary>
        List<SeriesmasterSC> _SeriesPay;
        /// <summary>
        /// One-entry exchange list used in response mode in place of a server call, so ccboExchange
        /// offers only that code there.
        /// </summary>
        List<getExchangemaster> _tempExch;

        /// <summary>
        /// Failure zip from the last response import. ExportClick writes its ZipStream and names
        /// the file after its ZipName. Until an import reply arrives it is the freshly constructed
        /// instance made here.
        /// </summary>
        private clsZipFile lcFailurefile = new clsZipFile();
        #endregion [ Member Variable ]

        #region [ Member function ]      
        /// <summary>
        /// Raised once per finished upload item, passing on the upload control's own sender and
        /// arguments to any outside listener.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        /// <summary>
        /// Save dialog, recreated for every download prompt.
        /// </summary>
        private SaveFileDialog objSFD = null;
        /// <summary>
        /// Upload control for the debit response file. btnPath1_Click replaces it with a new
        /// instance before each upload, so each upload gets its own handlers.
        /// </summary>
        UploadControl UploadVar1 = new UploadControl();
        /// <summary>
        /// Upload control for the credit response file, replaced in the same way by btnPath2_Click.
        /// </summary>
        UploadControl UploadVar2 = new UploadControl();
        private Microsoft.Win32.OpenFileDialog objDialog = null;
        /// <summary>
        /// Column builder created in GridColumnGenerator and used for all four Finacle grids.
        /// </summary>
        private SearchBox grdColumnGenerate = null;
        #endregion

        #region [ DataMembers ]
        /// <summary>
        /// lcDebitfile and lcCreditfile hold the names UploadFile returned for the debit and credit
        /// response files. An empty or null value means that side was not chosen, and OkClick and
        /// TotalUploadCompleted test exactly that. lcOptionType is the normalised screen key.
        /// lcIgnoreOwnClient and lcIgnoreExpiry carry "1" or "0" from the two check boxes.
        /// </summary>
        string lcDebitfile = String.Empty, lcCreditfile = String.Empty, lcOptionType = String.Empty,
             lcIgnoreOwnClient = String.Empty, lcIgnoreExpiry = String.Empty;
        /// <summary>
        /// Exchange code sent with the DORLELIO export, after the BSED/NSED remapping in
        /// RefreshClick.
        /// </summary>
        string strExch = String.Empty;
        /// <summary>
        /// OPERATION value of the selected exchange, which together with SegmentPermitted decides
        /// the segment code sent to the server.
        /// </summary>
        string SegmentID = String.Empty;
        string SegmentPermitted = String.Empty;

        /// <summary>
        /// Short name, without folder, of the last file handed to UploadFile; this is what
        /// UploadFile returns.
        /// </summary>
        string strFileName = String.Empty;
        /// <summary>
        /// Suggested save name for the Finacle export zip.
        /// </summary>
        string lcFileName = String.Empty;
        /// <summary>
        /// Pipe-separated column definitions for SearchBox.Generate. In GridColumnGenerator each
        /// list has eight entries, and the entries at the same position describe the same column.
        /// </summary>
        string lcFieldHeader = String.Empty, lnColumnWidth = String.Empty, lcDataType = String.Empty,
             lcFieldName = String.Empty, lcColumnVisible = String.Empty, lcColumnSummary = String.Empty;
        bool tlDbfile = false;
        bool tlCrfile = false;
        /// <summary>
        /// Permission flag from the role reply. It stays false until that reply arrives, so Save
        /// and Ok, when set from it later, stay off until the role check returns true.
        /// </summary>
        bool lOptionEnable = false;

        /// <summary>
        /// Receipt rows from the first container of the import reply; they fill the Receipt Import
        /// tab.
        /// </summary>
        List<ScReciptImport> _receipt = null;
        /// <summary>
        /// Payment rows from the second container of the import reply; they fill the Payment Import
        /// tab.
        /// </summary>
        List<SCPaymentImport> _Payment = null;
        /// <summary>
        /// Failure rows from the third container of the import reply, shown in grConDrFail and
        /// cleared by Cleardata.
        /// </summary>
        List<FinacleResponce> _DrFailure = null;
        /// <summary>
        /// Borrowed-fund rows; only the first row is read for the two amount boxes.
        /// </summary>
        List<getBorrowedFund> _BorrFund = null;
        /// <summary>
        /// Finacle entries for the four grids. They are filled from reply containers 0 to 3 in this
        /// order: normal debit, normal credit, expiry debit, expiry credit.
        /// </summary>
        List<getFinacle> _NormalDr = null, _NormalCr = null, _ExpiryDr = null, _ExpiryCr = null;

        /// <summary>
        /// Decompressed reply containers. The handlers read them by fixed position, so the server's
        /// container order matters.
        /// </summary>
        List<ListContainer> mListContainer = null, lo = null;
        /// <summary>
        /// Investor groups from the first container of the investor/segment reply, bound to
        /// ccboInvestorGroup.
        /// </summary>
        List<modExportToDORLELIO> _listInvestor = null;
        List<getExchangemaster> loExch = null;
        List<SeriesmasterSC> _list = null;
        /// <summary>
        /// Containers of the series master reply; only the first one is read.
        /// </summary>
        List<ListContainer> mContainer = null;

        /// <summary>
        /// Rows for the shortcut panel: STr1 is the action, STr2 the key and STr3 the text. Where
        /// set, STr4 holds the same role key CheckRole sends for that mode.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        #endregion [ DataMembers ]

        #region [ Constructor ]
        /// <summary>
        /// Builds one of four screens from tcOptionType: "UpdateBorrowedFund", "Finacle" (export),
        /// "Finacleresponce" (response import), or any other value, which becomes
        /// "brExportUtil2181" (Export To DORLELIO). That stored key is also used to choose shortcuts,
        /// the role to check and the title.
        /// </summary>
        public ExportToDORLELIO(string tcOptionType="")
        {
            // Only the tab title is chosen before InitializeComponent. The layout for each mode is
            // applied further down, once the named XAML elements exist.
            if (tcOptionType == "UpdateBorrowedFund")
            {
                this.TabHeader = "Update Borrowed Fund";
            }
            else if(tcOptionType== "Finacle")
            {
                this.TabHeader = "Finacle Export";
            }
            else if (tcOptionType == "Finacleresponce")
            {
                this.TabHeader = "Finacle Responce Import";
            }
            else
            {
                // This key must match the checks in ShortCutBind, CheckRole and the roles
                // callback. Changing it here alone leaves Export To DORLELIO with no role check and the
                // wrong shortcut list.
                tcOptionType = "brExportUtil2181";
                this.TabHeader = "Export To DORLELIO";
            }
            //Control will not allow for multiple instance
            this.AllowMultipleInstance = false;
            // Must run before the mode blocks below, which set properties on named elements that
            // exist only after it.
            InitializeComponent();
            // tcOptionType has already been normalised above, so from here on lcOptionType holds
            // one of the four keys the rest of the class compares against.
            lcOptionType = tcOptionType;
            // ShortCutBind reads lcOptionType, so it has to come after the assignment above.
            ShortCutBind();
            if (lcOptionType == "UpdateBorrowedFund")
            {
                // Borrowed-fund mode hides the export, response and Finacle grid groups and shows
                // only the borrowed-fund layout with Save and Info.
                lytGroup.Visibility = System.Windows.Visibility.Collapsed;
                lyResponcedet.Visibility = System.Windows.Visibility.Collapsed;
                grConDrFail.Visibility = System.Windows.Visibility.Collapsed;
                layoutGroup1.Visibility = System.Windows.Visibility.Collapsed;
                lytBorrowedFund.Visibility=System.Windows.Visibility.Visible;
                this.navCrud.ShowSave = true;
                navCrud.ShowInfo = true;
                // Save stays off until a Refresh returns a row and the role result allows it.
                this.navCrud.EnableButton(ButtonType.Save, false);
                dtTranDate.EditValue=System.DateTime.Now;
                // The borrowed amount cannot be typed until a row is loaded, so a pledge amount is
                // always present to compare against in SaveClick.
                ntxtBorrowAmount.IsReadOnly = true;
            }
            else if (lcOptionType == "Finacle")
            {
                // Finacle mode uses ccboExchange2, dtFromDate relabelled as the transaction date,
                // and the expiry transaction date, in place of the investor group and date range.
                lytInvestor.Visibility = System.Windows.Visibility.Collapsed;
                lytToDate.Visibility = System.Windows.Visibility.Collapsed;
                lytExchange.Visibility = System.Windows.Visibility.Collapsed;
                lytExchange2.Visibility = System.Windows.Visibility.Visible;
                lytExpTranDate.Visibility = System.Windows.Visibility.Visible;
                lytFromDate.Label = "Transaction Date";
                lytGroup.Header = "Export Data for Finacle";
                dtFromDate.DateTime = System.DateTime.Now;
                dtExpTranDate.DateTime = System.DateTime.Now;
                navCrud.ShowOk = false;
                grConDrFail.Visibility = System.Windows.Visibility.Collapsed;
                lytIgnoreOwnClient.Visibility = Visibility.Visible;
                // Own clients are excluded by default; RefreshClick and ExportClick send this
                // state as "1".
                chkIgnoreOwnClient.IsChecked = true;
                lytIgnoreExpiry.Visibility = Visibility.Visible;
                layoutGroup1.Visibility = System.Windows.Visibility.Visible;
                navCrud.ShowExport = true;
                navCrud.ShowInfo = true;
                // Export stays off until a Refresh fills the four grids.
                this.navCrud.EnableButton(ButtonType.Export, false);
                 // Column definitions are built only in this mode, because only this mode shows
                 // the four Finacle grids.
                 GridColumnGenerator();
            }
            else if (lcOptionType == "Finacleresponce")
            {
                // Response mode hides the date fields and shows the series combos, the failure
                // grid and the file pickers. Refresh is hidden, and Ok, Export and ClearData are
                // shown.
                lytInvestor.Visibility = System.Windows.Visibility.Collapsed;
                lytToDate.Visibility = System.Windows.Visibility.Collapsed;
                lytFromDate.Visibility = System.Windows.Visibility.Collapsed;
                lytExchange2.Visibility = System.Windows.Visibility.Collapsed;
                lytGroup.Header = "Receipt Details";
                SeriesRec.Visibility = SeriesPy.Visibility = grConDrFail.Visibility = lyResponcedet.Visibility = Visibility.Visible;
                navCrud.ShowRefresh = false;
                navCrud.ShowOk = true;
                navCrud.ShowExport = true;
                navCrud.ShowClearData = true;
                // FillMasters turns Ok on while the series load is pending, and the call right
                // after it turns all three buttons off again. From then on only the role reply or
                // a finished upload can turn Ok on.
                FillMasters();
                EnableDisablebuttons(false, false, false);
            }

            // Only Export To DORLELIO, Update Borrowed Fund and the response import are role-checked.
            // The Finacle export keeps the button states set above.
            CheckRole();
            this._CurrActionControl = this.navCrud;
            // Each lambda returns true whatever happens; the handlers report problems through
            // message boxes or the error log instead.
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.OkFunc = () => { OkClick(); return true; };
            navCrud.ExportFunc = () => { ExportClick(); return true; };
            navCrud.ClearDataFunc = () => { Cleardata(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.SaveFunc = () => { SaveClick(); return true; };
            // Runs last, after the buttons are wired, and starts the combo load for the current
            // mode.
            LoadData();
        }

      

        /// <summary>
        /// Opens the shortcut panel that ShortCutBind filled for this mode.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Loads the series master for the response screen; its handler splits the rows into
        /// receipt and payment series. IsLoading stays set until that reply arrives.
        /// </summary>
        private void FillMasters()
        {
            EnableDisablebuttons(true, false, false);
            this.MainReportProxy = ServiceFactory.CreateMainReportsClient();
            IsLoading = true;
            this.MainReportProxy.getPrintingChargesMasterCompleted += MainReportProxy_getPrintingChargesMasterCompleted;
            this.MainReportProxy.getPrintingChargesMasterAsync(null);
        }
        #endregion [ Constructor ]

        #region Load Master Details
        /// <summary>
        /// Fills the exchange combos. Response mode uses a fixed one-entry list with no server
        /// call, and every other mode asks the utility service for investor groups and exchanges.
        /// </summary>
        private void LoadData()
        {
            // In response mode no call is made here. IsLoading is cleared by the series master
            // reply that the constructor requested earlier, which can only arrive after the
            // constructor returns.
            IsLoading = true;
            // Both dates start at today. In Finacle mode dtFromDate is the transaction date, so it
            // is reset here as well.
            dtFromDate.DateTime = System.DateTime.Now;
            dtToDate.DateTime = System.DateTime.Now;
            if (lcOptionType == "Finacleresponce")
            {
                _tempExch = new List<getExchangemaster>();
                _tempExch.Add(new getExchangemaster() { CODE = "NSEC" });
                this.ccboExchange.ItemsSource = null;
                this.ccboExchange.ItemsSource = _tempExch;
            }
            else
            {
                uobj = ServiceFactory.CreateUtilityServiceClient();
                uobj.SelectInvestorSegmentCompleted +=
                    new EventHandler<SelectInvestorSegmentCompletedEventArgs>(uobj_SelectInvestorSegmentCompleted);
                uobj.SelectInvestorSegmentAsync(null);
            }
        }

        #endregion Load Master Details

        #region [ Function ]
        /// <summary>
        /// Sets Ok, Export and ClearData together. Callers pass the state for the current step of
        /// the response import, for example (false, true, true) once failures are available to
        /// download.
        /// </summary>
        private void EnableDisablebuttons(bool lbOk, bool lbExport, bool lbClear)
        {
            this.navCrud.EnableButton(ButtonType.Ok, lbOk);
            this.navCrud.EnableButton(ButtonType.Export, lbExport);
            this.navCrud.EnableButton(ButtonType.ClearData, lbClear);
        }

        /// <summary>
        /// Logs the click in response mode, then asks for confirmation. Only a confirmed answer
        /// clears the failure rows and both file names and resets the three combos; declining
        /// leaves everything as it was.
        /// </summary>
        private void Cleardata()
        {
            if (lcOptionType == "Finacleresponce")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the click through the add-on service without waiting for a reply.
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Import Responce for Finacle - ClearData Click", 2650, null);
            }
            ConfirmationWindow solw = new ConfirmationWindow("Do you want to Clear the Data? ?", "Confirmation Window");
            solw.WorkDone += (bool paraFlag) =>
            {
                if (paraFlag)
                {
                    _DrFailure = new List<FinacleResponce>();
                    grConDrFail.ItemsSource = null;
                    EnableDisablebuttons(false, false, false);
                    // With both names empty, OkClick does nothing until a file is uploaded again.
                    lcDebitfile = lcCreditfile = string.Empty;
                    // Index 0 selects the first entry of each combo; in response mode the exchange
                    // combo holds only one entry.
                    this.ccboExchange.SelectedIndex = this.ccboRecSeries.SelectedIndex = this.ccboPaySeries.SelectedIndex = 0;
                }
            };
            solw.Show();
        }

        /// <summary>
        /// Refuses a borrowed amount above the pledge amount; otherwise it sends the borrowed
        /// amount with the transaction date. Example: pledge 5000 and borrowed 6000 shows the error
        /// and sends nothing, while borrowed 4000 is sent.
        /// </summary>
        private void SaveClick()
        {
            if (Convert.ToDouble(ntxtBorrowAmount.Text) > Convert.ToDouble(ntxtPledgeAmount.Text))
                MessageHelper.Show("Borrowed Fund Amount can not be Greater Than Pledge Amount.", "Error Borrowed Amount");
            else
            {
                double nBorrowedFund = Convert.ToDouble(ntxtBorrowAmount.Text);
                uobj = ServiceFactory.CreateUtilityServiceClient();
                uobj.UpdateBorrowedFundCompleted +=
                    new EventHandler<UpdateBorrowedFundCompletedEventArgs>((src, s) =>
                    {
                        if (s.Error != null) { MessageHelper.Show(s.Error); }
                        else
                        {
                            if (!string.IsNullOrWhiteSpace(s.Result))
                            {
                                // A result starting with "99" counts as success. Save is then
                                // turned off and both amounts cleared, so another save needs a new
                                // Refresh. Any other result is shown from its fourth character on;
                                // for example, "E1 Bad date" shows "Bad date".
                                if (s.Result.Substring(0, 2) == "99")
                                {
                                    MessageHelper.Show("Details Update Successfully", "Details Saved");
                                    navCrud.EnableButton(ButtonType.Save, false);
                                    ntxtBorrowAmount.Text = ""; ntxtPledgeAmount.Text = "";
                                }
                                else MessageHelper.Show(s.Result.Substring(3));
                            }
                        }
                    });
                uobj.UpdateBorrowedFundAsync(nBorrowedFund,dtTranDate.DateTime, null);
            }
        }
        /// <summary>
        /// Starts the data request for the current mode on a new client: the borrowed fund for the
        /// chosen date, the Finacle entries for the exchange and two dates, or the DORLELIO export
        /// file.
        /// </summary>
        private void RefreshClick()
        {
            IsLoading = true;
            uobj = ServiceFactory.CreateUtilityServiceClient();
            if (lcOptionType == "UpdateBorrowedFund")
            {
                uobj.GetBorrowedFundCompleted += new EventHandler<GetBorrowedFundCompletedEventArgs>(uobj_GetBorrowedFundCompleted);
                uobj.GetBorrowedFundAsync(dtTranDate.DateTime, null);
            }
            else if (lcOptionType == "Finacle")
            {
                // The check boxes are sent as "1" or "0"; an unchecked or undetermined box gives
                // "0".
                lcIgnoreOwnClient = chkIgnoreOwnClient.IsChecked == true ? "1" : "0";
                lcIgnoreExpiry = chkIgnoreExpiry.IsChecked == true ? "1" : "0";
                uobj.UpGetFinacleCompleted += new EventHandler<UpGetFinacleCompletedEventArgs>(uobj_UpGetFinacleCompleted);
                // Both dates are sent as day/month/year strings in the dd/MM/yyyy format.
                uobj.UpGetFinacleAsync(this.ccboExchange2.Text, dtFromDate.DateTime.ToString("dd/MM/yyyy"), dtExpTranDate.DateTime.ToString("dd/MM/yyyy"), lcIgnoreOwnClient, lcIgnoreExpiry, null);
            }
            else
            {
                strExch = this.ccboExchange.Text;
                // This branch serves DORLELIO mode, where the combo holds ExchangeMaster rows. The
                // response screen, whose combo holds getExchangemaster rows, hides Refresh.
                SegmentID = ((ExchangeMaster)this.ccboExchange.SelectedItem).OPERATION;
                SegmentPermitted = ((ExchangeMaster)this.ccboExchange.SelectedItem).CSEGMENTPERMITTED;
                // BSED and NSED are renamed BSEF and NSEF before matching, so they fall into the
                // FO case below.
                if (strExch.Equals("BSED"))
                    strExch = "BSEF";
                else if (strExch.Equals("NSED"))
                    strExch = "NSEF";
                uobj.UpExportToDORLELIOCompleted += new EventHandler<UpExportToDORLELIOCompletedEventArgs>(uobj_UpExportToDORLELIOCompleted);
                // Segment code rules: CY for OPERATION XC, FX or MC with permitted D on BSEC or
                // NSEC; FO for B or N with D on BSEF or NSEF; CM for B, SX or N with C on BSE or
                // NSE. Example: OPERATION N, permitted D, exchange NSED becomes NSEF and is sent
                // with FO.
                if ((SegmentID == "XC" || SegmentID == "FX" || SegmentID == "MC") && (SegmentPermitted == "D") && (strExch.Equals("BSEC") || strExch.Equals("NSEC")))
                {
                    uobj.UpExportToDORLELIOAsync(this.ccboInvestorGroup.Text, strExch, "CY", dtFromDate.DateTime.ToString("dd/MM/yyyy"), dtToDate.DateTime.ToString("dd/MM/yyyy"), null);
                }
                else if ((SegmentID == "B" || SegmentID == "N") && (SegmentPermitted == "D") && (strExch.Equals("BSEF") || strExch.Equals("NSEF")))
                {
                    uobj.UpExportToDORLELIOAsync(this.ccboInvestorGroup.Text, strExch, "FO", dtFromDate.DateTime.ToString("dd/MM/yyyy"), dtToDate.DateTime.ToString("dd/MM/yyyy"), null);
                }
                else if ((SegmentID == "B" || SegmentID == "SX" || SegmentID == "N") && (SegmentPermitted == "C") && (strExch.Equals("BSE") || strExch.Equals("NSE")))
                {
                    uobj.UpExportToDORLELIOAsync(this.ccboInvestorGroup.Text, strExch, "CM", dtFromDate.DateTime.ToString("dd/MM/yyyy"), dtToDate.DateTime.ToString("dd/MM/yyyy"), null);
                }
                else
                {
                    // No combination matched, so no reply will come; loading has to be cleared
                    // here or the busy state would stay on.
                    IsLoading = false;
                    MessageHelper.Show("Details does not available for the exchange selected by you");
                }
            }
        }

        /// <summary>
        /// Acts only in response mode and only when at least one file has been uploaded. It
        /// disables the buttons and asks the server to register the file name; the import itself
        /// starts from that reply.
        /// </summary>
        private void OkClick()
        {
            if (lcOptionType == "Finacleresponce")
            {
                if (!string.IsNullOrEmpty(lcDebitfile) || !string.IsNullOrEmpty(lcCreditfile))
                {
                    EnableDisablebuttons(false, false, false);
                    IsLoading = true;
                    uobj = ServiceFactory.CreateUtilityServiceClient();
                    uobj.InsertFinacleresimprecordCompleted += new EventHandler<InsertFinacleresimprecordCompletedEventArgs>(uobj_InsertFinacleresimprecordCompleted);
                    // When both files were chosen, only the debit name is sent for this check. The
                    // import call that follows sends both names.
                    uobj.InsertFinacleresimprecordAsync((string.IsNullOrEmpty(lcDebitfile)) ? lcCreditfile : lcDebitfile, false, null);
                }
            }
        }

        /// <summary>
        /// In Finacle mode it asks the server to build the export from the same criteria as
        /// Refresh. In every other mode it offers the failure zip from the last response import for
        /// download.
        /// </summary>
        void ExportClick()
        {
            if (lcOptionType == "Finacle")
            {
                lcIgnoreOwnClient = chkIgnoreOwnClient.IsChecked == true ? "1" : "0";
                lcIgnoreExpiry = chkIgnoreExpiry.IsChecked == true ? "1" : "0";
                // Uses the client left by the last RefreshClick, since Export is only enabled by
                // that call's reply. The completion handler detaches itself, so repeated exports
                // do not pile up handlers.
                uobj.UpExportFinacleCompleted += new EventHandler<UpExportFinacleCompletedEventArgs>(uobj_UpExportFinacleCompleted);
                uobj.UpExportFinacleAsync(this.ccboExchange2.Text, dtFromDate.DateTime.ToString("dd/MM/yyyy"), dtExpTranDate.DateTime.ToString("dd/MM/yyyy"), lcIgnoreOwnClient, lcIgnoreExpiry, null);
            }
            else
            {
                if (lcOptionType == "Finacleresponce")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Personal Addon II", "Import Responce for Finacle - Export Click", 2650, null);
                }
                ConfirmationWindow solw = new ConfirmationWindow("Would you Wish To Download the File ?", "Confirmation Window");
                // The bytes are captured when the prompt is built, so a later import does not
                // change what this prompt writes.
                byte[] _byte = lcFailurefile.ZipStream;
                solw.WorkDone += (bool paraFlag) =>
                {
                    if (paraFlag)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.Zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        string zipFileName = lcFailurefile.ZipName;
                        // Each ".csv" in the name becomes ".zip"; for example, "Fail.csv" becomes
                        // "Fail.zip". Other names stay as they are.
                        zipFileName = zipFileName.Replace(".csv", ".zip");

                        objSFD.DefaultFileName = zipFileName;

                        if ((bool)objSFD.ShowDialog())
                        {
                            // Closing the BinaryWriter also closes the stream returned by
                            // OpenFile.
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(_byte);
                            writer.Close();

                            // Ok on the follow-up box opens the saved zip through DeCompressor;
                            // Cancel just leaves the file on disk.
                            AppControls.ErrorWindow.Result res = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkCancel);
                            if (res == AppControls.ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                };
                solw.Show();
            }
        }

        #region File Import
        /// <summary>
        /// Lets the user pick the debit response file, uploads it and shows the returned name. Any
        /// exception is only written to the error log.
        /// </summary>
        private void btnPath1_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                UploadVar1 = new UploadControl();
                UploadVar1.Name = "UploadVar1";
              
                Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
                openFileDialog.Filter = "(*.*)|*.*";
                openFileDialog.Multiselect = false;             
                if ((bool)(openFileDialog.ShowDialog()))
                {
                    lcDebitfile = openFileDialog.FileName;
                    // Overwrites the full path just stored with UploadFile's return value, which
                    // is only the file name, or null if starting the upload failed. The Ok check
                    // treats null as no file.
                    lcDebitfile = UploadFile(new FileInfo(openFileDialog.FileName), "test", UploadVar1, "btnPath1");
                    System.IO.FileStream fs = (System.IO.FileStream)openFileDialog.OpenFile();
                    fs.Close();
                    var stream = (FileStream)openFileDialog.OpenFile();
                    byte[] _Filecontents = new byte[stream.Length];
                    stream.Read(_Filecontents, 0, _Filecontents.Length);
                    stream.Close();                   
                    // Shows the name as UploadFile returned it, not the full path.
                    textFileName.Text = lcDebitfile;
                }
                openFileDialog = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Same flow as the debit picker, but it accepts only credit response files.
        /// </summary>
        private void btnPath2_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                UploadVar2 = new UploadControl();
                UploadVar2.Name = "UploadVar2";
               
                Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
                openFileDialog.Filter = "(*.*)|*.*";
                openFileDialog.Multiselect = false;
               
                if ((bool)(openFileDialog.ShowDialog()))
                {
                    // The whole path must contain "_CR" at index 1 or later; IndexOf gives -1 when
                    // it is absent. For example, "resp_CR.txt" passes and "resp.txt" is refused,
                    // and a folder name containing "_CR" also passes.
                    if (openFileDialog.FileName.ToString().IndexOf("_CR") < 1)
                    {
                        MessageHelper.Show("Selected file is not for Credit Response", "", btnPath2); return;
                    }
                    lcCreditfile = openFileDialog.FileName;
                    lcCreditfile = UploadFile(new FileInfo(openFileDialog.FileName), "test", UploadVar2, "btnPath2");

                    System.IO.FileStream fs = (System.IO.FileStream)openFileDialog.OpenFile();
                    fs.Close();
                    var stream = (FileStream)(openFileDialog.OpenFile());
                    byte[] _Filecontents = new byte[stream.Length];
                    stream.Read(_Filecontents, 0, _Filecontents.Length);
                    stream.Close();
                    textFileName2.Text = lcCreditfile;
                    openFileDialog = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Queues one file on the given upload control, points the control at the import handler
        /// beside the service URL and starts the upload. It returns the short file name at once,
        /// before the upload has finished.
        /// </summary>
        public string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                strFileName = vFileInfo.Name;
                // All three buttons stay off until TotalUploadCompleted runs.
                EnableDisablebuttons(false, false, false);
                // Only the debit browse button is locked during its upload; TotalUploadCompleted
                // enables it again.
                if (tcButton == "btnPath1")
                {
                    btnPath1.IsEnabled = false;
                }

                System.IO.Stream stream = null;
                // The stream is handed to the upload item and is not closed here.
                stream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(strFileName, stream));

                // The handler URL is the app's service URL with "/service1.svc" replaced by
                // "/Handler/ImportHairCut.ashx". A URL without that part is used unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)(Application.Current)).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));

                // Handlers are attached to the control that was passed in. Both browse buttons
                // pass a new control each time, so each upload carries one set of handlers.
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                return strFileName;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Shows the upload control's error text.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Passes each finished item on to UploadedSuccessfully if anyone has subscribed.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when every queued upload has ended. It enables the debit browse button again and,
        /// if either name is set, sets Ok from the saved role flag and turns ClearData on, with
        /// Export off. For example, with the role denied only ClearData becomes usable.
        /// </summary>
        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                btnPath1.IsEnabled = true;
                if (!string.IsNullOrEmpty(lcDebitfile) || !string.IsNullOrEmpty(lcCreditfile))
                {
                    EnableDisablebuttons(lOptionEnable, false, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion File Import
        #endregion [ Function ]

        #region [ Event ]

        #region ccboExchange
        /// <summary>
        /// Keeps the drop-down closed while the exchange combo is read-only.
        /// </summary>
        private void ccboExchange_PopupOpened(object sender, System.Windows.RoutedEventArgs e)
        {
            if (this.ccboExchange.IsReadOnly == true)
                this.ccboExchange.IsPopupOpen = false;
            else
                this.ccboExchange.IsPopupOpen = true;
        }

        /// <summary>
        /// When the combo is editable, Space opens the drop-down and Enter closes it.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (this.ccboExchange.IsReadOnly == false)
            {
                if (e.Key == Key.Space)
                    this.ccboExchange.ShowPopup();
                if (e.Key == Key.Return)
                    this.ccboExchange.ClosePopup();
            }
        }
        #endregion ccboExchange

        #region [ GridColumnGenerator ]
        /// <summary>
        /// Defines the same eight columns for all four Finacle grids, matched by position across
        /// the pipe lists. For example, the fifth entries make NAMOUNT a column headed Amount, 130
        /// wide, type N2, with a summary.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Dr Account No|Cr Account No|Value Date|Reference|Amount|Client Code|Client Name|Narration";
                lnColumnWidth = "120|120|100|130|130|110|180|370";
                lcDataType = "C|C|D|C|N2|C|C|C";
                lcFieldName = "ACNUMBER|CBANKACCOUNTNUMBER|DVALUEDATE|CREFERENCE|NAMOUNT|OOWNCODE|FIBSACCT|CNARRATION";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|Y|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConNormalDr, "", false);
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConNormalCr, "", false);
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConExpiryDr, "", false);
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConExpiryCr, "", false);
            }
            catch (Exception ex)
            {
                // A failure here is shown to the user with the method name rather than written to
                // the error log.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region[Shortcut]
        /// <summary>
        /// Fills the shortcut panel for the current mode. The second FillGrid argument is false
        /// only for DORLELIO mode, and the last branch serves the Finacle export screen.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if (lcOptionType == "UpdateBorrowedFund")
            {

                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });               
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Update Data", STr4 = "DEMATUPDATE" });
                this.ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            }
            else if (lcOptionType == "Finacleresponce")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "DISPLAYFINACLEFILE" });
                this.ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            }
            else if (lcOptionType == "brExportUtil2181")
            {
                // DORLELIO mode lists only Refresh, tagged with the same role key CheckRole sends.
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "PMSFILEEXPORT" });
                this.ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
            }
            else
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + S", STr3 = "Export Data" });
                this.ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            }
           
        }
        #endregion

        #region [ Load Role ]
        /// <summary>
        /// Asks for the rights tied to the mode's role key: PMSFILEEXPORT for DORLELIO, DEMATUPDATE
        /// for borrowed fund and DISPLAYFINACLEFILE for the response import.
        /// MainReportProxy_GetRolesDetailsCompleted applies the answer.
        /// </summary>
        private void CheckRole()
        {
            if (lcOptionType == "Finacleresponce" || lcOptionType == "brExportUtil2181" || lcOptionType == "UpdateBorrowedFund")
            {
                // In response mode FillMasters has already created this client, so it is reused
                // rather than replaced.
                if (this.MainReportProxy == null)
                    this.MainReportProxy = ServiceFactory.CreateMainReportsClient();
                this.MainReportProxy.GetRolesDetailsCompleted += MainReportProxy_GetRolesDetailsCompleted;
                this.MainReportProxy.GetRolesDetailsAsync(lcOptionType == "brExportUtil2181" ? "PMSFILEEXPORT" : lcOptionType == "UpdateBorrowedFund" ? "DEMATUPDATE" : "DISPLAYFINACLEFILE", "", "", null);
            }

        }
        #endregion [ CheckLoad ]

        #endregion [ Event ]

        #region [ Event Call ]

        #region [ uobj_GetBorrowedFundCompleted]
        /// <summary>
        /// On a good reply it shows the first row's pledge and borrowed amounts, unlocks the
        /// borrowed box and sets Save from the saved role flag. An empty list leaves the boxes
        /// unchanged and shows a message.
        /// </summary>
        void uobj_GetBorrowedFundCompleted(object sender, GetBorrowedFundCompletedEventArgs e)
        {
            IsLoading = false;
            mListContainer = new List<ListContainer>();
            try
            {
                _BorrFund = new List<getBorrowedFund>();
                // ErrorHandle is checked first; Execute then fills mListContainer, and only its
                // first container is read.
                if (DeCompressor.ErrorHandle(e.Error) && (DeCompressor.Execute(e.Result, e.Error, out mListContainer)))
                {
                    _BorrFund = DeCompressor.Execute<List<getBorrowedFund>>(mListContainer[0].ListItem);
                    if (_BorrFund.Count > 0)
                    {
                        this.navCrud.EnableButton(ButtonType.Save, lOptionEnable);
                        ntxtPledgeAmount.Text = Convert.ToString(_BorrFund[0].NPLEDGEAMOUNT);
                        ntxtBorrowAmount.Text = Convert.ToString(_BorrFund[0].NBORROWEDFUND);
                        ntxtBorrowAmount.IsReadOnly = false;
                        ntxtPledgeAmount.Foreground = (Brushes.Gray);

                    }
                    else
                        MessageHelper.Show("No Details Exist for the Criteria Selected by you");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ uobj_GetBorrowedFundCompleted]

        #region [ uobj_UpGetFinacleCompleted ]
        /// <summary>
        /// Expects four containers in the fixed order normal debit, normal credit, expiry debit and
        /// expiry credit. Each goes to its grid, and Export is then turned on.
        /// </summary>
        void uobj_UpGetFinacleCompleted(object sender, UpGetFinacleCompletedEventArgs e)
        {
            IsLoading = false;
            mListContainer = new List<ListContainer>();
            try
            {
                _NormalDr = new List<getFinacle>();
                _NormalCr = new List<getFinacle>();
                _ExpiryDr = new List<getFinacle>();
                _ExpiryCr = new List<getFinacle>();
                if (DeCompressor.ErrorHandle(e.Error) && (DeCompressor.Execute(e.Result, e.Error, out mListContainer)))
                {
                    _NormalDr = DeCompressor.Execute<List<getFinacle>>(mListContainer[0].ListItem);
                    _NormalCr = DeCompressor.Execute<List<getFinacle>>(mListContainer[1].ListItem);
                    _ExpiryDr = DeCompressor.Execute<List<getFinacle>>(mListContainer[2].ListItem);
                    _ExpiryCr = DeCompressor.Execute<List<getFinacle>>(mListContainer[3].ListItem);
                    grConNormalDr.ItemsSource = _NormalDr;
                    grConNormalCr.ItemsSource = _NormalCr;
                    grConExpiryDr.ItemsSource = _ExpiryDr;
                    grConExpiryCr.ItemsSource = _ExpiryCr;
                    this.navCrud.EnableButton(ButtonType.Export, true);

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ uobj_UpGetFinacleCompleted ]

        #region [ uobj_InsertFinacleresimprecordCompleted ]
        /// <summary>
        /// An empty result means the file name is new, so the import starts with both file names,
        /// the two series and the exchange text. A non-empty result means the file was imported
        /// before: both names are cleared and only ClearData stays on.
        /// </summary>
        void uobj_InsertFinacleresimprecordCompleted(object sender, InsertFinacleresimprecordCompletedEventArgs e)
        {
            // Detached first, because the uobj field is replaced with a new client a few lines
            // below.
            uobj.InsertFinacleresimprecordCompleted -= uobj_InsertFinacleresimprecordCompleted;
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && string.IsNullOrEmpty(e.Result))
                {
                    grConDrFail.ItemsSource = null;
                    // Loading is set again for the import call that follows.
                    IsLoading = true;
                    uobj = ServiceFactory.CreateUtilityServiceClient();
                    uobj.ImportFinacleresponceCompleted += new EventHandler<ImportFinacleresponceCompletedEventArgs>(uobj_ImportFinacleresponceCompleted);
                    uobj.ImportFinacleresponceAsync(lcDebitfile, lcCreditfile, ccboRecSeries.DisplayText, ccboPaySeries.DisplayText, ccboExchange.DisplayText, null);
                }
                else
                {
                    if (e.Error != null) { MessageHelper.Show(e.Error.Message); }
                    else if (!string.IsNullOrEmpty(e.Result))
                    {
                        // Names the credit file only when no debit file was chosen; for example,
                        // with only "x_CR.txt" the message reads " Credit File x_CR.txt is already
                        // imported ".
                        string Msg = string.IsNullOrEmpty(lcDebitfile) ? " Credit File " + lcCreditfile : " Debit File " + lcDebitfile;
                        lcCreditfile = string.Empty; lcDebitfile = string.Empty;
                        EnableDisablebuttons(false, false, true);
                        MessageHelper.Show(Msg + " is already imported ");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ uobj_InsertFinacleresimprecordCompleted ]

        #region [ uobj_ImportFinacleresponceCompleted ]
        /// <summary>
        /// Turns Ok and ClearData on immediately. On success it stores the three lists, shows the
        /// failures, keeps the failure zip for Export and switches to Ok off with Export and
        /// ClearData on. Receipts open a Receipt Import tab tied to the debit file, payments a
        /// Payment Import tab tied to the credit file, and an empty list opens no tab.
        /// </summary>
        void uobj_ImportFinacleresponceCompleted(object sender, ImportFinacleresponceCompletedEventArgs e)
        {
            IsLoading = false;
            EnableDisablebuttons(true, false, true);
            mListContainer = new List<ListContainer>();
            try
            {
                _receipt = new List<ScReciptImport>();
                _DrFailure = new List<FinacleResponce>();
                _Payment = new List<SCPaymentImport>();
                if (DeCompressor.ErrorHandle(e.Error) && (DeCompressor.Execute(e.Result, e.Error, out mListContainer)))
                {
                    _receipt = DeCompressor.Execute<List<ScReciptImport>>(mListContainer[0].ListItem);
                    _Payment = DeCompressor.Execute<List<SCPaymentImport>>(mListContainer[1].ListItem);
                    _DrFailure = DeCompressor.Execute<List<FinacleResponce>>(mListContainer[2].ListItem);
                    grConDrFail.ItemsSource = _DrFailure;
                    // This is the zip object that ExportClick later writes in response mode.
                    lcFailurefile = e.tcFailurefilename;
                    EnableDisablebuttons(false, true, true);
                    this.TabHeader = "Finacle Responce";
                    if (_receipt.Count > 0)
                    {
                        PaymentImport oUserControl = new PaymentImport("Finacle_ReceiptImport");
                        oUserControl.lcDrCrfilename = lcDebitfile;
                        this.AddTabItem(oUserControl, "Receipt Import");
                        oUserControl.grdPaymentImport.ItemsSource = _receipt;
                    }
                    if (_Payment.Count > 0)
                    {
                        PaymentImport oUserControl = new PaymentImport("Finacle_PaymentImport");
                        oUserControl.lcDrCrfilename = lcCreditfile;
                        this.AddTabItem(oUserControl, "Payment Import");
                        oUserControl.grdPaymentImport.ItemsSource = _Payment;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ uobj_ImportFinacleresponceCompleted ]

        #region [ uobj_UpExportFinacleCompleted ]
        /// <summary>
        /// Detaches itself, then offers to save the zip if the server sent one. A null result shows
        /// nothing.
        /// </summary>
        void uobj_UpExportFinacleCompleted(object sender, UpExportFinacleCompletedEventArgs e)
        {
            IsLoading = false;
            uobj.UpExportFinacleCompleted -= uobj_UpExportFinacleCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
                {
                    ConfirmationWindow solw = new ConfirmationWindow("Would you Wish To Download the File ?", "Confirmation Window");
                    byte[] _byte = e.Result.ZipStream;
                    solw.WorkDone += (bool paraFlag) =>
                    {
                        if (paraFlag)
                        {
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.Zip";
                            objSFD.Filter = "All files (*.Zip)|*.Zip";
                            lcFileName = e.Result.ZipName;
                            lcFileName = lcFileName.Replace(".csv", ".zip");
                            objSFD.DefaultFileName = lcFileName;

                            if ((bool)objSFD.ShowDialog())
                            {
                                BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                                writer.Write(_byte);
                                writer.Close();

                                AppControls.ErrorWindow.Result res = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkCancel);
                                if (res == AppControls.ErrorWindow.Result.Ok)
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                                // After a save, Export is turned off, so exporting the same
                                // entries again needs a new Refresh.
                                navCrud.EnableButton(ButtonType.Export, false);
                            }
                        }
                    };
                    solw.Show();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ uobj_UpExportFinacleCompleted ]

        #region [ uobj_UpExportToDORLELIOCompleted ]
        /// <summary>
        /// Same download flow as the Finacle export. When ErrorHandle fails or no zip comes back,
        /// the text in e.ocResult is shown, and Export is left as it was.
        /// </summary>
        void uobj_UpExportToDORLELIOCompleted(object sender, UpExportToDORLELIOCompletedEventArgs e)
        {
            IsLoading = false;
            uobj.UpExportToDORLELIOCompleted -= uobj_UpExportToDORLELIOCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
                {
                    ConfirmationWindow solw = new ConfirmationWindow("Would you Wish To Download the File ?", "Confirmation Window");
                    byte[] _byte = e.Result.ZipStream;
                    solw.WorkDone += (bool paraFlag) =>
                    {
                        if (paraFlag)
                        {
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.Zip";
                            objSFD.Filter = "All files (*.Zip)|*.Zip";
                            string zipFileName = e.Result.ZipName;
                            zipFileName = zipFileName.Replace(".csv", ".zip");
                            objSFD.DefaultFileName = zipFileName;

                            if ((bool)objSFD.ShowDialog())
                            {
                                BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                                writer.Write(_byte);
                                writer.Close();

                                AppControls.ErrorWindow.Result res = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkCancel);
                                if (res == AppControls.ErrorWindow.Result.Ok)
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                            }
                        }
                    };
                    solw.Show();
                }
                else MessageHelper.Show(e.ocResult);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ uobj_UpExportToDORLELIOCompleted ]

        #region [ uobj_SelectInvestorSegmentCompleted ]
        /// <summary>
        /// Reads the first container as investor groups and the third as exchanges, skipping the
        /// second. Both exchange combos share the exchange list, and every combo starts at its
        /// first entry.
        /// </summary>
        void uobj_SelectInvestorSegmentCompleted(object sender, SelectInvestorSegmentCompletedEventArgs e)
        {
            IsLoading = false;
            uobj.SelectInvestorSegmentCompleted -= uobj_SelectInvestorSegmentCompleted;
            lo = new List<ListContainer>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute(e.Result, out lo, true))
                {
                    if (lo != null)
                    {
                        _listInvestor = DeCompressor.Execute<List<modExportToDORLELIO>>(lo[0].ListItem);
                        this.ccboInvestorGroup.ItemsSource = _listInvestor;
                        this.ccboInvestorGroup.SelectedIndex = 0;

                        lstExchange = DeCompressor.Execute<List<ExchangeMaster>>(lo[2].ListItem);
                        this.ccboExchange.ItemsSource = lstExchange;
                        this.ccboExchange.SelectedIndex = 0;
                        this.ccboExchange2.ItemsSource = lstExchange;
                        this.ccboExchange2.SelectedIndex = 0;
                    }
                }
                else MessageHelper.Show(e.Error.Message);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ uobj_SelectInvestorSegmentCompleted ]

        #region [ sobj_getExchangeSecurityCodeCompleted ]
        /// <summary>
        /// Puts the decompressed exchange rows into ccboExchange and selects the first one.
        /// </summary>
        void sobj_getExchangeSecurityCodeCompleted(object sender, getExchangeSecurityCodeCompletedEventArgs e)
        {
            sobj.getExchangeSecurityCodeCompleted -= sobj_getExchangeSecurityCodeCompleted;
            IsLoading = false;
            loExch = new List<getExchangemaster>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) &&
                   DeCompressor.Execute(e.Result, out loExch, true))
                {
                    if (lo != null)
                    {
                        this.ccboExchange.ItemsSource = loExch;
                        this.ccboExchange.SelectedIndex = 0;
                    }
                }
                else MessageHelper.Show(e.Error.Message);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion [ sobj_getExchangeSecurityCodeCompleted ]

        #region MainReportProxy_getPrintingChargesMasterCompleted
        /// <summary>
        /// Splits one master list by SERIESTAG: "RE" rows feed the receipt combo and "PY" rows the
        /// payment combo, and rows with any other tag are dropped. Both combos start at their first
        /// entry.
        /// </summary>
        void MainReportProxy_getPrintingChargesMasterCompleted(object sender, getPrintingChargesMasterCompletedEventArgs e)
        {
            IsLoading = false;
            _SeriesRec = new List<SeriesmasterSC>(); _SeriesPay = new List<SeriesmasterSC>(); _list = new List<SeriesmasterSC>();
            this.MainReportProxy.getPrintingChargesMasterCompleted -= MainReportProxy_getPrintingChargesMasterCompleted;
            mContainer = new List<ListContainer>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && (DeCompressor.Execute(e.Result, e.Error, out mContainer)))
                {
                    _list = DeCompressor.Execute<List<SeriesmasterSC>>(mContainer[0].ListItem);
                    // SERIESTAG.Equals compares exactly, case included, so "re" would not match.
                    _SeriesRec = _list.Where(p => p.SERIESTAG.Equals("RE")).ToList();
                    _SeriesPay = _list.Where(p => p.SERIESTAG.Equals("PY")).ToList();
                    this.ccboRecSeries.ItemsSource = null;
                    this.ccboRecSeries.ItemsSource = _SeriesRec;
                    this.ccboRecSeries.SelectedIndex = 0;
                    this.ccboPaySeries.ItemsSource = null;
                    this.ccboPaySeries.ItemsSource = _SeriesPay;
                    this.ccboPaySeries.SelectedIndex = 0;
                }
                else { MessageHelper.Show(e.Error); return; }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion MainReportProxy_getPrintingChargesMasterCompleted

        #region [  MainReportProxy_GetRolesDetailsCompleted ]
        /// <summary>
        /// Takes the first result item as the permission flag and stores it in lOptionEnable for
        /// later button updates. The button it sets depends on the mode: Refresh for DORLELIO, Save
        /// for borrowed fund only when both amount boxes have text, and Ok otherwise. A false flag
        /// also shows a message, and a null or empty result changes nothing.
        /// </summary>
        void MainReportProxy_GetRolesDetailsCompleted(object sender, FenraTo.MainReportProxy.GetRolesDetailsCompletedEventArgs e)
        {
            this.MainReportProxy.GetRolesDetailsCompleted -= MainReportProxy_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                if (e.Result != null && e.Result.Count > 0)
                {
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    if (lcOptionType == "brExportUtil2181")
                        this.navCrud.EnableButton(ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
                    else if (lcOptionType == "UpdateBorrowedFund")
                        this.navCrud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]) && !string.IsNullOrEmpty(ntxtBorrowAmount.Text) && !string.IsNullOrEmpty(ntxtPledgeAmount.Text));
                    else
                        this.navCrud.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));

                    if (!(Convert.ToBoolean(e.Result[0])))
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                    }
                }
            }
        }
        #endregion  [  MainReportProxy_GetRolesDetailsCompleted ]

        /// <summary>
        /// Title for each mode. Any key other than the three tested, brExportUtil2181 included,
        /// gives "Export To DORLELIO". The response title differs from the tab header set in the
        /// constructor.
        /// </summary>
        public string GetTitle()
        {
            if (lcOptionType == "UpdateBorrowedFund")
                return "Update Borrowed Fund";
            else if (lcOptionType == "Finacleresponce")
            {
                return "Import Finacle Responce";
            }
            else if (lcOptionType == "Finacle")
            {
                return "Export Data for Finacle";
            }
            return "Export To DORLELIO";
        }

        #endregion [ Event Call ]
        /// <summary>
        /// Hides the base member and always returns the investor group combo, including in modes
        /// where its layout item is collapsed.
        /// </summary>
        public new Control DefaultFocusableControl
        {
            get { return ccboInvestorGroup; }
        }

        #region [ IDisposable Members ]
        /// <summary>
        /// Hides the base Dispose, so it runs only when called through this type. It aborts each
        /// open client and detaches this class's named handlers, then drops lists, strings, item
        /// sources and named controls.
        /// </summary>
        public new void Dispose()
        {
            if (uobj != null)
            {
                uobj.Abort();
                uobj.UpGetFinacleCompleted -= uobj_UpGetFinacleCompleted;
                uobj.InsertFinacleresimprecordCompleted -= uobj_InsertFinacleresimprecordCompleted;
                uobj.ImportFinacleresponceCompleted -= uobj_ImportFinacleresponceCompleted;
                uobj.UpExportFinacleCompleted -= uobj_UpExportFinacleCompleted;
                uobj.UpExportToDORLELIOCompleted -= uobj_UpExportToDORLELIOCompleted;
                uobj.SelectInvestorSegmentCompleted -= uobj_SelectInvestorSegmentCompleted;
                if (sobj != null)
                    sobj.getExchangeSecurityCodeCompleted -= sobj_getExchangeSecurityCodeCompleted;
                uobj.GetBorrowedFundCompleted -= uobj_GetBorrowedFundCompleted;
                uobj = null;
            }
            if (this.MainReportProxy != null)
            {
                this.MainReportProxy.Abort();
                this.MainReportProxy.getPrintingChargesMasterCompleted -= MainReportProxy_getPrintingChargesMasterCompleted;
                this.MainReportProxy.GetRolesDetailsCompleted -= MainReportProxy_GetRolesDetailsCompleted;
                this.MainReportProxy = null;
            }
            if (this.mOptionHistory != null)
            {
                this.mOptionHistory.Abort();
                this.mOptionHistory = null;
            }
            // The clients are aborted and their handlers detached above before these fields are
            // nulled, so a late reply cannot reach handler code that reads them.
            lcDebitfile = null; lcCreditfile = null; lcOptionType = null; lcIgnoreOwnClient = null; lcIgnoreExpiry = null; strExch = null; SegmentID = null; SegmentPermitted = null; strFileName = null;
            lcFileName = null; lcFieldHeader = null; lnColumnWidth = null; lcDataType = null; lcFieldName = null; lcColumnVisible = null;
            lstExchange = null; _SeriesRec = null; _SeriesPay = null;
            _receipt = null; _Payment = null; _DrFailure = null; _tempExch = null;
            _NormalDr = null; _NormalCr = null; _ExpiryDr = null; _ExpiryCr = null;
            mListContainer = null; lo = null; _listInvestor = null; loExch = null; _list = null; mContainer = null;
            lstShortcutInfo = null;
            // Item sources are cleared while the controls are still reachable; the controls
            // themselves are set to null further down.
            this.ccboInvestorGroup.ItemsSource = null;
            this.ccboExchange.ItemsSource = null;
            this.ccboExchange2.ItemsSource = null;
            this.ccboRecSeries.ItemsSource = null;
            this.ccboPaySeries.ItemsSource = null;
            grConDrFail.ItemsSource = null; grConNormalDr.ItemsSource = null; grConNormalCr.ItemsSource = null; grConExpiryDr.ItemsSource = null; grConExpiryCr.ItemsSource = null;
            // The key and popup handlers are removed before ccboExchange is set to null below,
            // because this line still needs the field.
            ccboExchange.KeyDown -= ccboExchange_KeyDown;
            ccboExchange.PopupOpened -= ccboExchange_PopupOpened;
            lcFailurefile = null;
            UploadedSuccessfully = null;
            objSFD = null;
            objDialog = null;
            grdColumnGenerate = null;
            LayoutRoot = null;
            lytGroup = null;
            lytInvestor = null;
            ccboInvestorGroup = null;
            lytExchange = null;
            ccboExchange = null;
            lytExchange2 = null;
            ccboExchange2 = null;
            lytFromDate = null;
            dtFromDate = null;
            lytExpTranDate = null;
            dtExpTranDate = null;
            lytIgnoreOwnClient = null;
            chkIgnoreOwnClient = null;
            lytIgnoreExpiry = null;
            chkIgnoreExpiry = null;
            lytToDate = null;
            dtToDate = null;
            SeriesRec = null;
            ccboRecSeries = null;
            SeriesPy = null;
            ccboPaySeries = null;
            lyResponcedet = null;
            lgDrfile = null;
            lbldrfile = null;
            UploadVar1 = null;
            btnPath1 = null;
            lgCrfile = null;
            lblcrfile = null;
            UploadVar2 = null;
            btnPath2 = null;
            navCrud = null;
            _CurrActionControl = null;
            grConDrFail = null;
            grclClientacnumber = null;
            grclBankacnumber = null;
            grclBranch = null;
            grclPostingid = null;
            grclDate = null;
            grclreference = null;
            grClAmount = null;
            grClDbtrcode = null;
            grClCrtrcode = null;
            grClCurrency = null;
            grClDrNarrat1 = null;
            grClDrNarrat2 = null;
            grClDrNarrat3 = null;
            grClDrNarrat4 = null;
            grClCrNarrat1 = null;
            grClCrNarrat2 = null;
            grClCrNarrat3 = null;
            grClCrNarrat4 = null;
            grClStatus = null;
            grVwDrFail = null;
            layoutGroup1 = null;
            myTabControl = null;
            tabNormalDr = null;
            grConNormalDr = null;
            grVwNormalDr = null;
            tabNormalCr = null;
            grConNormalCr = null;
            grVwNormalCr = null;
            tabExpiryDr = null;
            grConExpiryDr = null;
            grVwExpiryDr = null;
            tabExpiryCr = null;
            grConExpiryCr = null;
            grVwExpiryCr = null;
        }
        #endregion [ IDisposable Members ]
    }
}
