/*
 * Drives one screen in three modes chosen by the menu name given to the constructor. For
 * brftmenu2715 and brftmenu2873 it builds a filter panel (firm, date range, version and flags) and
 * a result grid; Refresh calls a utility service, shows the returned rows and offers to save a
 * returned zip. For any other name, the user picks a file with btnPath, which is read and
 * uploaded. Import then asks the service to transfer that file once per selected firm and waits
 * for every reply before re-enabling the UI. The shared client in lodata, the reply counter
 * tnfirmcount and mTransferError tie the asynchronous calls and their completion handlers
 * together, and Dispose aborts the clients and drops references.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using DevExpress.Xpf.Controls;
using FenraTo.AddonProxy;
using FenraTo.UtilityServiceProxy;
using AppControls;

namespace FenraTo.GeneralUtilities.AddonUtilitiesII
{
    public partial class MaxposLimit :AppControls.BaseControl,IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Raised from UploadProgressBar_FileUploadCompleted, passing that handler's sender and
        /// arguments straight through to subscribers.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        string lcMainfilename = string.Empty;
        string lcVarFile = string.Empty;
        /// <summary>
        /// Addon service client used for the role check and the sample-file request; CheckRole
        /// creates it only if it is still null, while CommandSampleFile always replaces it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Version choices bound to cboVersionControl in both filter modes; their order in the list
        /// is the order shown in the combo.
        /// </summary>
        List<Model.VersionControl> mVersion = null;
        /// <summary>
        /// Utility client shared by FillFirm, ImportClick and refresh; each assigns a new instance
        /// here, so the field holds only the most recently created one, and Dispose aborts just
        /// that one.
        /// </summary>
        UtilityServiceClient lodata = null;
        /// <summary>
        /// Menu name that selects the mode; it is compared in the constructor, GridColumGenerator,
        /// basicButton_RefreshClick and GetTitle.
        /// </summary>
        string tcOptionName = string.Empty;
        /// <summary>
        /// File type sent by CommandSampleFile; only the file mode sets it, so in the filter modes
        /// it stays empty.
        /// </summary>
        string lcFileTyp = string.Empty;
        private Model.FTMobileTrading ftmobiletra = null;
        /// <summary>
        /// File name without directory returned by UploadFile; ImportClick refuses to run while it
        /// is blank and sends this name, not the local path, to the service.
        /// </summary>
        string lcmaxPosTranferfile = string.Empty;
        /// <summary>
        /// One dialog instance is reused for every pick, so its filter and single-select settings
        /// carry over between calls.
        /// </summary>
        Microsoft.Win32.OpenFileDialog objDialog = new Microsoft.Win32.OpenFileDialog();
        Uploader UploadVar = null;
        List<Model.GetFirmMaster> mFirmdetails;
        /// <summary>
        /// Replies still outstanding for the current import batch; set to the number of firms
        /// before the calls go out and decremented by each completion, and the batch ends when it
        /// reaches 0.
        /// </summary>
        int tnfirmcount = new int();
        /// <summary>
        /// Error kept across the replies of one import batch; reset to null before the calls go out
        /// so an earlier batch's error is not reported again.
        /// </summary>
        Exception mTransferError = null;
        /// <summary>
        /// Supplies Current_Url, which CheckRole uses as the endpoint of a newly created addon
        /// client.
        /// </summary>
        private App app = (App)System.Windows.Application.Current;
        #endregion
        /// <summary>
        /// GridControl Columns Generation #Filter panel functionality
        /// </summary>
        public MaxposLimit(string MenuName)
        {
            // Must run first, since every following line touches controls that the XAML creates.
            InitializeComponent();
            tcOptionName = MenuName;
            // First filter mode: all six labels are shown, the file-path row is hidden, Refresh is
            // on, Import is off, and Refresh later calls FTMobileTradingAsync.
            if (tcOptionName == "brftmenu2715")
            {
                layFirm.Orientation = System.Windows.Controls.Orientation.Horizontal;
                nchkEntDate.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(nchkEntDate_EditValueChanged);
                ccboFirm.Width = 120;
                layFirm.Margin = new System.Windows.Thickness(0, 10, 0, 0);
                lybtnpath.Visibility = System.Windows.Visibility.Collapsed;
                lblNSETrf.Visibility = System.Windows.Visibility.Collapsed;
                grdftmobiletrade.Visibility = System.Windows.Visibility.Visible;
                lbl1.Visibility = lbl2.Visibility = lbl3.Visibility = lbl4.Visibility = lbl5.Visibility = lbl6.Visibility = System.Windows.Visibility.Visible;
                btnbasic.ShowRefresh = true;
                layoutItems.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                btnbasic.ShowImport = false;
                lybtnsp.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
                // Reads tcOptionName to decide the column set, so it depends on the assignment
                // made above.
                GridColumGenerator();
                lybtn.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                btnbasic.EnableButton(ButtonType.Refresh, true);
                btnbasic.EnableButton(ButtonType.Import, false);
                _CurrActionControl = btnbasic;
                // Formatting today as dd/MM/yyyy and parsing it back with en-GB gives today's date
                // at midnight, the same value as DateTime.Today.
                dtxtStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtxtEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                prgrBar.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();
                mVersion = new List<Model.VersionControl>() {
            new Model.VersionControl(){version="7.9.0.1"},
            new Model.VersionControl(){version="7.8.0.1"},
            new Model.VersionControl(){version="6.0.0.1"},
            new Model.VersionControl() { version = "7.10.0.1" },
            new Model.VersionControl() { version = "7.10.0.2" },
            new Model.VersionControl() { version = "9.1.0.5" },
            new Model.VersionControl() { version = "9.1.0.5L" },
            new Model.VersionControl() { version = "10.0.0.2" },
            new Model.VersionControl() { version = "10.0.3.0" },
            new Model.VersionControl() { version = "SP16" },
          };

                cboVersionControl.ItemsSource = mVersion;
                // Button functions are wired before the firm list is requested; FillFirm only
                // starts an asynchronous call, so the firm combo fills later in its completion
                // handler.
                Actionfunction();
                FillFirm();
                ShortCutBind();
            }
            else if (tcOptionName == "brftmenu2873")
            {
                layFirm.Orientation = System.Windows.Controls.Orientation.Horizontal;
                nchkEntDate.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(nchkEntDate_EditValueChanged);
                ccboFirm.Width = 120;
                lbl1.Width = 80;
                layFirm.Margin = new System.Windows.Thickness(0, 10, 0, 0);
                lybtnpath.Visibility = System.Windows.Visibility.Collapsed;
                lblNSETrf.Visibility = System.Windows.Visibility.Collapsed;
                grdftmobiletrade.Visibility = System.Windows.Visibility.Visible;
                lbl1.Visibility = lbl2.Visibility = lbl3.Visibility = lbl4.Visibility = System.Windows.Visibility.Visible;
                lbl5.Visibility = lbl6.Visibility = System.Windows.Visibility.Collapsed;
                lgTempid.Header = "User Defined Selection I";
                lgTempid2.Header = "User Defined Selection II";
                lgTempid3.Header = "User Defined Selection III";
                lgTempid.Visibility = lgTempid2.Visibility = lgTempid3.Visibility = System.Windows.Visibility.Visible;
                btnbasic.ShowRefresh = true;
                layoutItems.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                btnbasic.ShowImport = false;
                lybtnsp.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
                GridColumGenerator();
                lybtn.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                btnbasic.EnableButton(ButtonType.Refresh, true);
                btnbasic.EnableButton(ButtonType.Import, false);
                _CurrActionControl = btnbasic;
                dtxtStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtxtEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                prgrBar.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();
                mVersion = new List<Model.VersionControl>() 
          {
            new Model.VersionControl(){version="7.9.0.1"},
            new Model.VersionControl(){version="7.8.0.1"},
            new Model.VersionControl(){version="6.0.0.1"},
            new Model.VersionControl() { version = "7.10.0.1" },
            new Model.VersionControl() { version = "7.10.0.2" },
            new Model.VersionControl() { version = "9.1.0.5" },
            new Model.VersionControl() { version = "9.1.0.5L" },
            new Model.VersionControl() { version = "10.0.0.2" },
            new Model.VersionControl() { version = "10.0.3.0" },
            new Model.VersionControl() { version = "SP16" },
          };
                cboVersionControl.ItemsSource = mVersion;
                Actionfunction();
                FillFirm();
                ShortCutBind();
            }
            else
            {
                //For Max Pos File
                _CurrActionControl = btnbasic;
                btnbasic.ShowRefresh = false;
                btnbasic.ShowSampleFile = true;
                // Sent as the file type when the sample file is requested.
                lcFileTyp = "Max Position Limit";
                lybtn.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
                btnbasic.EnableButton(ButtonType.Refresh, false);
                prgrBar.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();
                Actionfunction();
                ShortCutBind();
                FillFirm();
                CheckRole();
            }
        }

        private void CheckRole()
        {
            // Reuses an existing client; the endpoint from app.Current_Url is applied only when
            // the client is created here.
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endptnew = new EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = endptnew;
            }
            // Attached on every call and detached again in the completion handler, so each request
            // runs the handler once.
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("MAXPOSITIONLIMIT", "", "", null);
        }

        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Detaching before anything else keeps repeated CheckRole calls from stacking handlers
            // on the reused client.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);


            // An error is shown; otherwise only the first result entry, converted with
            // Convert.ToBoolean, decides whether Import is enabled, and a null or empty result
            // leaves Import unchanged.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                btnbasic.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));
        }

        private void Actionfunction()
        {
            // The button control expects functions returning bool, so each void handler is wrapped
            // in a lambda that returns true.
            btnbasic.ImportFunc = () => { basicButton_ImportClick(); return true; };
            btnbasic.RefreshFunc = () => { basicButton_RefreshClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            // Assigned as a method group because CommandSampleFile already returns bool.
            btnbasic.SampleFileFunc = CommandSampleFile;
        }

        private void nchkEntDate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Checking the box disables both date editors and unchecking enables them; refresh
            // sends the box's state as the lnword flag.
            dtxtStartDate.IsEnabled = dtxtEndDate.IsEnabled = !nchkEntDate.IsChecked.Value;
        }

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Keyboard Shortcut binding
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> strInfo = new List<tbllds>();
            // STr4 is MAXPOSITIONLIMIT only when the menu name is braddonpart22018, and empty
            // otherwise.
            strInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data",STr4 = tcOptionName == "braddonpart22018"?"MAXPOSITIONLIMIT":"" });
            strInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(strInfo, true);
            strInfo = null;
        }

        private void ImportClick()
        {
            try
            {
                // No file picked: Import is re-enabled and nothing is sent.
                if (string.IsNullOrWhiteSpace(lcmaxPosTranferfile))
                {
                    MessageHelper.Show("Please Select file to Import");
                    btnbasic.EnableButton(ButtonType.Import, true);      //import 
                    return;
                }
                EnableDisable(false);
                string lcMainfileName = string.Empty;
                string lcProcport = string.Empty;
                // Import stays disabled until the last transfer reply arrives, or until the catch
                // block below restores it.
                btnbasic.EnableButton(ButtonType.Import, false);
                string lcMaxPosTransferFile = string.Empty;
                // A fresh client per import; the completion handler is attached to this instance
                // and the transfer replies come back on it.
                lodata = ServiceFactory.CreateUtilityServiceClient();
                lcMaxPosTransferFile = lcmaxPosTranferfile;
                if (lcMaxPosTransferFile != string.Empty)
                {
                    base.StartLoadingPanel("Updating Data");
                    // The firm combo text is split on commas without trimming: "F1,F2" gives two
                    // entries, so tnfirmcount becomes 2 and two calls go out, "F1, F2" sends " F2"
                    // with its space, and empty text still yields one empty entry.
                    string[] lcFirmNumber = ccboFirm.Text.Split(',');
                    if (lcFirmNumber.Count() > 0)
                    {
                        tnfirmcount = lcFirmNumber.Count();
                        mTransferError = null;
                    }
                    // Attached once, before the loop, so one handler receives the replies of every
                    // call in the batch.
                    lodata.TransferMaxPosLmtCompleted += new EventHandler<TransferMaxPosLmtCompletedEventArgs>(lodata_TransferMaxPosLmtCompleted);
                    for (int i = 0; i < lcFirmNumber.Count(); i++)
                    {
                        // Calls go out without waiting for each other, so replies can arrive in
                        // any order; each carries null user state.
                        lodata.TransferMaxPosLmtAsync(lcMaxPosTransferFile, lcFirmNumber[i], null);      
                    }
                }
            }
            catch (Exception ex)
            {
                // On an exception the UI is restored and loading cleared, because no completion
                // will arrive to do it.
                EnableDisable(true);
                btnbasic.EnableButton(ButtonType.Import, true);
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills GridControl by using Columngenerator
        /// Add ColumnGenerator functionality
        /// </summary>
        private void GridColumGenerator()
        {
            // Each grid is described by parallel pipe-delimited strings: the i-th entry of the
            // header, field name, allow, width, type and sort strings all describe the same
            // column, so every string must have the same count, seven in this branch.
            if (tcOptionName == "brftmenu2873")
            {
                grdftmobiletrade.ShowLoadingPanel = true;
                SearchBox sb = new SearchBox();

                string lcHeader = "Branch Code|CTCL Branch Code|Client Code|Client Name|Term Code|Connection Mode|Template Id";
                string lcName = "CBRANCHCODE|CCTCLBRANCHCODE|CCLIENTCODE|CCLIENTNAME|CTERMCODE|NCONNECTIONMODE|CTEMPLATEID";
                string lcWidth = "100|100|100|200|100|100|100";
                string lcColType = "C|C|C|C|C|N|C";
                string lcColAllow = "Y|Y|Y|Y|Y|Y|Y";
                string lcSort = "N|N|N|N|N|N|N";
                // SearchBox.Generate builds the columns on grdftmobiletrade from these strings;
                // the loading panel is shown only while it runs.
                sb.Generate(
                    lcHeader,
                    lcName,
                    lcColAllow,
                    lcWidth,
                    lcColType,
                    lcSort,
                    grdftmobiletrade,
                    "",
                    false,
                    "",
                    "");
                grdftmobiletrade.ShowLoadingPanel = false;
            }
            else
            {
                // Fourteen-column layout used for any other menu name; of the constructor's
                // branches only brftmenu2715 reaches it.
                grdftmobiletrade.ShowLoadingPanel = true;
                SearchBox sb = new SearchBox();

                string lcHeader = "Operation code| Client Code|Terminal Code|Client Name|Branch Code|CTCL Br Code|TemplateID|Template Type|Periodicity|Conenction Mode|Exchange|Password|Password Type|Request Type";
                string lcName = "coperationcode|oowncode|ctermcode|fibsacct|brcode|ctclbranchcode|ctemplateid|ntemplatetype|nperiodicity|nconnectionmode|cexchange|cpassword|npasswordtype|nrequesttype";
                string lcWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                string lcColType = "C|C|C|C|C|C|C|N|N|N|C|C|N|N ";
                string lcColAllow = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string lcSort = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                sb.Generate(
                    lcHeader,
                    lcName,
                    lcColAllow,
                    lcWidth,
                    lcColType,
                    lcSort,
                    grdftmobiletrade,
                    "",
                    false,
                    "",
                    "");
                grdftmobiletrade.ShowLoadingPanel = false;
            }
        }

        private void EnableDisable(bool p_Opt)
        {
        }

        /// <summary>
        /// Shows the dialog; on OK it reads the whole file into memory, hands the path and bytes to
        /// a new Uploader, attaches its error and completion handlers and starts the upload. On
        /// cancel, filename stays empty and Path.GetFileName returns an empty string, which later
        /// makes Import ask for a file.
        /// </summary>
        public string UploadFile()
        {

            string lcInputFile = string.Empty;
            string filename = string.Empty;
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            if (objDialog.ShowDialog() == true)
            {
                lcInputFile = objDialog.FileName;
                filename = objDialog.FileName;

                // Reads the entire file at once; a locked or missing file throws here, and
                // btnPath_Click logs the exception.
                Byte[] lolocalfile = File.ReadAllBytes(lcInputFile);

                // A new uploader is created for each pick and replaces the previous reference in
                // UploadVar.
                UploadVar = new Uploader(filename,lolocalfile);
                UploadVar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.StartUpload();
            }
            // Returns only the name part, for example "limits.txt" from a full path, which is what
            // Import later sends.
            return System.IO.Path.GetFileName(filename);
        }
        void UploadVar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {

            }
        }
        void UploadVar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // The handler detaches itself, so only the first error from this uploader is shown.
            UploadVar.UploadError -= new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
            AppControls.MyMessageHelper.ShowError(e.Message);
        }

        private void btnPath_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                // The returned name becomes the import source and is shown in txtFileName;
                // cancelling clears both to empty.
                lcmaxPosTranferfile = this.UploadFile();
                txtFileName.Text = lcmaxPosTranferfile;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void FillFirm()
        {
            // Runs from the constructor in every mode; the new client replaces whatever lodata
            // held.
            lodata = ServiceFactory.CreateUtilityServiceClient();
            lodata.GetFirmListForMaxPosCompleted += new EventHandler<GetFirmListForMaxPosCompletedEventArgs>(lodata_GetFirmListForMaxPosCompleted);
            lodata.GetFirmListForMaxPosAsync(null);
        }
        void lodata_TransferMaxPosLmtCompleted(object sender, TransferMaxPosLmtCompletedEventArgs e)
        {
            try
            {
                // Each reply decrements the counter before checking for an error, so failed
                // replies also count toward ending the batch.
                tnfirmcount--;
                if (e.Error != null)
                    mTransferError = e.Error;
                if (tnfirmcount == 0)
                {
                    // Only the final reply restores the loading state and the Import button.
                    base.IsLoading = false;
                    btnbasic.EnableButton(ButtonType.Import, true);
                    EnableDisable(true);
                    // An error from any reply is kept and checked here, and UserState is null
                    // because the calls pass null state.
                    if (DeCompressor.ErrorHandle(mTransferError))
                    {
                        MessageHelper.Show(e.UserState + " Uploaded Successfully", "Import");
                    }
                }
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void lodata_GetFirmListForMaxPosCompleted(object sender, GetFirmListForMaxPosCompletedEventArgs e)
        {
            try
            {
                List<Model.ListContainer> loDeCompressed = null;

                // Because && short-circuits, the result is unpacked only after ErrorHandle accepts
                // e.Error, and the combo is bound only if that unpacking succeeds.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loDeCompressed))
                {
                    // The firm list comes from the ListItem of the first container; CUSERFIRMCODE
                    // serves as both the display text and the value.
                    ccboFirm.ItemsSource = DeCompressor.Execute<List<Model.GetFirmMaster>>(loDeCompressed[0].ListItem);
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    ccboFirm.ValueMember = "CUSERFIRMCODE";

                    List<Model.GetFirmMaster> fi = (List<Model.GetFirmMaster>)ccboFirm.ItemsSource;
                    int rowctr = ccboFirm.Items.Count;

                    // Selects the entry whose code equals CurrentCompany.Firmnumber; with codes A,
                    // B, C and current firm B the index becomes 1, with no match nothing is
                    // selected, and with several matches the last one wins.
                    for (int i = 0; i <= (fi.Count) - 1; i++)
                    {
                        string lcOwnbranchaccashght = fi[i].CUSERFIRMCODE.ToString();
                        if (lcOwnbranchaccashght == CurrentCompany.Firmnumber)
                        {
                            ccboFirm.SelectedIndex = i;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        void lodata_FTMobileTradingCompleted(object sender, FenraTo.UtilityServiceProxy.FTMobileTradingCompletedEventArgs e)
        {
            // The handler detaches itself and clears loading before the try block, so the busy
            // state ends even if the work below throws.
            lodata.FTMobileTradingCompleted -= new EventHandler<FTMobileTradingCompletedEventArgs>(lodata_FTMobileTradingCompleted);
            base.IsLoading = false;
            try
            {
                List<Model.FTMobileTrading> lstTrades = new List<Model.FTMobileTrading>();
                // If ErrorHandle rejects the error or the result cannot be unpacked, the no-data
                // message is shown and the save prompt is skipped.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstTrades))
                {
                    grdftmobiletrade.ItemsSource = lstTrades;
                }
                else
                {
                    MessageHelper.Show("No Data found for criteria selected by you.");
                    return;
                }
                // The rows are already in the grid whatever the answer; Yes only adds saving the
                // returned zip.
                AppControls.ErrorWindow.Result lores = MessageHelper.Show("Do you want to Save ?"," ", AppControls.MsgBoxBtnType.YesNo);
                if(lores == ErrorWindow.Result.Yes)
                {
                    SaveFileDialog sav = new SaveFileDialog();
                    sav.DefaultExt = "*.zip";
                    sav.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                    // The zip name from the reply gets ".zip" appended to form the suggested file
                    // name.
                    sav.DefaultFileName = e.lozip.ZipName + ".zip";
                    if (sav.ShowDialog() == true)
                    {
                        // Writes the reply's ZipStream to the chosen file, then offers to open it
                        // with UnZipFileOpen once the user confirms.
                        System.IO.BinaryWriter lostrm = new System.IO.BinaryWriter(sav.OpenFile());
                        lostrm.Write(e.lozip.ZipStream);
                        lostrm.Close();
                        AppControls.ErrorWindow.Result lores1 = MessageHelper.Show("Zip file Downloaded Successfully", "Message", AppControls.MsgBoxBtnType.Ok);
                        if (lores1 == ErrorWindow.Result.Ok)
                            DeCompressor.UnZipFileOpen(sav.FileName);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
           
        }
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            // Clears loading, then opens the downloaded file with UnZipFileOpen only after the
            // user presses OK.
            base.IsLoading = false;
            AppControls.ErrorWindow.Result lores1 = MessageHelper.Show("File Downloaded Successfully", "Export Completed", AppControls.MsgBoxBtnType.Ok);
            if (lores1 == ErrorWindow.Result.Ok)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        private void basicButton_ImportClick()
        {
            ImportClick();
        }
        /// <summary>
        /// Sample File Download
        /// </summary>
        private bool CommandSampleFile()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Asks for the sample file of type lcFileTyp in pipe-delimited form and passes this
            // control as an argument; no completion handler is attached here.
            mOptionHistory.getSampleFilesAsync(lcFileTyp, "Pipe Delimited", this, null);
            return true;
        }
        private void basicButton_RefreshClick()
        {
            // Fixed name sent as an argument to the Offlinenettoonline call.
            lcVarFile = "Offlinenettoonline";
            // Check boxes become 0 or 1 flags; an unchecked or null state gives 0.
            int lnword = (nchkEntDate.IsChecked == true ? 1 : 0);
            int lnentField1 = (nchkConverttoonline.IsChecked == true ? 1 : 0);
            int lnentField2 = (nchkOnlymodified.IsChecked == true ? 1 : 0);
            // All three spin values are parsed in every mode, even though only brftmenu2873 sends
            // them; text that Convert.ToInt32 cannot parse throws here, and nothing in this method
            // catches it.
            int ntempid = Convert.ToInt32(spinTempid.Text);
            int ntempid2 = Convert.ToInt32(spinTempid2.Text);
            int ntempid3 = Convert.ToInt32(spinTempid3.Text);

            if (tcOptionName == "brftmenu2873")
            {
                // Only this branch sets the loading state here; both completion handlers clear it.
                base.IsLoading = true;
                lodata = ServiceFactory.CreateUtilityServiceClient();
                lodata.OfflinenettoonlineCompleted += new EventHandler<OfflinenettoonlineCompletedEventArgs>(lodata_OfflinenettoonlineCompleted);
                // Same arguments as the FTMobileTrading call plus the template ids and lcVarFile;
                // the completion handler is attached to this new client.
                lodata.OfflinenettoonlineAsync(ftmobiletra, ccboFirm.Text, lnword, dtxtStartDate.DateTime, dtxtEndDate.DateTime, cboVersionControl.Text, lnentField1, lnentField2, ntempid, lcVarFile,ntempid2,ntempid3, null);
            }
            else
            {
                lodata = ServiceFactory.CreateUtilityServiceClient();
                lodata.FTMobileTradingCompleted += new EventHandler<FTMobileTradingCompletedEventArgs>(lodata_FTMobileTradingCompleted);
                lodata.FTMobileTradingAsync(ftmobiletra, ccboFirm.Text, lnword, dtxtStartDate.DateTime, dtxtEndDate.DateTime, cboVersionControl.Text, lnentField1, lnentField2, null);
            }
        }

        void lodata_OfflinenettoonlineCompleted(object sender, OfflinenettoonlineCompletedEventArgs e)
        {
            try
            {
                List<Model.clsZipFile> loDeCompressed = null;
                List<Model.ListContainer> loDeCompressed_1 = null;
                List<Model.FTMobileTrading> lstTrades = null;
                SaveFileDialog sav = null;
                // The handler detaches itself from the shared client first, so a later refresh
                // does not run it twice.
                lodata.OfflinenettoonlineCompleted -= new EventHandler<OfflinenettoonlineCompletedEventArgs>(lodata_OfflinenettoonlineCompleted);
                base.IsLoading = false;
                loDeCompressed = null;
                loDeCompressed_1 = new List<Model.ListContainer>();
                // The result is read only when there is no error; otherwise loDeCompressed stays
                // null.
                if (e.Error == null)
                {
                    loDeCompressed = e.Result;
                }

                // Element 1 of the result holds the packed container list and element 0 the zip;
                // the short-circuit means element 1 is indexed only after ErrorHandle accepts
                // e.Error.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(loDeCompressed[1], out loDeCompressed_1))
                {
                    // A zip name containing "No Data Found" skips the save prompt, but the grid
                    // below is still filled from the containers.
                    if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                    {
                        ErrorWindow.Result dres = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                        if (dres == ErrorWindow.Result.Yes)
                        {
                            sav = new SaveFileDialog();
                            sav.DefaultExt = "*.zip";
                            sav.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                            // Unlike the FTMobileTrading handler, the zip name is used as the
                            // default file name without adding ".zip".
                            sav.DefaultFileName = e.Result[0].ZipName;
                            sav.FilterIndex = 1;
                            if (sav.ShowDialog() == true)
                            {
                                BinaryWriter lostrm = new BinaryWriter(sav.OpenFile());
                                lostrm.Write(e.Result[0].ZipStream);
                                lostrm.Close();
                                ErrorWindow.Result lores1 = MessageHelper.Show("Files saved successfully", "Saved Completed", AppControls.MsgBoxBtnType.Ok);
                                if (lores1 == ErrorWindow.Result.Ok)
                                    DeCompressor.UnZipFileOpen(sav.FileName);
                            }
                        }
                    }
                    // The grid is refreshed from the first container's ListItem whether or not the
                    // zip was saved.
                    lstTrades = DeCompressor.Execute<List<Model.FTMobileTrading>>(loDeCompressed_1[0].ListItem);
                    grdftmobiletrade.ItemsSource = lstTrades;
                }
               
            }
            catch (Exception ex)
            {
                // Loading is cleared on any exception so the screen does not stay busy.
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            AppControls.MessageHelper.Show(e.Message);
        }

        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // Raised only when something has subscribed; the sender and arguments are passed
                // on unchanged.
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                // Runs after the whole upload, giving back both the Import button and the path
                // button.
                btnbasic.EnableButton(ButtonType.Import, true);
                btnPath.IsEnabled = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ccboFirm_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Space opens the firm drop-down, but only while the combo can be edited.
            if (e.Key == System.Windows.Input.Key.Space && !ccboFirm.IsReadOnly)
            {
                ccboFirm.ShowPopup();
            }
        }

        public string GetTitle()
        {
            // The title follows the same three-way menu-name choice as the constructor.
            if (tcOptionName == "brftmenu2715")
            {
                return "FT Mobile Trading activation";
            }
            else if (tcOptionName == "brftmenu2873")
            {
                return "Offline to Online";
            }
            else
            {
                return "Max Position File";
            }
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return btnPath; }
        }

        public void Dispose()
        {
            // Detaches the date-box handler that only the filter modes attached; removing a
            // handler that was never added has no effect.
            nchkEntDate.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(nchkEntDate_EditValueChanged);
            if (lodata != null)
            {
                // Aborts only the most recent utility client, then removes its handlers so late
                // replies cannot reach this control.
                lodata.Abort();
                lodata.TransferMaxPosLmtCompleted -= new EventHandler<TransferMaxPosLmtCompletedEventArgs>(lodata_TransferMaxPosLmtCompleted);
                lodata.GetFirmListForMaxPosCompleted -= new EventHandler<GetFirmListForMaxPosCompletedEventArgs>(lodata_GetFirmListForMaxPosCompleted);
                lodata.FTMobileTradingCompleted -= new EventHandler<FTMobileTradingCompletedEventArgs>(lodata_FTMobileTradingCompleted);
                lodata = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            // Drops every external subscriber of UploadedSuccessfully.
            UploadedSuccessfully = null;
            if (ccboFirm != null)
            {
                ccboFirm.ValueMember = null;
                ccboFirm.DisplayMember = null;
                ccboFirm.ItemsSource = null;
                ccboFirm.KeyDown -= new System.Windows.Input.KeyEventHandler(ccboFirm_KeyDown);
                // After this point the named controls are null, so Dispose must be the last call;
                // any handler that ran afterwards and touched them would throw.
                ccboFirm = null;
            }
            // The version list is emptied before the reference is dropped, which also empties the
            // list still bound to cboVersionControl.
            if (mVersion != null)
                mVersion.Clear();
            mVersion = null;
            lcmaxPosTranferfile = string.Empty;
            mFirmdetails = null;
            tnfirmcount = 0;
            btnbasic = null;
            btnPath = null;
            layoutItems = null;
            lblFirm = null;
            lblNSETrf = null;
            lyoutTop = null;
            objDialog = null;
            prgrBar = null;
            txtFileName = null;
            UploadVar = null;
            lgTempid = null;
            liTempcat = null;
            spinTempid = null;
            lgTempid2 = null;
            liTempcat2 = null;
            spinTempid2 = null;
            lgTempid3 = null;
            liTempcat3 = null;
            spinTempid3 = null;
        }
    }
}
