/*
 * Handles the asynchronous service replies and button wiring of the NSEBooktypetransfer control.
 * Request methods create a service client, subscribe a Completed handler and start the async call.
 * Most handlers unsubscribe themselves, turn IsLoading off, unpack the result through DeCompressor
 * and bind it to combo boxes or grids. OptionName drives the behaviour throughout: which buttons
 * get delegates, which inputs Ok_Click checks and which upload service it calls. File paths
 * returned by the exchange-file lookup are kept in fields, so choosing NSE or BSE in CboExch can
 * upload them again later.
 */
namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    using System;
    using System.Linq;
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    using System.Data;
    using AppControls;
    using System.Collections.Generic;
    using Model;
    using FenraTo.UtilityServiceProxy;
    using System.ServiceModel;
    using FenraTo.MainReportProxy;
    using FenraTo.MasterProxy;
    using System.IO;
    using DevExpress.Xpf.DocumentPreview;

    using DevExpress.XtraRichEdit;
    using DevExpress.Xpf.PdfViewer;
    using DevExpress.Xpf.Core.Utils;
    using DevExpress.Xpf.DocumentViewer;
    using DevExpress.Xpf.RichEdit;
    using System.IO.Compression;
    using DevExpress.XtraPrinting;



    using FenraTo.DayToDayProxy;

    using System.Reflection;


    public partial class NSEBooktypetransfer : BaseControl
    {
        /// <summary>
        /// Fills the exchange-code combo and both segment combos from one compressed reply that
        /// holds at least two list containers: the first feeds ccboCode, and the second feeds
        /// ccboSegment and ccboSegmentRe.
        /// </summary>
        void loMainWebSrv_GetExchangeCompleted(object sender, MainReportProxy.GetExchangeCompletedEventArgs e)
        {
            IsLoading = false;
            // Unsubscribing stops this handler from running more than once if a later request
            // subscribes it to the same client again.
            loMainWebSrv.GetExchangeCompleted -= new EventHandler<MainReportProxy.GetExchangeCompletedEventArgs>(loMainWebSrv_GetExchangeCompleted);
            List<ListContainer> lstSetMaster = null;

            // The lists are bound only when the error check passes and the payload unpacks;
            // otherwise the combos keep whatever they held before.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstSetMaster))
            {
                List<ExchSpanMarginSC> loExchange = DeCompressor.Execute<List<ExchSpanMarginSC>>(lstSetMaster[0].ListItem);
                ccboCode.ItemsSource = loExchange;
                ccboCode.ValueMember = "EXCHCODE";
                ccboCode.DisplayMember = "EXCHCODE";
                // Index 0 preselects the first exchange code, so the combo is never left empty
                // after a successful load.
                ccboCode.SelectedIndex = 0;


                // ccboSegment and ccboSegmentRe are bound to the same list instance, so they
                // always offer identical entries.
                List<ExchSpanMarginSC> CboScript = DeCompressor.Execute<List<ExchSpanMarginSC>>(lstSetMaster[1].ListItem);
                ccboSegment.ItemsSource = CboScript;
                ccboSegment.ValueMember = "EXCHCODE";
                ccboSegment.DisplayMember = "EXCHCODE";
                ccboSegment.SelectedIndex = 0;
                ccboSegmentRe.ItemsSource = CboScript;
                ccboSegmentRe.ValueMember = "EXCHCODE";
                ccboSegmentRe.DisplayMember = "EXCHCODE";
                ccboSegmentRe.SelectedIndex = 0; 
                
            }
        }

        /// <summary>
        /// Rebuilds the CboExch choices from the segment text, and does so only when the validation
        /// was raised by a value change.
        /// </summary>
        private void CboSegment_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanged)
            {
                // These three checks are separate ifs, not else-ifs, so segment text holding more
                // than one of the phrases runs each matching block. For example, text holding both
                // "Derivatives Segment" and "Currency" ends with BSEC selected. Text holding none
                // of them leaves CboExch untouched.
                if (CboSegment.Text.Contains("Cash Segment"))
                {
                    // Clearing first keeps the list to the two codes of the matched segment
                    // instead of adding to the codes of the previous one.
                    CboExch.Items.Clear();
                    CboExch.Items.Add("BSE");
                    CboExch.Items.Add("NSE");
                    CboExch.Text = "BSE";
                }
                if (CboSegment.Text.Contains("Derivatives Segment"))
                {
                    CboExch.Items.Clear();
                    CboExch.Items.Add("BSEF");
                    CboExch.Items.Add("NSEF");
                    CboExch.Text = "BSEF";
                }
                if (CboSegment.Text.Contains("Currency"))
                {
                    CboExch.Items.Clear();
                    CboExch.Items.Add("BSEC");
                    CboExch.Items.Add("NSEC");
                    CboExch.Text = "BSEC";

                }
            }
        }

        /// <summary>
        /// Shows pledge depository rows whose NEXCHANGEMARGIN is 1 and selects the first of them.
        /// </summary>
        void proxyday_GetPledgeDetailsCompleted(object sender, DayToDayProxy.GetPledgeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.GetPledgeDetailsCompleted -= new EventHandler<DayToDayProxy.GetPledgeDetailsCompletedEventArgs>(proxyday_GetPledgeDetailsCompleted);
            try
            {
                List<ListContainer> loResult = null;
                // The extra arguments are passed straight to DeCompressor; the first container of
                // the reply holds the pledge list.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loResult,true,"",""))
                {
                    List<PledgeDetails> loPledege = DeCompressor.Execute<List<PledgeDetails>>(loResult[0].ListItem);
                    // A null or empty list leaves the grid bound to its previous source.
                    if(loPledege!=null && loPledege.Count>0)
                    {
                        // Where is lazy, so the filter runs when the grid enumerates it. If no row
                        // has NEXCHANGEMARGIN equal to 1, the grid is bound to an empty sequence.
                        lePledDpdetails.ItemsSource = loPledege.Where(x=>x.NEXCHANGEMARGIN==1);
                        lePledDpdetails.SelectedIndex = 0; 
                    }

                    
                }
               
            }
            catch (Exception ex)
            {
                // Any failure while unpacking or binding is logged under this method's name and is
                // not shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the exchange master list to CboExch, showing and returning the CODE property.
        /// IsLoading is not changed here.
        /// </summary>
        void objMaster_getExchangeDetailsCompleted(object sender, MasterProxy.getExchangeDetailsCompletedEventArgs e)
        {
            objMaster.getExchangeDetailsCompleted -= new EventHandler<MasterProxy.getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
            try
            {
                // _listExchange is reset before the out call so the field never holds the list of
                // an earlier reply once this handler has run.
                _listExchange = new List<ExchangeMaster>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listExchange))
                {
                    CboExch.DisplayMember = "CODE";
                    CboExch.ValueMember = "CODE";
                    CboExch.ItemsSource = _listExchange;

                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Re-uploads the NSE or BSE file that the exchange-file lookup already found when that
        /// exchange is picked. It does nothing for option brImpindfile2955, for any other exchange
        /// code, or when no path is stored yet.
        /// </summary>
        private void CboExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (OptionName != "brImpindfile2955")
            {
                if (CboExch.Text == "NSE")
                {
                    if (!string.IsNullOrWhiteSpace(lcNseFilePathName))
                        UploadFile(lcNseFilePathName);
                }

                if (CboExch.Text == "BSE")
                {
                    // lcBseFilePathName is only stored by the lookup handler, so picking BSE is
                    // the only place in this file where it gets uploaded.
                    if (!string.IsNullOrWhiteSpace(lcBseFilePathName))
                        UploadFile(lcBseFilePathName);
                }
            }

        }
        
        /// <summary>
        /// Requests the lien detail grid for the transfer file in lcNseTranferfile, stamped with
        /// the current local time; lodata_GetObreTroLienDetailsCompleted handles the reply.
        /// </summary>
        private void callgrid()
        {
            IsLoading = true;

            loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
            loUtilitySrv.GetObreTroLienDetailsCompleted += new EventHandler<UtilityServiceProxy.GetObreTroLienDetailsCompletedEventArgs>(lodata_GetObreTroLienDetailsCompleted);

            loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, DateTime.Now, "", "",1);

        }

        

        /// <summary>
        /// Starts the lookup whose reply goes to loUtilitySrv_getCCLookupCompleted. Unlike
        /// callgrid, it does not set IsLoading.
        /// </summary>
        private void Filldata()
        {
            loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
            loUtilitySrv.getCCLookupCompleted += new EventHandler<UtilityServiceProxy.getCCLookupCompletedEventArgs>(loUtilitySrv_getCCLookupCompleted);
            loUtilitySrv.getCCLookupAsync();
        }

        /// <summary>
        /// Requests the settlement master list. By default it sends type 9 with an empty option
        /// name; for braddonpart21783 it sends type 98 and the option name, after the transaction
        /// date passes the company period check.
        /// </summary>
        private void CallSettlement()
        {
            int ptype = 9; string tcOption = "";
            if (this.OptionName == "braddonpart21783")
            {
                ptype = 98;
                tcOption = this.OptionName;
                // Returning here happens before IsLoading is set, so a rejected date leaves no
                // loading state to clear.
                if(!Helper.DateCheck(dtTransDate, dtTransDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                {
                    return;
                }

            }
            IsLoading = true;

            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            // The selected transaction date is passed with its time part unchanged.
            loMainWebSrv.getSettlementmasterAsync(ptype, tcOption, "",0,dtTransDate.DateTime);
        }

        /// <summary>
        /// Attaches the import, info, save, export and sample-file actions to btnbasic. Each
        /// delegate returns true after running its method.
        /// </summary>
        private void Actionfunction()
        {
            btnbasic.ImportFunc = delegate { basicButton_ImportClick(); return true; };
            btnbasic.InfoFunc = delegate { InfoClick(); return true; };

            // Only brImpindfile2955 gets save and export actions. It also appears in the
            // sample-file list below, so it receives both.
            if (OptionName == "brImpindfile2955")
            {
                btnbasic.SaveFunc = delegate { Ok_Click(); return true; };
                btnbasic.ExportToExcelFunc = delegate { ExportToExcel(); return true; };
            }
            if (OptionName == "brImpindfile2818" || OptionName == "brImpindfile2878" || OptionName == "brImpindfile2926"
                || OptionName == "brImpindfile2901" || OptionName == "brImpindfile2949" || OptionName == "brImpindfile2902"
                || OptionName == "brImpindfile2916" || OptionName == "brImpindfile2961" || OptionName == "braddon32986"
                || OptionName == "braddon32990" || OptionName == "brImpindfile2955" || OptionName == "brSEBIInspec2993" || OptionName == "braddon33000" || OptionName == "braddon33002")
            {
                btnbasic.SampleFileFunc = CommandSampleFile;
            }

        }

        /// <summary>
        /// Lets the user save the exported file as a zip download; CsvFileName must already be set
        /// by an earlier export.
        /// </summary>
        private void ExportToExcel()
        {
            if (!string.IsNullOrWhiteSpace(CsvFileName))
            {
                ErrorWindow.Result loResult = AppControls.MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                try
                {
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                    // The same name is used as the source passed to DownloadFile and as the
                    // default save name, e.g. CsvFileName "report" gives "report.zip".
                    string storetempfilename = CsvFileName + ".zip";
                    SaveFileDialog _sfdxls = new SaveFileDialog();
                    _sfdxls.DefaultFileName = storetempfilename;
                    // If the user cancels the dialog nothing is downloaded and no loading panel is
                    // started.
                    if (_sfdxls.ShowDialog() == true)
                    {
                        // The stream and dialog are handed to the engine before DownloadFile
                        // starts, so the engine can write the download into the chosen file.
                        DownloadEngine.fileStream = _sfdxls.OpenFile();
                        DownloadEngine.fileDialog = _sfdxls;
                        DownloadEngine.DownloadFile(storetempfilename, _sfdxls.FileName);
                        // The panel is started after the download call;
                        // DownloadEngine_DownloadFileCompleted turns IsLoading off when the
                        // download finishes.
                        StartLoadingPanel("Downloading Files..");
                    }
                    
                }
                catch (Exception ex)
                {
                    // Errors while opening the file or starting the download are shown to the
                    // user, not logged.
                    AppControls.MessageHelper.Show(ex.Message, "Error");
                }
            }
            else
                AppControls.MessageHelper.Show("Details does not exist");

        }


        /// <summary>
        /// Ends the export download: it detaches itself, clears the loading state and, when the
        /// user answers Yes, opens the downloaded zip through DeCompressor.UnZipFileOpen.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            IsLoading = false;
            ErrorWindow.Result loResult = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.YesNo);
            if (loResult == ErrorWindow.Result.Yes)
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
            }

        }

        /// <summary>
        /// Wires actCtrl so that OK runs Ok_Click and info runs InfoClick; the sample-file command
        /// is shared with btnbasic.
        /// </summary>
        private void CrudCall()
        {
            actCtrl.OkFunc = delegate
            {
                Ok_Click();
                return true;
            };
            actCtrl.InfoFunc = delegate { InfoClick(); return true; };
            actCtrl.SampleFileFunc = CommandSampleFile;
        }

        /// <summary>
        /// Checks the inputs for the current option and then sends one of four service requests.
        /// For brSystemSupp2608 and brSEBIInspec2641 it sends AddLicenseAct with the chosen file.
        /// For brImpindfile2955 it saves a record after confirmation. Otherwise it reads the
        /// selected settlement and starts the NSE auction, BSE auction or strike modification
        /// upload. Each validation failure shows a message and returns before any request.
        /// </summary>
        private void Ok_Click()
        {
            try
            {
                string tcFilename = string.Empty;
                if (OptionName == "brSystemSupp2608" || OptionName == "brSEBIInspec2641")
                {
                    if (string.IsNullOrWhiteSpace(lcAutoposFile))
                    {
                        // The same empty-file check serves both license options; only the message
                        // caption differs.
                        AppControls.MessageHelper.Show("Please Select file", OptionName == "brSystemSupp2608" ? "License Activation Problem" : "No File");
                        return;
                    }
                    tcFilename = lcAutoposFile;
                    IsLoading = true;
                    loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                    loUtilitySrv.AddLicenseActCompleted += new EventHandler<FenraTo.UtilityServiceProxy.AddLicenseActCompletedEventArgs>(loUtilitySrv_AddLicenseActCompleted);
                    loUtilitySrv.AddLicenseActAsync(tcFilename, OptionName);
                }
                else
                {
                    #region File Validations
                    if (OptionName == "brAddonUtili1544")
                    {
                        if (string.IsNullOrWhiteSpace(lcNseAuctionFile))
                        {
                            AppControls.MessageHelper.Show("Please Select NSE Auction CSV File", "Auction File Problem");
                            return;
                        }
                    }
                    else if (OptionName == "brImpindfile2955")
                    {
                        // This option needs no user-selected file; the fixed name is stored later
                        // in the record's tcchequeno field.
                        tcFilename = "DormantFile.xml";
                    }
                    else if (OptionName == "brAddonUtili1139")
                    {
                        if (string.IsNullOrWhiteSpace(lcAutoposFile))
                        {
                            AppControls.MessageHelper.Show("Please Select PRN File For Conversion");
                            return;
                        }
                    }
                    else
                    {
                        // All options not named above need both a symbol and an adjustment file.
                        if (string.IsNullOrWhiteSpace(txtSymbol.Text))
                        {
                            AppControls.MessageHelper.Show("Symbol can not be left Empty", "Message", txtSymbol);
                            return;
                        }
                        if (string.IsNullOrWhiteSpace(lcAutoposFile))
                        {
                            AppControls.MessageHelper.Show("Please Select Adjustment file");
                            return;
                        }
                    }
                    #endregion
                    if (OptionName == "brImpindfile2955")
                    {
                        ErrorWindow.Result Response = AppControls.MessageHelper.Show("Do you want to Save record ?", "Save Record ", MsgBoxBtnType.YesNo);
                        if (Response == ErrorWindow.Result.Yes)
                        {

                            // The record carries only the option name and the file name;
                            // setrmschildcatAsync sends it with an empty second argument.
                            rmschildcat obj = new rmschildcat();
                            List<rmscatlookup> _listrmscatlookup = new List<rmscatlookup>();
                            obj.tcoptname = OptionName;
                            obj.tcchequeno = tcFilename;
                            IsLoading = true;
                            objMaster = ServiceFactory.CreateMasterClient();
                            objMaster.setrmschildcatCompleted += new EventHandler<MasterProxy.setrmschildcatCompletedEventArgs>(objMaster_setrmschildcatCompleted);
                            objMaster.setrmschildcatAsync(obj, "");
                        }
                    }
                    else
                    {

                        loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                        string[] TVal = null;

                        // _SelectedSettlement must hold at least three comma-separated parts:
                        // exchange code, book type and settlement number. For example "A,B,7" sets
                        // lcExchangecode to A, lcBooktype to B and lnsettlement to 7; "A,B" shows
                        // the book type message and returns. A non-numeric third part throws here
                        // and is logged by the catch below.
                        TVal = this._SelectedSettlement.Split(',');
                        if (TVal.Length > 2)
                        {
                            lcExchangecode = TVal[0].ToString();
                            lcBooktype = TVal[1].ToString();
                            lnsettlement = Convert.ToInt32(TVal[2]);
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Please Select Exchange Book type");
                            return;
                        }
                        // Formatting and parsing back with the same pattern drops the time of day,
                        // so a selected date with any time becomes that same day at midnight.
                        DateTime ldttranDate = DateTime.ParseExact(dtTransDate.DateTime.ToString("dd-MMM-yyyy"), "dd-MMM-yyyy", new System.Globalization.CultureInfo("en-GB"));
                        // The loading state is set before the branches below; if one of them
                        // throws, the catch at the end resets it.
                        IsLoading = true;
                  

                        if (OptionName == "brAddonUtili1544")
                        {
                            
                            // IsChecked is a nullable bool; Convert.ToInt32 turns true into 1 and
                            // false or null into 0, which is the flag form the service takes.
                            int lcisBreakup = Convert.ToInt32( chkBreakup.IsChecked);
                            int lccsv = Convert.ToInt32(chkCSVfile.IsChecked);
                            int lcftp = Convert.ToInt32(chkFTPfile.IsChecked);

                            double lcpenalty = 0;
                            double lcsttcharge = 0;
                            if (!string.IsNullOrWhiteSpace(txtpenalty.Text))
                            {
                                // Empty penalty or charge boxes send 0. Text that is not a number
                                // throws a FormatException, which the outer catch logs before it
                                // turns the loading state off.
                                lcpenalty = Convert.ToDouble(txtpenalty.Text);
                            }

                            if (!string.IsNullOrWhiteSpace(txtsttcharge.Text))
                            {
                                lcsttcharge = Convert.ToDouble(txtsttcharge.Text);
                            }

                            // The grid is cleared before the request so rows of an earlier run are
                            // not shown alongside the new result.
                            gridObreTro.ItemsSource = null;
                            loUtilitySrv.NseAuctionFileTransferCompleted += new EventHandler<FenraTo.UtilityServiceProxy.NseAuctionFileTransferCompletedEventArgs>(loUtilitySrv_NseAuctionFileTransferCompleted);
                            loUtilitySrv.NseAuctionFileTransferAsync(lcExchangecode, lcGroupCode, lnsettlement, lcNseAuctionFile, lcNseReportFile, ldttranDate, lcBooktype, lcExchOperation, lcisBreakup, lcpenalty, lccsv, lcftp, lcsttcharge, Convert.ToInt32( chkInclDollar.IsChecked), tcFobgfile);
                        }
                        else if (OptionName == "brAddonUtili1139")
                        {
                            int isBreakupasMarkup = Convert.ToInt32(chkBreakupasMarkup.IsChecked);
                            int isInternalShortage = Convert.ToInt32(chkInternalShortage.IsChecked);
                            int isAutoBreakupDetails = Convert.ToInt32(chkAutoBreakUp.IsChecked);
                            int ptcalServiceTax = Convert.ToInt32(chkCalServiceTaxe.IsChecked); 
                            // This flag is always sent as 0; no check box feeds it.
                            int ptpanNoAltwithCalcTax = 0;
                            int ptaddDollarRate = Convert.ToInt32(chkAddDollar.IsChecked); 

                            gridObreTro.ItemsSource = null;
                            loUtilitySrv.BseAuctionFileTransferCompleted += new EventHandler<FenraTo.UtilityServiceProxy.BseAuctionFileTransferCompletedEventArgs>(loUtilitySrv_BseAuctionFileTransferCompleted);
                            loUtilitySrv.BseAuctionFileTransferAsync(lcExchangecode, lcGroupCode, lnsettlement, lcAutoposFile, ldttranDate, lcBooktype, lcExchOperation, ptpanNoAltwithCalcTax, isInternalShortage, isAutoBreakupDetails, ptcalServiceTax, isBreakupasMarkup, ptaddDollarRate);

                        }
                        else
                        {
                            // The member combo text is sent as the last argument together with
                            // both position files and the symbol.
                            string loFob = cboMember.Text;
                            loUtilitySrv.GetAutoStrikemodificationCompleted += new EventHandler<FenraTo.UtilityServiceProxy.GetAutoStrikemodificationCompletedEventArgs>(lodata_GetAutoStrikemodificationCompleted);
                            loUtilitySrv.GetAutoStrikemodificationAsync(ldttranDate, lcExistingposFile, lcAutoposFile, txtSymbol.Text, lcExchangecode, lcGroupCode, lnsettlement, loFob);
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                // Failures are logged under this method's name, and IsLoading is turned off so the
                // control does not stay busy.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Reports a successful save and enables the info button only when the reply begins with
        /// "99~".
        /// </summary>
        void objMaster_setrmschildcatCompleted(object sender, MasterProxy.setrmschildcatCompletedEventArgs e)
        {
            IsLoading = false;
            objMaster.setrmschildcatCompleted -= new EventHandler<MasterProxy.setrmschildcatCompletedEventArgs>(objMaster_setrmschildcatCompleted);
            try
            {
                // A reply shorter than three characters makes Substring throw, and a null reply
                // throws too. Both land in the catch and are logged without any message to the
                // user.
                if (DeCompressor.ErrorHandle(e.Error) && !string.IsNullOrWhiteSpace(e.Result.Substring(0, 3)) && e.Result.Substring(0, 3) == "99~")
                {
                    AppControls.MessageHelper.Show("Saved Successfully");
                    btnbasic.EnableButton(ButtonType.Info, true);
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows a save confirmation for the license request under the same "99~" prefix rule as
        /// the record save. Any other reply passes silently.
        /// </summary>
        void loUtilitySrv_AddLicenseActCompleted(object sender, FenraTo.UtilityServiceProxy.AddLicenseActCompletedEventArgs e)
        {
            loUtilitySrv.AddLicenseActCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.AddLicenseActCompletedEventArgs>(loUtilitySrv_AddLicenseActCompleted);
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && !string.IsNullOrWhiteSpace(e.Result.Substring(0, 3)) && e.Result.Substring(0, 3) == "99~")
                {
                    AppControls.MessageHelper.Show("Saved Successfully");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Stores the exchange file path that the lookup returned, keyed by the request's user
        /// state. It does not unsubscribe itself, and a reply with an error is ignored.
        /// </summary>
        void mOptionHistory_getExchfilenameCompleted(object sender, FenraTo.AddonProxy.getExchfilenameCompletedEventArgs e)
        {
            if (e.Error == null)
            {
                // A path is used only if it is non-blank and the file exists on this machine. An
                // "NSE" reply is uploaded at once, and option brImpindfile2878 also uses it as the
                // transfer file for callgrid.
                if (Convert.ToString(e.UserState) == "NSE" && !string.IsNullOrWhiteSpace(e.Result) && System.IO.File.Exists(e.Result))
                {
                    lcNseFilePathName = e.Result;
                    UploadFile(lcNseFilePathName);
                    if(OptionName == "brImpindfile2878")
                    {
                        lcNseTranferfile = e.Result;
                        txtFileName2.Text = lcNseTranferfile;
                    }
                   
                }
                else if (!string.IsNullOrWhiteSpace(e.Result) && System.IO.File.Exists(e.Result))
                {
                    // Any other user state is treated as the BSE file. It is only stored here and
                    // is uploaded when BSE is chosen in CboExch.
                    lcBseFilePathName = e.Result;
                }
            }
        }

        /// <summary>
        /// Wires the crud control so that both OK and import run Okclick and info runs InfoClick;
        /// the sample-file command is the same as on the other button bars.
        /// </summary>
        private void crudcall()
        {

            crud.OkFunc = delegate
            {
                Okclick();
                return true;
            };

            crud.InfoFunc = delegate { InfoClick(); return true; };
            crud.ImportFunc = delegate
            {              
                Okclick();
                return true;
            };
            crud.SampleFileFunc = CommandSampleFile;

         
        }




    }
}
