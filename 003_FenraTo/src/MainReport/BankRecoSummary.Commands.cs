/*
 * Code-behind commands for a report screen whose behaviour branches throughout on the string
 * tcOption. CrudNavigation binds the toolbar buttons to the handlers below. Per-option default
 * settings travel as a serialized BankRecoSummarysetting: CommandSaveSetting copies control values
 * into the _bankreco field and stores it, and GetFormDefaultSettings loads it back through
 * Assignsetting. CommandSave either calls the report service directly or first serializes,
 * compresses and uploads the grid rows, then calls the service from the upload-completed handler.
 * ExportClick and CommandLink share one export path that feeds a service call or a file download.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Xml.Linq;
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.MainReportProxy;
using Model;
using ServerSerialization;
using System.Configuration;
using DevExpress.Xpf.Docking;
using Serialization;
using DevExpress.Xpf.Bars;
using System.Windows.Controls;
using DevExpress.Xpf.Charts;
using FenraTo.LDErrorWriter;
using DevExpress.DataProcessing;
using System.Reflection;
using System.Diagnostics;
using TalteTra;
using DevExpress.Xpf.Printing;
using System.Collections.Concurrent;

namespace FenraTo.MainReport
{
    public partial class BankRecoSummary : BaseControl, IBaseControl
    {
        private void CrudNavigation()
        {
            // Each toolbar slot expects a Func<bool>, so these lambdas wrap the void handlers and
            // always report true. The settings, save and link slots below use methods that return
            // their own bool.
            BtnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            BtnBasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            BtnBasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
            BasicButtons.OkFunc = () => { BasicButtons_OkClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
            BtnBasic.ExportFunc = () => { ExportClick(); return true; };
            BtnBasic.SettingsFunc = CommandSaveSetting;
            BtnBasic.SaveFunc = CommandSave;
            BtnBasic.LinkFunc = CommandLink;
        }

        #region Saved Defualt Setting Of Optins

        /// <summary>
        /// Get Form Setting
        /// </summary>
        private void GetFormDefaultSettings()
        {
            byte[] FormData = null;
            // Only these four options read saved defaults here. For any other option FormData
            // stays null and no control is changed.
            if (tcOption == "brSEBIInspec2632")
            {
                FormData = new CommonAsyncMethods().GetFormDefaultParam("SEBIInspec2632", 1);

            }
            else if (tcOption == "brInspection2970")
            {
                FormData = new CommonAsyncMethods().GetFormDefaultParam("Inspection2970", 1);
            }
            else if (tcOption == "brSEBIInspec2633")
            {
                FormData = new CommonAsyncMethods().GetFormDefaultParam("SEBIInspec2633", 1);
            }
            else if (tcOption == "brSegregatio2996")
            {
                FormData = new CommonAsyncMethods().GetFormDefaultParam("Segregatio2996", 1);
            }
            if (FormData != null && FormData.Length > 0)
            {
                // The stored bytes are deserialized twice: the outer call must yield a byte[], and
                // that inner array is deserialized again into the settings object before its
                // values are pushed onto the controls.
                BankRecoSummarysetting setbkrecosub = (BankRecoSummarysetting)Serialization.Server.Deserialize(Serialization.Server.Deserialize(FormData) as byte[]);
                Assignsetting(setbkrecosub);
            }
        }

        /// <summary>
        /// Align Details 
        /// </summary>
        /// <param name="_bankreco"></param>
        private void Assignsetting(BankRecoSummarysetting _bankreco)
        {

            // The same four options as in GetFormDefaultSettings. Any other option ignores the
            // passed settings, so calling this for another screen changes nothing.
            if (tcOption == "brSEBIInspec2632" || tcOption == "brSEBIInspec2633" || tcOption == "brInspection2970" || tcOption == "brSegregatio2996")
            {
                // The six common flags are restored for all four options. CommandSaveSetting,
                // however, updates them only for options other than brSegregatio2996.
                chkinclMarg.IsChecked = _bankreco.nincludemarginacc ? true : false;
                chkRecoBal.IsChecked = _bankreco.nimportedbankbal ? true : false;
                chkInclBen.IsChecked = _bankreco.nincludecashvarmargin ? true : false;
                chkInclExAs.IsChecked = _bankreco.nincludeexas ? true : false;
                chkExclCUST.IsChecked = _bankreco.nexcludecustodian ? true : false;
                chkExclPro.IsChecked = _bankreco.nexcludeproclients ? true : false;
                // These seven allocation flags exist only on the brSegregatio2996 screen, which is
                // the only option whose save path writes them.
                if (tcOption == "brSegregatio2996")
                {
                    chkCashinclMarg.IsChecked = _bankreco.tcCashinclMarg ? true : false;
                    chkUseAgrNo.IsChecked = _bankreco.tcUseAgrNo ? true : false;
                    chkIgSubbrok.IsChecked = _bankreco.tcIgSubbrok ? true : false;
                    chkBodallocation.IsChecked = _bankreco.tcBodallocation ? true : false;
                    chkViewOnlyAlloc.IsChecked = _bankreco.tcViewOnlyAlloc ? true : false;
                    chkAutoPropFundAlloc.IsChecked = _bankreco.tcAutoPropFundAlloc ? true : false;
                    chkCorpVal.IsChecked = _bankreco.tcAllocationasperCCFile ? true : false;
                }
                // The extra flag applies only to options 2632 and 2970, matching the same
                // condition on the save side.
                if (tcOption == "brSEBIInspec2632" || tcOption == "brInspection2970")
                    chkmg13var.IsChecked = _bankreco.nmg13var ? true : false;

                // Every pass of the loop assigns the same value, so the combo text ends up as the
                // whole saved selection string followed by one semicolon.
                if (_bankreco.cboselection != null)
                {
                    foreach (var a in _bankreco.cboselection)
                    {
                        cboselect.Text = _bankreco.cboselection + ";";
                    }
                }
                if (_bankreco.cexch != null)
                {
                    cboExch.Text = _bankreco.cexch;
                }

                if (_bankreco.cmainexch != null)
                {
                    cboExchange.Text = _bankreco.cmainexch;
                }

                if (_bankreco.firmselection != null)
                {
                    cbcFirm.Text = _bankreco.firmselection + ",";
                }

                chkDaytodayPled.IsChecked = _bankreco.nDaytodayPled ? true : false;
                chkIncCash.IsChecked = _bankreco.nIncCash ? true : false;
                chkIncClin.IsChecked = _bankreco.nIncClin ? true : false;
                chkBentoPooldt.IsChecked = _bankreco.nBentoPooldt ? true : false;

                // DateSetting is written by CommandSaveSetting as four pipe-separated dates:
                // recon|market|from|end. Index 0, the recon date, is not restored. Only indexes 1
                // to 3 go back into their pickers.
                if (_bankreco.DateSetting != null)
                {
                 
                    string[] lcDateSetting = _bankreco.DateSetting.Split('|');
                    // Fewer than four parts, for example an old or truncated value "a|b", leaves
                    // all three date pickers unchanged instead of indexing past the array.
                    if (lcDateSetting.Count() >= 4)
                    {
                        Helper.DateAssign(dtxtMkt, lcDateSetting[1]);
                        Helper.DateAssign(dtFrom, lcDateSetting[2]);
                        Helper.DateAssign(dtEnd, lcDateSetting[3]);
                    }
                }

                string tcoption = tcOption;
                if (tcOption == "brSEBIInspec2632" || tcOption == "brInspection2970" || tcOption == "brSegregatio2996")
                    BaseControl.DisableCtrl(this, _bankreco.DisableCtrl, tcoption, "dtxtRecon");
                else if (tcOption == "brSEBIInspec2633")
                {
                    // Option 2633 passes the same control-name list as the other three, plus the
                    // two exchange combos.
                    BaseControl.DisableCtrl(this, _bankreco.DisableCtrl, tcoption, "dtxtRecon,cboExch,cboExchange");
                }
                // A chained assignment sets all six common checkboxes to the same enabled state,
                // the inverse of the saved DisableCtrl flag. The next line makes the selection
                // combo read-only under the same flag.
                chkinclMarg.IsEnabled = chkRecoBal.IsEnabled = chkInclBen.IsEnabled = chkInclExAs.IsEnabled = chkExclCUST.IsEnabled = chkExclPro.IsEnabled = !_bankreco.DisableCtrl;
                cboselect.IsReadOnly = _bankreco.DisableCtrl;
            }
        }

        /// <summary>
        /// Common Command for SaveORDelete
        /// </summary>
        private bool CommandSaveSetting()
        {
            // Returns true only when the user answers Yes and the settings are saved. No deletes
            // the stored default and Cancel does nothing, and both of these return false, as does
            // any option outside these four.
            if (tcOption == "brSEBIInspec2632" || tcOption == "brSEBIInspec2633" || tcOption == "brInspection2970" || tcOption == "brSegregatio2996")
            {
                if (tcOption == "brSEBIInspec2633")
                {
                    // Only option 2633 records an option-history entry. It goes out before the
                    // confirmation dialog, so it is sent even when the user then cancels.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - BSE Clients Fund Securities Balance - Save Settings Click, Transaction As On Date: " + dtxtRecon.DateTime.ToString("dd/MM/yyyy"), 2633);
                }
                AppControls.ErrorWindow.Result choice = AppControls.MessageHelper.Show("Do you want to Save ?", "", AppControls.MsgBoxBtnType.YesNoCancel);
                if (choice == AppControls.ErrorWindow.Result.Yes)
                {
                    // For brSegregatio2996 only the allocation flags are copied. The common flags,
                    // combos and pledge flags in _bankreco keep whatever values they already held.
                    if (tcOption == "brSegregatio2996")
                    {
                        _bankreco.tcAllocationasperCCFile = chkCorpVal.IsChecked == true ? true : false;
                        _bankreco.tcCashinclMarg = chkCashinclMarg.IsChecked == true ? true : false;
                        _bankreco.tcUseAgrNo = chkUseAgrNo.IsChecked == true ? true : false;
                        _bankreco.tcBodallocation = chkBodallocation.IsChecked == true ? true : false;
                        _bankreco.tcViewOnlyAlloc = chkViewOnlyAlloc.IsChecked == true ? true : false;
                        _bankreco.tcAutoPropFundAlloc = chkAutoPropFundAlloc.IsChecked == true ? true : false;
                        _bankreco.tcIgSubbrok = chkIgSubbrok.IsChecked == true ? true : false;
                    }
                    else
                    {
                        _bankreco.nincludemarginacc = chkinclMarg.IsChecked == true ? true : false;
                        _bankreco.nimportedbankbal = chkRecoBal.IsChecked == true ? true : false;
                        _bankreco.nincludecashvarmargin = chkInclBen.IsChecked == true ? true : false;
                        _bankreco.nincludeexas = chkInclExAs.IsChecked == true ? true : false;
                        _bankreco.nexcludecustodian = chkExclCUST.IsChecked == true ? true : false;
                        _bankreco.nexcludeproclients = chkExclPro.IsChecked == true ? true : false;
                        if (tcOption == "brSEBIInspec2632" || tcOption == "brInspection2970")
                            _bankreco.nmg13var = chkmg13var.IsChecked == true ? true : false;

                        if (!string.IsNullOrWhiteSpace(cboselect.Text))
                        {
                            // Each selected item's Str1 plus a semicolon is appended to whatever
                            // cboselection already holds. With items "A" and "B" on an empty value
                            // the result is "A;B;".
                            for (int i = 0; i <= cboselect.SelectedItems.Count - 1; i++)
                            {
                                _bankreco.cboselection += (cboselect.SelectedItems[i] as tblld).Str1.ToString() + ";";
                            }
                        }

                        // Blank combo text leaves the previous value in _bankreco, so clearing a
                        // combo does not clear its saved setting.
                        if (!string.IsNullOrWhiteSpace(cboExch.Text))
                        {
                            _bankreco.cexch = cboExch.Text;
                        }

                        if (!string.IsNullOrWhiteSpace(cboExchange.Text))
                        {
                            _bankreco.cmainexch = cboExchange.Text;
                        }

                        if (!string.IsNullOrWhiteSpace(cbcFirm.Text))
                        {
                            _bankreco.firmselection = cbcFirm.Text;
                        }

                        _bankreco.nDaytodayPled = chkDaytodayPled.IsChecked == true ? true : false;
                        _bankreco.nIncCash = chkIncCash.IsChecked == true ? true : false;
                        _bankreco.nIncClin = chkIncClin.IsChecked == true ? true : false;
                        _bankreco.nBentoPooldt = chkBentoPooldt.IsChecked == true ? true : false;
                    }
                    // All four pickers are formatted into the pipe-separated string. Assignsetting
                    // reads positions 1 to 3 back and skips position 0.
                    _bankreco.DateSetting = string.Format("{0}|{1}|{2}|{3}", Helper.DateFormat(dtxtRecon), Helper.DateFormat(dtxtMkt), Helper.DateFormat(dtFrom), Helper.DateFormat(dtEnd));
                    byte[] _uMultiSetting = ServerSerialization.Client.Serialize(_bankreco);
                    // The storage key is the option name without its "br" prefix, the same key
                    // GetFormDefaultSettings reads and the No branch deletes.
                    if (tcOption == "brSEBIInspec2632")
                        new CommonAsyncMethods().SaveDefSetting("SEBIInspec2632", _uMultiSetting);
                    else if (tcOption == "brInspection2970")
                        new CommonAsyncMethods().SaveDefSetting("Inspection2970", _uMultiSetting);
                    else if (tcOption == "brSEBIInspec2633")
                        new CommonAsyncMethods().SaveDefSetting("SEBIInspec2633", _uMultiSetting);
                    else if (tcOption == "brSegregatio2996")
                        new CommonAsyncMethods().SaveDefSetting("Segregatio2996", _uMultiSetting);
                    return true;
                }
                else if (choice == AppControls.ErrorWindow.Result.No)
                {
                    if (tcOption == "brSEBIInspec2632")
                    {
                        new CommonAsyncMethods().DeleteeDefSetting("SEBIInspec2632");
                    }
                    else if (tcOption == "brInspection2970")
                    {
                        new CommonAsyncMethods().DeleteeDefSetting("Inspection2970");
                    }

                    else if (tcOption == "brSEBIInspec2633")
                    {
                        new CommonAsyncMethods().DeleteeDefSetting("SEBIInspec2633");
                    }
                    else if (tcOption == "brSegregatio2996")
                        new CommonAsyncMethods().DeleteeDefSetting("Segregatio2996");
                }

            }
            return false;
        }

        #endregion Saved Defualt Setting Of Optins

        #region Save
        /// <summary>
        /// Uploads the grid details and saves them
        /// </summary>
        private bool CommandSave()
        {
            // IsLoading is cleared on each early exit below. On the upload path it stays set after
            // this method returns, because the upload completes asynchronously.
            base.IsLoading = true;
            double closingMember = 0;
            // If the label content does not parse as a number, TryParse leaves closingMember at 0,
            // which passes the negative check.
            double.TryParse(Convert.ToString(ctxtCroc_4.Content), out closingMember);
            // Only a negative closing member on option 2975 stops the save. A zero or positive
            // value falls through to the upload branch.
            if (tcOption.Equals("brSegregatio2975") && closingMember < 0)
            {
                base.IsLoading = false;
                AppControls.MessageHelper.Show("Closing Member cannot be less then zero");
                return true;
            }
            else if (tcOption.Equals("brSegregatio2980"))
            {
                // Option 2980 skips the upload and sends the current _ModParam straight to the
                // service with the "Save" action. The handler is attached on every call.
                mClient.getBankrecoSummaryDetailsCompleted += new EventHandler<getBankrecoSummaryDetailsCompletedEventArgs>(mClient_getBankrecoSummaryDetailsCompleted);
                mClient.getBankrecoSummaryDetailsAsync(_ModParam, "Save");
                return true;
            }
            else
            {
                byte[] serializedData;
                // Option 2996 saves the allocation rows from gridtotalcashandFDBG and refuses when
                // that grid has no source. Every other option saves the grdDynamic rows as
                // BankrecoSummarySC.
                if (tcOption.Equals("brSegregatio2996"))
                {
                    List<CommonSegregationallocation> allocationList = new List<CommonSegregationallocation>();
                    if (gridtotalcashandFDBG.ItemsSource != null)
                        allocationList = (List<CommonSegregationallocation>)gridtotalcashandFDBG.ItemsSource;
                    else
                    {
                        AppControls.MessageHelper.Show("Details does not exist for save");
                        base.IsLoading = false;
                        return false;
                    }
                    serializedData = ServerSerialization.Client.Serialize(allocationList);
                }
                else
                {
                    List<BankrecoSummarySC> summaryList = (List<BankrecoSummarySC>)grdDynamic.ItemsSource;
                    serializedData = ServerSerialization.Client.Serialize(summaryList);
                }
                byte[] compressedData = DeCompressor.GetCompressedByteArray(serializedData);
                Random random = new Random();
                // The file name is a random number from 1 to 999999 followed by the UTC time of
                // day with colons and dots removed. For example, 4821 at 10:15:30.1234567 gives
                // "48211015301234567.txt".
                string uploadFileName = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                // The same name is placed in _ModParam, so the service call made after the upload
                // can refer to the uploaded file.
                _ModParam.tcCsvName = uploadFileName;
                objUploader = new Uploader(uploadFileName, compressedData);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
                return true;
            }
        }

        /// <summary>
        /// Clears the busy state and shows the uploader's message. It also detaches itself, so a
        /// later CommandSave, which builds a new Uploader, starts with a single subscription.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            base.IsLoading = false;
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            AppControls.MessageHelper.Show(e.Message);
        }

        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Detached first so that the handler runs at most once for this uploader, whatever the
            // outcome below.
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                // The state is compared as text. Any state other than "Uploaded" clears the busy
                // flag and reports failure without calling the service.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    // For 2996 the service is called under the option name with a "save" suffix.
                    // This changes _ModParam.tcOption itself, not a copy, so later calls that
                    // reuse _ModParam carry the suffixed name.
                    if (tcOption.Equals("brSegregatio2996"))
                        _ModParam.tcOption = "brSegregatio2996save";
                    mClient.getBankrecoSummaryDetailsCompleted += new EventHandler<getBankrecoSummaryDetailsCompletedEventArgs>(mClient_getBankrecoSummaryDetailsCompleted);
                    mClient.getBankrecoSummaryDetailsAsync(_ModParam, "Save");
                }
                else
                {
                    base.IsLoading = false;
                    AppControls.MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception ex)
            {
                // Exceptions are logged by message, stack trace and method name and are not shown
                // to the user. The busy flag is cleared so the screen does not stay locked.
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Link
        private bool CommandLink()
        {
            // The exchange combo text plus "Api" is appended to the option name sent to the
            // service. For example, text "ABC" on option brSegregatio2978 sends
            // "brSegregatio2978ABCApi".
            ExportClick(ccboExchOpApi.Text + "Api");
            return true;
        }
        #endregion
        /// <summary>
        /// Process For Exporting
        /// </summary>
        private void ExportClick(string Apicall = "")
        {
            // The direct Export button passes no suffix, so only the Link button produces the Api
            // variants of these four options.
            if (tcOption == "brSEBIInspec2870" || tcOption.Equals("brSegregatio2978") || tcOption.Equals("brSegregatio2991") || tcOption.Equals("brSegregatio2996"))
            {
                base.IsLoading = true;
                string segCollFile = "";
                // The second file argument is the code combo text for 2978 and 2991, the final
                // allocation file for 2996, and empty for 2870.
                if (tcOption.Equals("brSegregatio2978") || tcOption.Equals("brSegregatio2991"))
                    segCollFile = ccboCode.Text;
                if (tcOption.Equals("brSegregatio2996"))
                {
                    segCollFile = lcfinalsegallocationFile;
                    // For 2996 the export goes ahead if either the export file or the allocation
                    // file is set. It is refused only when both are blank.
                    if (string.IsNullOrWhiteSpace(lcExportFile) && string.IsNullOrWhiteSpace(segCollFile))
                    {
                        AppControls.MessageHelper.Show("Details does not exist for export");
                        base.IsLoading = false;
                        return;
                    }
                }
                // A fresh service client is created on each export, so the completed handler
                // attached here is the only one on that client.
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.ExportExcBankAccBalCompleted += new EventHandler<ExportExcBankAccBalCompletedEventArgs>(mClient_ExportExcBankAccBalCompleted);
                // The option name with its suffix is passed twice, in two separate argument
                // positions of the export call.
                mClient.ExportBankAccBalAsync(dtxtRecon.DateTime, lcExportFile, segCollFile, "", tcOption + Apicall, "", tcOption + Apicall);
            }
            else if (tcOption == "brSEBIInspec2665")
            {
                // Option 2665 downloads a zip named after the last generated CSV. Without that
                // name there is nothing to fetch.
                if (string.IsNullOrWhiteSpace(_CsvFileName))
                {
                    AppControls.MessageHelper.Show("Details does not exist for Export");
                    return;
                }
                else
                {
                    try
                    {
                        DownloadEngine objDownloadEngine = new DownloadEngine();
                        objDownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                        string exportFileName = _CsvFileName + ".zip";
                        SaveFileDialog objSFD = new SaveFileDialog();
                        objSFD.DefaultFileName = exportFileName;
                        bool? dialogresult = objSFD.ShowDialog();
                        // Closing or cancelling the dialog starts no download and shows no loading
                        // panel.
                        if (dialogresult == true)
                        {
                            // The engine receives the stream opened from the chosen file and the
                            // dialog itself, then downloads the server file "<name>.zip" into it.
                            objDownloadEngine.fileStream = objSFD.OpenFile();
                            objDownloadEngine.fileDialog = objSFD;
                            objDownloadEngine.DownloadFile(exportFileName, objSFD.FileName);
                            StartLoadingPanel("Downloading Files..");
                        }
                    }
                    catch (Exception ex)
                    {
                        AppControls.MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }



        }

        /// <summary>
        /// Info Bindings
        /// </summary>
        private void InfoClick()
        {
            // Setting this flag is all the Info button does. The list it shows is filled by
            // ShortCutBind.
            ShowShortcutKeyInfo = true;

        }
        /// <summary>
        /// ShortCut Option For All Options
        /// </summary>
        private void ShortCutBind()
        {
            // The list is built fresh for the current option. An option with no branch passes an
            // empty list, so the shortcut grid is still refilled, with no rows.
            List<tbllds> _lds = new List<tbllds>();
            if (tcOption.Equals("brSEBIInspec2624"))
            {
                _lds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "Total Bal" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "C" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "MC" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "B" });
            }
            else if (tcOption.Equals("brSEBIInspec2623"))
            {
                _lds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "Total Bal" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "C" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "D" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "B" });
            }
            else if (tcOption.Equals("brSEBIInspec2632") || tcOption == "brInspection2970")
            {
                _lds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "Total of day End" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "Total Credit" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "Total Debit" });
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming", STr2 = "", STr3 = "Margin Utilized" });
            }
            else if (tcOption.Equals("brbankreco1675"))
                _lds.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            else if (tcOption.Equals("brFirmBroker2729"))
                _lds.Add(new tbllds { STr1 = "Double Click + Zooming" });
            else if (tcOption.Equals("brSegregatio2978") || tcOption.Equals("brSegregatio2991"))
                _lds.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export", STr4 = "SEGCOLLATERALEXPORT" });
            else if (tcOption.Equals("brSegregatio2974"))
            {
                _lds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _lds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SEGCASHCOLLTRNSFER" });
            }
            else if (tcOption.Equals("brSegregatio2975"))
            {
                _lds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _lds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SEGCASHCOLLWITHDRAW" });
            }
            else if (tcOption.Equals("brSegregatio2976"))
            {
                _lds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _lds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SEGOTHERCOLLTRANSFER" });
            }
            else if (tcOption.Equals("brSegregatio2977"))
            {
                _lds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _lds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SEGOTHERCOLLWITHDRAW" });
            }
            else if (tcOption.Equals("brSegregatio2980"))
            {
                _lds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _lds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SAVEDFUNDRETAINED" });
            }
            else if (tcOption.Equals("brSegregatio2996"))
            {
                _lds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                _lds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "COMMONSEGALLOCATION" });
            }

            ShortcutKeyInfo.FillGrid(_lds, true);
        }

        /// <summary>
        /// Process For Refreshing The Screen
        /// </summary>
        private void BtnBasic_RefreshClick()
        {
            bool checkdates = true;
            // These two options need either the current-firm checkbox or at least one firm in the
            // combo. Otherwise the refresh stops before anything is reset.
            if (tcOption.Equals("brfamcomp2724") || tcOption.Equals("brBranchHOBr2722"))
            {
                if (chkFirm.IsChecked == false && string.IsNullOrWhiteSpace(cbcFirm.Text))
                {
                    AppControls.MessageHelper.Show("Select Current Firm or Atleast One Firm");
                    return;
                }
            }
            // For these four options the message is only a notice. The refresh continues after it.
            if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976")
                || tcOption.Equals("brSegregatio2977"))
            {
                AppControls.MessageHelper.Show("Please use Common Segregation Allocation Option for segregation Collateral Export as this option will  be  disable in new version.");
            }
            isrefresh = true;
            GenerateReportCode();
            // Option 2753 skips the date check, so checkdates stays true. Option 1675 checks
            // against its own financial start and end dates. Every other option checks against the
            // current company's financial year.
            if (!tcOption.Equals("brSEBIInspec2753") && !tcOption.Equals("brbankreco1675"))
                checkdates = Helper.DateCheck(dtxtRecon, CurrentCompany.FinStartdate, CurrentCompany.Enddate, dtxtRecon);
            if (tcOption.Equals("brbankreco1675"))
                checkdates = Helper.DateCheck(dtxtRecon, DfinancialStartdate, DfinancialEnddate, dtxtRecon);
            // Grids and totals are cleared only when the date check passes. A failed check leaves
            // the previous results on screen.
            if (checkdates.Equals(true))
            {
                _Ang = new List<int>();
                _Ang.Add(1);
                // The report parameters are rebuilt for the normal grid. Then every result grid
                // and total is emptied and the Link button is disabled.
                FunBankSumParam("NormalGrd");
                ctxtDebitTot.Content = "0.00";
                txtNet.Content = "0.00";
                ctxtDRCR.Header = string.Empty;
                grdBankRecoSum.ItemsSource = null;
                grdDynamic.ItemsSource = null;
                grdMatgPurp.ItemsSource = null;
                grdOwenPurp.ItemsSource = null;
                grdBseFund.ItemsSource = null;
                grdFundForPropPur.ItemsSource = null;
                grdDateWise.ItemsSource = null;
                grdDateWise2.ItemsSource = null;
                grdMonthWise.ItemsSource = null;
                grdMonthWise2.ItemsSource = null;
                grdBankAccBal.ItemsSource = null;
                grdDailyAny.ItemsSource = null;
                BtnBasic.EnableButton(ButtonType.Link, false);
            }
        }



    }

}
