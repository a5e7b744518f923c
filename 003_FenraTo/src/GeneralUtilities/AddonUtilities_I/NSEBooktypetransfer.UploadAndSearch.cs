/*
 * Handles the file-picking, upload, service-call and result side of a DevExpress WPF utility
 * control, with most behaviour chosen by the string in OptionName. The browse buttons call
 * UploadFile, which reads the chosen file, starts an Uploader and returns a name that the button
 * stores in a per-option field and text box. Okclick then sends that stored name to one of several
 * utility-service calls, creating a fresh client and hooking a completed handler before each call.
 * Each completed handler unhooks itself, clears IsLoading, unpacks the result with DeCompressor
 * and then fills a grid or saves a zip. A separate account search loads the client list into
 * mSearchBox and filters it by radio button.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Controls;
using FenraTo.UtilityServiceProxy;
using System.IO;
using Microsoft.Win32;
using DevExpress.Xpf.Editors;
using System.Data;
using FenraTo.SystemSupportProxy;
using FenraTo.DayToDayProxy;
using Model;

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    public partial class NSEBooktypetransfer : BaseControl
    {
        /// <summary>
        /// Receives the margin-pledge export and offers it as a zip file to save; a service error,
        /// a failed unpack or empty bytes end the method early.
        /// </summary>
        private void proxyday_getPoatoMarginPledgeCompleted(object sender, getPoatoMarginPledgeCompletedEventArgs e)
        {
            List<ListContainer> listContainer = new List<ListContainer>();
            try
            {
                // proxyday is a field, so the handler is removed first; every extra subscription
                // left in place would run this handler once more per completed call.
                proxyday.getPoatoMarginPledgeCompleted -= proxyday_getPoatoMarginPledgeCompleted;
                IsLoading = false;

                byte[] FileData = null;
                // ErrorHandle returning false means the call failed, and Execute returning false
                // means the result could not be unpacked; IsLoading has already been cleared for
                // both.
                if (!DeCompressor.ErrorHandle(e.Error) || !DeCompressor.Execute(e.Result, out listContainer))
                {
                    return;
                }
                // Only the first container's ListItem is used as the file content; any further
                // entries are ignored.
                if (listContainer.Count > 0) { FileData = listContainer[0].ListItem; }
                if (FileData == null || FileData.Length == 0)
                {
                    MessageHelper.Show("Export data does not exist"); return;
                }
                SaveFileDialog saveFileDialog1 = new SaveFileDialog();
                saveFileDialog1.DefaultExt = "*.Zip";
                saveFileDialog1.Filter = "All files (*.Zip)|*.Zip";

                // The suggested name is a fixed prefix, then whatever bllBase.getFileName()
                // returns, then ".zip".
                string lcFileName = "FileConversionForClientImport_" + bllBase.getFileName() + ".zip";
                saveFileDialog1.FileName = lcFileName;
                // Export is re-enabled before the dialog opens, so it stays enabled even if the
                // user cancels the save.
                crud.EnableButton(ButtonType.Export, true);

                if (saveFileDialog1.ShowDialog() == true)
                {
                    // OpenFile gives a writable stream for the chosen path; Close on the writer
                    // also closes that stream, so the bytes are flushed before the message
                    // appears.
                    BinaryWriter binaryWriter = new BinaryWriter(saveFileDialog1.OpenFile());
                    binaryWriter.Write(FileData);
                    binaryWriter.Close();

                    ErrorWindow.Result loResult = MessageHelper.Show("File Downloaded Successfully", "Download File", MsgBoxBtnType.OkCancel);
                    // Cancel in this OkCancel box opens the saved zip through
                    // DeCompressor.UnZipFileOpen, while OK only closes the box.
                    if (loResult == ErrorWindow.Result.Cancel) { DeCompressor.UnZipFileOpen(saveFileDialog1.FileName); }
                }
            }
            catch (Exception ex)
            {
                // Clears the busy indicator so the control is not left showing as loading after an
                // exception.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Completed event
        /// <summary>
        /// Handles the combined scrip-creation result, which Okclick requests for braddon32950 when
        /// chkCombinescripfile is checked. It clears gribsesecalloc, rebuilds gridObreTro's columns
        /// for the brImpindfile2926 layout and binds the rows.
        /// </summary>
        void loUtility_BSENseScripcreationCompleted(object sender, BSENseScripcreationCompletedEventArgs e)
        {
            IsLoading = false;
            gribsesecalloc.ItemsSource = null;
            btnbasic.EnableButton(ButtonType.Export, true);
            List<Model.Bsensescripimp> listContainer = new List<Model.Bsensescripimp>();

            // loUtilitySrv is replaced on every Okclick, so unhooking here keeps this handler off
            // the client object once its single result has arrived.
            loUtilitySrv.BSENseScripcreationCompleted -= loUtility_BSENseScripcreationCompleted;

            try
            {
                if (!DeCompressor.ErrorHandle(e.Error) || !DeCompressor.Execute(e.Result, out listContainer))
                { return; }
                GridColumnGenerator("brImpindfile2926");
                // An empty result leaves gridObreTro's current ItemsSource as it was, even though
                // its columns have just been regenerated.
                if (listContainer.Count > 0)
                {
                    gridObreTro.ItemsSource = listContainer;
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region method
        private void EnableDisable(bool p_Opt)
        {
            CboExch.IsEnabled = p_Opt;
        }
        /// <summary>
        /// Uses paraFileName when it is non-blank and skips the dialog; otherwise it shows
        /// objDialog. If the dialog is cancelled nothing is read and "" is returned. It returns the
        /// full path only for braddon32986; for other options only the file name is returned, so
        /// C:\data\pos.csv becomes pos.csv.
        /// </summary>
        public string UploadFile(string paraFileName = "")
        {
            string lcFileName = string.Empty;
            string FilePaths = string.Empty;
            objDialog.Filter = "(*.*)|*.*"; objDialog.Multiselect = false;
            if (!string.IsNullOrWhiteSpace(paraFileName) || objDialog.ShowDialog() == true)
            {
                // Writing the given name back into objDialog keeps objDialog.FileName current, and
                // btnPath_Click reads that property after this method returns.
                if (!string.IsNullOrWhiteSpace(paraFileName)) { objDialog.FileName = paraFileName; }
                lcFileName = objDialog.FileName;
                // For braddon32740 the full path is also kept in lcMainFileName, which Okclick
                // passes to physicalflagAsync, and the result grid is emptied.
                if (OptionName == "braddon32740")
                {
                    lcMainFileName = objDialog.FileName;
                    gridObreTro.ItemsSource = null;
                }
                FilePaths = objDialog.FileName;
                // ReadAllBytes throws on a missing or locked file before IsLoading is set; the
                // exception reaches the calling click handler's catch block, which logs it.
                byte[] lbFileData = System.IO.File.ReadAllBytes(lcFileName);
                IsLoading = true;
                UploadVar = new Uploader(FilePaths, lbFileData);
                // A new Uploader is built on every call and both handlers are attached to it; the
                // error handler detaches itself when it runs.
                UploadVar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.StartUpload();
            }

            if (OptionName == "braddon32986") { return FilePaths; }
            else { return System.IO.Path.GetFileName(FilePaths); }
        }
        /// <summary>
        /// Requires lcNseTranferfile to be set first, which happens in btnPath_Click's default
        /// branch. It then branches on OptionName and, in each branch, creates a fresh utility
        /// client and hooks its completed handler before the async call so the result cannot be
        /// missed.
        /// </summary>
        private void Okclick()
        {
            if (string.IsNullOrWhiteSpace(lcNseTranferfile)) { MessageHelper.Show("Please Select file"); return; }

            if (OptionName == "braddon32740")
            {
                IsLoading = true;
                loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                loUtilitySrv.physicalflagCompleted += new EventHandler<physicalflagCompletedEventArgs>(loUtilitySrv_physicalflagCompleted);
                // The uploaded file name and the full local path saved by UploadFile are both sent
                // to the service.
                loUtilitySrv.physicalflagAsync(lcNseTranferfile, lcMainFileName);
            }
            else if (OptionName == "brPersonalAd2778" || OptionName == "braddon32807" || (OptionName == "braddon32950" && chkCombinescripfile.IsChecked == false) || OptionName == "braddon32951" || OptionName == "braddon32989")
            {
                DateTime ldtTransDate;
                // These three options take the date from dtTransDatemg, and all other options in
                // this branch use the current time. For braddon32951 the exchange combo's text
                // replaces lcBSExmlFile as the second argument.
                if (OptionName == "braddon32950" || OptionName == "braddon32951" || OptionName == "braddon32989")
                {
                    ldtTransDate = dtTransDatemg.DateTime;
                    if (OptionName == "braddon32951") { lcBSExmlFile = cbcExchange.Text; }
                }
                else { ldtTransDate = DateTime.Now; }
                string lcSegmentRes = ccboSegmentRe.Text;
                IsLoading = true;
                loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                loUtilitySrv.TransferNseBooktypeCompleted += new EventHandler<TransferNseBooktypeCompletedEventArgs>(lodata_TransferNseBooktypeCompleted);
                // The third and sixth arguments are always "", and the fourth is always 0 from
                // this branch.
                loUtilitySrv.TransferNseBooktypeAsync(lcNseTranferfile, lcBSExmlFile, "", 0, OptionName, "",ldtTransDate, lcSegmentRes);
            }
            else if (OptionName == "braddon32950" && chkCombinescripfile.IsChecked == true)
            {
                // This branch is reached only for braddon32950 with the checkbox ticked, so the
                // last argument is always "Y" here. The contract flag is sent as the string "true"
                // only when cboContract.Text is exactly "Contract".
                loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                loUtilitySrv.BSENseScripcreationCompleted += new EventHandler<BSENseScripcreationCompletedEventArgs>(loUtility_BSENseScripcreationCompleted);
                loUtilitySrv.BSENseScripcreationAsync(lcNseTranferfile, cboContract.Text == "Contract" ? "true" : "false", OptionName, dtTransDatemg.DateTime ,chkCombinescripfile.IsChecked == true ? "Y" : "N");
            }
            else if (OptionName == "braddon32987")
            {
                // Stops when IsSpanExchangeSelected returns false. The selected item is then read
                // as ExchSpanMarginSC, and its exchange code and operation are trimmed and
                // upper-cased, so " nse " is sent as "NSE".
                if (!IsSpanExchangeSelected()) return;
                string lcexchcode = ((cbcExchange.SelectedItem as ExchSpanMarginSC).EXCHCODE.Trim()).ToUpper();
                string lcoperation = ((cbcExchange.SelectedItem) as ExchSpanMarginSC).OPERATION.Trim().ToUpper();
                IsLoading = true;
                // The provisional-margin checkbox is sent as an int, 1 when ticked and 0
                // otherwise, including when its state is null.
                int lcProvMarg = chkProvMarg.IsChecked == true ? 1 : 0;
                loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                loUtilitySrv.GetObreTroLienDetailsCompleted += new EventHandler<GetObreTroLienDetailsCompletedEventArgs>(lodata_GetObreTroLienDetailsCompleted);
                loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, dtTransDatemg.DateTime, lcoperation, lcexchcode, lcProvMarg);
            }

            else
            {
                // Fallback for every other option: the current time, blank operation and exchange,
                // and a provisional-margin value fixed at 1.
                IsLoading = true;
                loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                loUtilitySrv.GetObreTroLienDetailsCompleted += new EventHandler<GetObreTroLienDetailsCompletedEventArgs>(lodata_GetObreTroLienDetailsCompleted);
                loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, DateTime.Now, "", "", 1);
            }

        }
        /// <summary>
        /// Sets up the account search grid from parallel pipe-delimited strings, where position n
        /// in each string describes column n. All six strings must therefore hold the same number
        /// of entries, five here. Any error is shown in a message box rather than logged.
        /// </summary>
        private void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                string lcColheaderC = "Account Code|Account Name|Terminal Code|Branch Code|Pan number";
                // These binding paths are properties of getClientlisttable, which
                // mSearchBox_SearchDone reads as OOWNCODE and FIBSACCT.
                string lcbindingC = "OOWNCODE|FIBSACCT|CTERMINALID|BRCODE|PANNumber";
                string lcAllowSortC = "Y|Y|Y|Y|Y";
                string lcColWidthC = "100|250|120|100|120";
                string lcColAlignmentC = "C|C|C|C|C";
                string lcNumformatC = "N|N|N|N|N";

                grdColumnGenerate.Generate(lcColheaderC, lcbindingC, lcAllowSortC,
                                                        lcColWidthC, lcColAlignmentC, lcNumformatC, mSearchBox.GridControl);

                lcColheaderC = null; lcbindingC = null; lcAllowSortC = null; lcColWidthC = null;
                lcColAlignmentC = null; lcNumformatC = null;
            }
            catch (Exception ex)
            {
               MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region events
        private void btnPath2_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Both branches show the returned name in txtFileName1; only the field that
                // receives it changes with the option.
                if (OptionName == "brAddonUtili1544") { lcNseReportFile = this.UploadFile(""); txtFileName1.Text = lcNseReportFile; }
                else { lcAutoposFile = this.UploadFile(""); txtFileName1.Text = lcAutoposFile; }
                // BeginInvoke queues the focus change to run after this click handler returns,
                // rather than setting focus while the handler is still running.
                Dispatcher.BeginInvoke(() => { CboExch.Focus(); });
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        private void btnPath3_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Chained assignment: the returned name goes to tcFobgfile and is also shown in
                // txtFoObliga.
                txtFoObliga.Text = tcFobgfile = this.UploadFile("");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void actCtrl_Loaded(object sender, RoutedEventArgs e)
        {
        }
        /// <summary>
        /// Space opens the combo's popup, but only while the combo is enabled.
        /// </summary>
        private void cboExch_keydown(object sender, KeyEventArgs e)
        { if (e.Key == Key.Space && CboExch.IsEnabled) { CboExch.ShowPopup(); } }
        private void cboSegment_keydown(object sender, KeyEventArgs e)
        { if (e.Key == Key.Space && CboSegment.IsEnabled) { CboSegment.ShowPopup(); } }
        void basicButton_ImportClick()
        {
            ImportClick();
        }
        /// <summary>
        /// Routes the chosen file to a different field and text box depending on OptionName; the
        /// default branch fills lcNseTranferfile, which Okclick requires.
        /// </summary>
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                string lcPath = this.UploadFile();
                if (OptionName == "brSEBIInspec2993") { lcSegresponsefile = lcPath; txtFileName2.Text = lcSegresponsefile; }
                else if (OptionName == "braddonpart21783") { lcExistingposFile = lcPath; txtFileName.Text = lcExistingposFile; }
                else if (OptionName == "brAddonUtili1544") { lcNseAuctionFile = lcPath; txtFileName.Text = lcNseAuctionFile; }
                else
                {
                    lcNseTranferfile = lcPath; txtFileName2.Text = lcNseTranferfile;
                    if (OptionName == "brImpindfile2961") { btnbasic.EnableButton(ButtonType.Export, true); }
                    // The extension check is a case-sensitive substring test on the full path, so
                    // "a.CSV" triggers the warning. The file is still kept after the warning.
                    if (OptionName == "braddon32990"){ if (!objDialog.FileName.Contains(".csv")){MessageHelper.Show("Please Insert CSV File");}}
                }
                // These options enable Export once a file is chosen, whichever field received it.
                if (OptionName == "brImpindfile2902" || OptionName == "brImpindfile2955" || OptionName == "brSEBIInspec2993") { btnbasic.EnableButton(ButtonType.Export, true); }

                // brSEBIInspec2993 leaves CboExch as it is; every other option enables it and
                // moves focus to it.
                if (OptionName != "brSEBIInspec2993")
                {
                    CboExch.IsEnabled = true;
                    Dispatcher.BeginInvoke(() => { CboExch.Focus(); });
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Stores the BSE file name, which Okclick passes as the second service argument unless
        /// braddon32951 replaces it with the exchange text.
        /// </summary>
        private void btnPathBSE_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                string lcPath = this.UploadFile();
                lcBSExmlFile = lcPath; txtBSEFile.Text = lcBSExmlFile;
                CboExch.IsEnabled = true;
                Dispatcher.BeginInvoke(() => { CboExch.Focus(); });

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Stores the CSV file name in lcCSVxmlFile, then enables and focuses CboExch like the
        /// other browse buttons.
        /// </summary>
        private void btnPathCSV_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                string lcPath = this.UploadFile();
                lcCSVxmlFile = lcPath; txtCSVFile.Text = lcCSVxmlFile;
                CboExch.IsEnabled = true;
                Dispatcher.BeginInvoke(() => { CboExch.Focus(); });
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // The busy flag is cleared whatever the item state is; the Uploaded check compares the
            // state's name as text, and its branch is empty.
            IsLoading = false;
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
            }
        }
        private void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            // Unhooks from the current Uploader, then shows the upload error message.
            UploadVar.UploadError -= UploadVar_UploadError;
            MyMessageHelper.ShowError(e.Message);
        }
        
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Forwards the completion to the mfh delegate when one is assigned; exceptions thrown from
        /// the delegate are logged here.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (mfh != null)
                {
                    mfh(sender, e);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When a settlement is chosen, its display value replaces the editor text, and its group
        /// code, operation and permitted segments are copied into fields. Nothing changes if there
        /// is no selection or the text is blank.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leExchBookType.SelectedItem != null && !string.IsNullOrWhiteSpace(leExchBookType.Text))
            {
                _SelectedSettlement = (leExchBookType.SelectedItem as getSettlementMaster)._EXCHGRPVal;
                leExchBookType.Text = _SelectedSettlement;
                lcGroupCode = (leExchBookType.SelectedItem as getSettlementMaster).GROUPCODE;
                lcExchOperation = (leExchBookType.SelectedItem as getSettlementMaster).OPERATION;
                lcSegmentPermitted = (leExchBookType.SelectedItem as getSettlementMaster).SEGMENTPERMITTED;
            }

        }

        private void chkcorpact_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Ticking chkcorpact disables Export and shows a message; unticking enables Export
            // again.
            if (chkcorpact.IsChecked == true) { MessageHelper.Show("File not provided"); btnbasic.EnableButton(ButtonType.Export, false); }
            else { btnbasic.EnableButton(ButtonType.Export, true); }
        }
        /// <summary>
        /// Acts only on typed input and is skipped entirely for brImpindfile2902; flag is set
        /// before any check. brImpindfile2901 and brImpindfile2916 get only the empty-date check.
        /// Other options reload settlements through CallSettlement when none is loaded or none
        /// matches the date.
        /// </summary>
        private void dtTransDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (OptionName == "brImpindfile2902") { return; }
                flag = true;
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
                {
                    if (String.IsNullOrEmpty(dtTransDate.Text))
                    {
                        MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", dtTransDate);
                        return;
                    }
                    if (OptionName != "brImpindfile2901" && OptionName != "brImpindfile2916")
                    {
                        if (leExchBookType.ItemsSource != null)
                        {
                            // The cast requires ItemsSource to be a List<getSettlementMaster>; any
                            // other type throws, and the catch below logs it.
                            List<getSettlementMaster> loTemp = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                            int Count;
                            // Counts loaded settlements whose OP_DATE equals the typed date and
                            // whose group is NM, NN or RN; a count of 0 reloads the list and
                            // clears the current selection.
                            Count = (from p in loTemp
                                     where p.OP_DATE == dtTransDate.DateTime.Date && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")
                                     select p
                                     ).Count();
                            if (Count == 0)
                            {
                                CallSettlement();
                                leExchBookType.EditValue = null;
                            }
                        }
                        else { CallSettlement(); }
                    }


                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Starts the asynchronous client-list fetch, using the editor's Name as the argument, then
        /// opens the dialog at once with its loading panel showing until the result arrives.
        /// </summary>
        private void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getClientListCompleted += new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);

            mClient.getClientListAsync(((MySearchEdit)sender).Name);
            Searchrecord();
        }

        private void Searchrecord()
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            // The radio handler is added each time the dialog opens; mSearchBox_Closed removes it,
            // which keeps it from stacking up.
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// The radio button's content is the filter: "All" shows listClient unchanged; any other
        /// text keeps rows whose FIBSACCT contains it, case-sensitively, so "A" keeps "ABC Ltd" but
        /// not "abc ltd".
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mSearchBox.GridControl.ItemsSource = null;
                string lcFilter = ((RadioButton)sender).Content.ToString();
                if (lcFilter.Equals("All"))
                {
                    lcFilter = string.Empty;
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = listClient;
                }
                else
                {
                    var Result = new List<getClientlisttable>();
                    Result =  listClient.Where(p => p.FIBSACCT.Contains(lcFilter)).ToList();
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = Result;
                    Result = null;
                }
                lcFilter = null;
            }
            catch (Exception ex)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unhooks itself, clears both loading indicators, then replaces listClient with the
        /// unpacked result and binds it; an error or failed unpack returns before binding.
        /// </summary>
        private void mClient_getClientListCompleted(object sender, FenraTo.SystemSupportProxy.getClientListCompletedEventArgs e)
        {
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            mClient.getClientListCompleted -= mClient_getClientListCompleted;
            listClient = new List<getClientlisttable>();
            if (!DeCompressor.ErrorHandle(e.Error) || !DeCompressor.Execute(e.Result, out listClient)) { return; }
            mSearchBox.ItemsSource = listClient;
        }

        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    // If no row is selected, loDummy is null and the next line throws; the catch
                    // logs the exception and the dialog stays open.
                    getClientlisttable loDummy = mSearchBox.GridControl.SelectedItem as getClientlisttable;
                    ctxtFromClient.Text = loDummy.OOWNCODE;
                    txtAccName.Text = loDummy.FIBSACCT;
                    mSearchBox.Hide();
                    completedWork = false;
                    loDummy = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removes both handlers, then adds SearchDone again, so exactly one SearchDone
        /// subscription remains for the next search; Searchrecord adds RadioButtonChecked again
        /// when the dialog is reopened.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= mSearchBox_SearchDone;
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        private void ctxtFromClient_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        #endregion
    }


   
}
