/*
 * Handles the replies of several import-screen service calls and tears the screen down. Each
 * completion handler here detaches itself from loWebSrv, clears the busy flag and turns the inputs
 * back on. It then checks the error and unpacks the result through DeCompressor, binds the rows to
 * grdImportData, and either opens a follow-up tab or offers to save a file. GetTitle and
 * DefaultFocusableControl choose the caption and the first focus from the form type and
 * OptionName, and SetTabHeader also renames the first tab. Dispose aborts each service proxy,
 * detaches its handlers, then drops list fields, combo sources and control references, clearing
 * sources before the controls they belong to.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Linq;
using System.Data;
using System.Windows.Markup;
using System.IO;
using FenraTo.ImportProxy;
using AppControls;
using Microsoft.VisualBasic;
using Model;
using FenraTo.AddonProxy;
using TalteTra;
using FenraTo.Common;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Editors;
using Microsoft.CSharp;
using FenraTo.QueryDataProxy;
using ICSharpCode.SharpZipLib.Zip;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Grid;
using FenraTo.SystemSupport.TransactionUpload;
using DevExpress.Xpf.Ribbon;
using Microsoft.Win32;
using FenraTo.UtilityServiceProxy;
using DevExpress.Xpf.Grid.Native;

namespace FenraTo.Import
{
    public partial class ImportHairCut : BaseControl, IBaseControl
    {
        #region Private Events

        private void loWebSrv_getNSESqOffConversionCompleted(object sender, getNSESqOffConversionCompletedEventArgs e)
        {
            // Removing the handler on every completion means each request has to attach it again
            // before calling the service.
            loWebSrv.getNSESqOffConversionCompleted -= new System.EventHandler<getNSESqOffConversionCompletedEventArgs>(loWebSrv_getNSESqOffConversionCompleted);
            // Busy flag, Proceed, browse button and inputs are restored before the result is
            // looked at, so an error reply still returns the form to an editable state.
            this.IsLoading = false;
            this.navCrud.EnableButton(ButtonType.Proceed, true);
            btnPath.IsEnabled = true;
            this.EnableDisable(true);
            // Starts empty, so a failed call leaves no rows from the previous file in the field.
            _listNSEPrn = new List<ImportNSEPrnDataSC>();
            // The segment is looked up only when a book type is chosen: the row whose exchange
            // code, group code and settlement number all equal the current values.
            if (!string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
            {
                // The combo's ItemsSource must be a List of Model.getSettlementMaster for the cast
                // to give a list; the single & evaluates all three Equals calls, so a null
                // EXCHCODE or GROUPCODE on any row throws.
                var listExchangeBookType = cboExchangeBooktype.ItemsSource as List<Model.getSettlementMaster>;
                var item = listExchangeBookType.Where(p => p.EXCHCODE.Equals(tcExchangecode) & p.GROUPCODE.Equals(tcBooktypecode) & p.VALLAN.Equals(tnSettlement)).ToList();
                if (item != null && item.Count > 0)
                {
                    // With no match tcSegmentPermitted keeps its earlier value; with several
                    // matches the first row wins.
                    tcSegmentPermitted = item[0].SEGMENTPERMITTED;
                }
            }
            // Book type written into the upload row: NSE with book code NW becomes "AUCTION (DEP)"
            // with code "NX", and every other pair keeps "AUCTION" with "NA".
            string bookType = "AUCTION", bookTypeCode = "NA";
            if (tcExchangecode == "NSE" && tcBooktypecode == "NW")
            {
                bookType = "AUCTION (DEP)";
                bookTypeCode = "NX";
            }
            // Because of &&, the result is decoded only after ErrorHandle returns true; a false
            // from either call ends this handler with the grid unchanged.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listNSEPrn))
            {
                // An empty decoded list only shows a message; the grid is not rebound.
                if (_listNSEPrn.Count > 0)
                {
                    grdImportData.ItemsSource = _listNSEPrn;
                    // With trade upload ticked the rows go straight into an Auto Trade Upload tab
                    // and no save prompt appears.
                    if (chkTradeUpload.IsChecked == true)
                    {
                        // One settlement row describes this file. Example: an import path
                        // C:\in\sq.txt gives "sq.txt" for both CFILENAME and CNEWFILENAME, and the
                        // row carries the option name that GetTitle maps to the NSE close-out
                        // caption.
                        List<ModSettleExchMast> _mode = new List<ModSettleExchMast>();
                        _mode.Add(new ModSettleExchMast()
                        {
                            CEXCHANGE = tcExchangecode,
                            CBOOKTYPE = bookType,
                            CBOOKTYPECODE = bookTypeCode,
                            COPERATION = tcExchangeOperation,
                            NSETTLEMENTNO = tnSettlement,
                            CFILETYPE = "Terminal",
                            CFILENAME = System.IO.Path.GetFileName(e.tcFileimport),
                            CNEWFILENAME = System.IO.Path.GetFileName(e.tcFileimport),
                            CSEGMENTPERMITTED = tcSegmentPermitted,
                            DTRANDATE = dtxtDataDownloadDate.DateTime,
                            NSelect = true,
                            OPTIONNAME = "brAddonUtili1271"
                        });
                        // objAutoTrade keeps the new tab's control, which Dispose later sets to
                        // null.
                        objAutoTrade = new AutoTransUpload("brImpindfile2328", _mode);
                        AddTabItem(objAutoTrade, "Auto Trade Upload");
                        this.TabIndex = 0;
                    }
                    else
                    {
                        ConfirmationWindow CnfWindow = new ConfirmationWindow("Would you Wish To Save the NSE Square Off file ?", "Confirmation Window");
                        CnfWindow.WorkDone += delegate(bool IsOk)
                        {
                            if (IsOk)
                            {
                                try
                                {
                                    this.IsLoading = true;
                                }
                                catch (Exception)
                                {
                                    this.IsLoading = false;
                                }
                            }
                        };
                        CnfWindow.Show();
                    }
                }
                else
                    MessageHelper.Show("Details does not exist");
            }
        }

        private void loWebSrv_getExtBankFileInterfaceCompleted(object sender, getExtBankFileInterfaceCompletedEventArgs e)
        {
            this.IsLoading = false;
            loWebSrv.getExtBankFileInterfaceCompleted -= new System.EventHandler<getExtBankFileInterfaceCompletedEventArgs>(loWebSrv_getExtBankFileInterfaceCompleted);
            this.navCrud.EnableButton(ButtonType.Proceed, true);
            this.EnableDisable(true);
            // The top input group is collapsed as soon as the reply arrives, whether or not it
            // succeeded.
            lyoutTop.IsCollapsed = true;
            // mlist is cleared first so only this reply can fill it.
            mlist = null;
            _listExtBank = new List<ImportExtBrankSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mlist))
            {
                // Index 1 of the container holds the bank rows shown in the grid and index 0 holds
                // bytes handed unchanged to PaymentImport; the reply must carry at least two
                // containers or this line throws.
                _listExtBank = DeCompressor.Execute<List<ImportExtBrankSC>>(mlist[1].ListItem);
                grdImportData.ItemsSource = _listExtBank;
                // The payment import tab opens only when bank upload is ticked and index 0 has
                // bytes; otherwise the user gets the save prompt instead.
                if (chkBankUpload.IsChecked == true && (mlist[0].ListItem != null))
                {
                    byte[] mbytefile = null;
                    mbytefile = mlist[0].ListItem;
                    paymentImport = new PaymentImport(mbytefile, "ImportUtil744", true);
                    AddTabItem(paymentImport, "Payment Import");
                }
                else
                {
                    ConfirmationWindow CnfWindow = new ConfirmationWindow("Do you want to Save the External Bank File ?", "Confirmation Window");
                    CnfWindow.WorkDone += delegate(bool IsOk)
                    {
                        if (IsOk)
                        {
                        }
                    };
                    CnfWindow.Show();
                }
            }
        }

        private void loWebSrv_getArbitrageClientsCompleted(object sender, getArbitrageClientsCompletedEventArgs e)
        {
            loWebSrv.getArbitrageClientsCompleted -= new System.EventHandler<getArbitrageClientsCompletedEventArgs>(loWebSrv_getArbitrageClientsCompleted);
            this.IsLoading = false;
            EnableDisable(true);
            _listArbitrage = new List<AribitrageClientsSC>();
            List<clsZipFile> mError = null;
            List<ListContainer> mlist = new List<ListContainer>();
            if (e.Error == null)
            {
                mError = e.Result;
            }
            // The reply is a list of zip files: index 1 is decoded into mlist and index 0 is the
            // file offered for saving. With &&, e.Result is indexed only after ErrorHandle returns
            // true.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result[1], out mlist, true))
            {
                // A zip whose name contains "No Data Found" skips the save prompt, but the grid is
                // still bound from mlist below.
                if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                {
                    ErrorWindow.Result mResult = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                    if (mResult == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog mSaveGenType = new SaveFileDialog();
                        // FilterIndex is 1-based, so 1 selects the zip filter, and the dialog
                        // proposes the server's zip name.
                        mSaveGenType.DefaultExt = "*." + "zip";
                        mSaveGenType.Filter = "zip File (*." + "zip" + ")|*." + "zip" + "|All files (*.*)|*.*";
                        mSaveGenType.FileName = e.Result[0].ZipName;
                        mSaveGenType.FilterIndex = 1;
                        if (mSaveGenType.ShowDialog() == true)
                        {
                            // Close flushes the writer and closes the file stream returned by
                            // OpenFile.
                            BinaryWriter binWriter = new BinaryWriter(mSaveGenType.OpenFile());
                            binWriter.Write(e.Result[0].ZipStream);
                            binWriter.Close();
                            ErrorWindow.Result res = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OpenOk);
                            // Only an Open answer passes the saved path to
                            // DeCompressor.UnZipFileOpen; Ok ends here.
                            if (res == ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(mSaveGenType.FileName);
                        }
                    }
                }
                // mlist[0] holds the client rows; they are bound whether the user saved, declined
                // or cancelled.
                _listArbitrage = DeCompressor.Execute<List<AribitrageClientsSC>>(mlist[0].ListItem);
                grdImportData.ItemsSource = _listArbitrage;
            }
        }

        /// <summary>
        /// Same flow as the arbitrage reply, and it fills the same _listArbitrage field with the
        /// same row type, so whichever of the two replies completes last decides what the grid
        /// shows.
        /// </summary>
        private void loWebSrv_getClearingMembersCompleted(object sender, getClearingMembersCompletedEventArgs e)
        {
            loWebSrv.getClearingMembersCompleted -= new System.EventHandler<getClearingMembersCompletedEventArgs>(loWebSrv_getClearingMembersCompleted);
            this.IsLoading = false;
            EnableDisable(true);
            _listArbitrage = new List<AribitrageClientsSC>();
            List<clsZipFile> mError = null;
            List<ListContainer> mlist = new List<ListContainer>();
            if (e.Error == null)
            {
                mError = e.Result;
            }
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result[1], out mlist, true))
            {
                // The "No Data Found" name check and the save steps below match the arbitrage
                // reply exactly.
                if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                {
                    ErrorWindow.Result mResult = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                    if (mResult == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog mSaveGenType = new SaveFileDialog();
                        mSaveGenType.DefaultExt = "*." + "zip";
                        mSaveGenType.Filter = "zip File (*." + "zip" + ")|*." + "zip" + "|All files (*.*)|*.*";
                        mSaveGenType.FileName = e.Result[0].ZipName;
                        mSaveGenType.FilterIndex = 1;
                        if (mSaveGenType.ShowDialog() == true)
                        {
                            BinaryWriter binWriter = new BinaryWriter(mSaveGenType.OpenFile());
                            binWriter.Write(e.Result[0].ZipStream);
                            binWriter.Close();
                            ErrorWindow.Result res = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OpenOk);
                            if (res == ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(mSaveGenType.FileName);
                        }
                    }
                }
                // Index 0 of the decoded container is bound as client rows, as in the arbitrage
                // reply.
                _listArbitrage = DeCompressor.Execute<List<AribitrageClientsSC>>(mlist[0].ListItem);
                grdImportData.ItemsSource = _listArbitrage;
            }
        }

        /// <summary>
        /// The parameter hides the field of the same name; the caller passes that field, so both
        /// refer to one list. The rows are bound before the question, so the grid keeps them
        /// whatever the answer.
        /// </summary>
        private void BanScrip(List<FoBanScripSC> _listFOBanScrip, clsZipFile vFileDetail)
        {
            grdImportData.ItemsSource = _listFOBanScrip;
            ConfirmationWindow CnfWindow = new ConfirmationWindow("Would you Wish To Save the FO Ban Scrip file ?", "Confirmation Window");
            // A new ZipFileSaver carries this reply's file details, so each prompt saves its own
            // file; its Save method receives the yes or no answer from WorkDone.
            CnfWindow.WorkDone += new ZipFileSaver { vFileDetail = vFileDetail }.Save;
            CnfWindow.Show();

        }

        private void loWebSrv_getFOBanScripExportCompleted(object sender, getFOBanScripExportCompletedEventArgs e)
        {
            this.IsLoading = false;
            loWebSrv.getFOBanScripExportCompleted -= new System.EventHandler<getFOBanScripExportCompletedEventArgs>(loWebSrv_getFOBanScripExportCompleted);
            this.navCrud.EnableButton(ButtonType.Proceed, true);
            btnPath.IsEnabled = true;
            this.EnableDisable(true);
            _listFOBanScrip = new List<FoBanScripSC>();
            // On success the decoded rows and e.vFileDetail go to BanScrip; on failure the grid is
            // left alone and no prompt appears.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listFOBanScrip))
            {
                BanScrip(_listFOBanScrip, e.vFileDetail);
            }
        }

        #endregion Private Events

        #region Private Methods

        /// <summary>
        /// Renames the first tab only when TabControl has items; item 0 must be a DXTabItem or the
        /// cast throws. The text is returned either way, so GetTitle gets its caption with or
        /// without a tab.
        /// </summary>
        private string SetTabHeader(string lcHeader)
        {
            if (TabControl != null && TabControl.Items.Count > 0)
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lcHeader;
            return lcHeader;
        }
        #endregion Private Methods

        #region Public Methods

        public string GetTitle()
        {
            string vcHeader = string.Empty;
            // The form type is tested before OptionName, so VarMarginExport wins whatever the
            // option. After that the first matching OptionName decides, and only the five options
            // whose caption goes through SetTabHeader also rename the first tab.
            if (this._FormTypeName == FormTypeName.VarMarginExport)
            {
                vcHeader = "Var Margin Export";
            }
            else if (OptionName == "brClientMast1841")
            {
                vcHeader = SetTabHeader("Response File for Client Registration");
            }
            else if (OptionName == "brClientMast2876")
            {
                vcHeader = SetTabHeader("Response File for Client Registration");
            }
            else if (OptionName == "brClientMast2880")
            {
                vcHeader = SetTabHeader("Import SPICE NON POA Client");
            }
            else if (OptionName == "brClientMast1817")
            {
                vcHeader = SetTabHeader("Batch Upload - Client Registration by CM");
            }

            else if (OptionName == "brClientMast2875")
            {
                vcHeader = SetTabHeader("Batch Upload - Client Registration by CM");
            }
            else if (OptionName == "brdemflconv997")
            {
                vcHeader = "Convert RCBDL File to Regular Format";
            }
            else if (OptionName == "brdemflconv1151")
            {
                vcHeader = "Convert NSE Prn File to Regular Format";
            }
            else if (OptionName == "brdemflconv1960")
            {
                vcHeader = "Convert ARBDL File to Regular Format";
            }
            else if (OptionName == "brAddonUtili1271")
            {
                vcHeader = "Convert NSE - Close:Out File to Normal TR File";
            }
            else if (OptionName == "brAddonUtili1410")
            {
                vcHeader = "External Bank File Interface";
            }
            else if (OptionName == "braddonpart22505")
            {
                vcHeader = "Update In-Active Scrip";
            }
            else if (OptionName == "brAsianCERCF1281")
            {
                vcHeader = "Internet Trading Front End File";
            }
            else if (OptionName == "brps03gen1614")
            {
                vcHeader = "Arbitrage Clients";
            }
            else if (OptionName == "brps03gen1616")
            {
                vcHeader = "Clearing Members";
            }
            else if (OptionName == "brftmenu2563" || OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570")
            {
                vcHeader = "FO Ban Scrip Export";
            }
            else if (OptionName == "brDalvezoRe2636")
            {
                vcHeader = "Reverse Payment Entry";
            }
            else if (OptionName == "brPersonalAd2659")
            {
                vcHeader = "e-KYC File Upload";
            }
            else
            {
                // SnapShotPeakMargin is consulted only when no option matched; every other
                // unmatched case gets "Import Hair Cut".
                if (_FormTypeName == FormTypeName.SnapShotPeakMargin)
                    vcHeader = "Import Snap Short Peak Margin";
                else
                    vcHeader = "Import Hair Cut";
            }
            return vcHeader;
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // brAsianCERCF1281 starts on ccboExchange2, the combo the exchange master reply
                // fills for that option; every other option, brps03gen1614 included, starts on the
                // transaction date.
                if (OptionName == "brAsianCERCF1281")
                    return this.ccboExchange2;
                else if (OptionName == "brps03gen1614")
                    return this.dtxtTransactionDate;
                else
                    return this.dtxtTransactionDate;
            }
        }

        /// <summary>
        /// Dispose can run only once: a second call reaches ccboConvFile.ItemsSource after
        /// ccboConvFile has already been set to null.
        /// </summary>
        public void Dispose()
        {
            #region AddonProxy

            // Each proxy is aborted, its handlers are detached and the reference is dropped, so a
            // reply still in flight has no handler left on this screen to call.
            if (mAddonProxy != null)
            {
                mAddonProxy.Abort();
                mAddonProxy.GetRolesDetailsCompleted -= mAddonProxy_GetRolesDetailsCompleted;
                mAddonProxy = null;
            }
            #endregion AddonProxy

            #region Webservice

            // Every completion handler that may still be attached to loWebSrv is removed,
            // including those in this file that detach themselves; removing a handler that is not
            // attached leaves the event unchanged.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.FtodinvarCompleted -= loWebSrv_FtodinvarCompleted;
                loWebSrv.ImportHairCutCompleted -= loWebSrv_ImportHairCutCompleted;
                loWebSrv.getDpDetailsCompleted -= loWebSrv_getDpDetailsCompleted;
                loWebSrv.getImportSpiceReversalCompleted -= loWebSrv_getImportSpiceReversalCompleted;
                loWebSrv.getPOARegistrationCompleted -= loWebSrv_getPOARegistrationCompleted;
                loWebSrv.getRCBDLConversionCompleted -= loWebSrv_getRCBDLConversionCompleted;
                loWebSrv.getExchangeMasterCompleted -= loWebSrv_getExchangeMasterCompleted;
                loWebSrv.getNSESqOffConversionCompleted -= loWebSrv_getNSESqOffConversionCompleted;
                loWebSrv.getBenInformationCompleted -= loWebSrv_getBenInformationCompleted;
                loWebSrv.getFirmMasterCompleted -= loWebSrv_getFirmMasterCompleted;
                loWebSrv.getArbitrageClientsCompleted -= loWebSrv_getArbitrageClientsCompleted;
                loWebSrv.getRCBCLMasterCompleted -= loWebSrv_getRCBCLMasterCompleted;
                loWebSrv.getSeriesBankDetailsCompleted -= loWebSrv_getSeriesBankDetailsCompleted;
                loWebSrv.getNSEPrnFileCompleted -= loWebSrv_getNSEPrnFileCompleted;
                loWebSrv.getARBDLConversionCompleted -= loWebSrv_getARBDLConversionCompleted;
                loWebSrv.getExtBankFileInterfaceCompleted -= loWebSrv_getExtBankFileInterfaceCompleted;
                loWebSrv.getClearingMembersCompleted -= loWebSrv_getClearingMembersCompleted;
                loWebSrv.getFOBanScripExportCompleted -= loWebSrv_getFOBanScripExportCompleted;
                loWebSrv = null;
            }

            if (loMainReport != null)
            {
                loMainReport.Abort();
                loMainReport.ImportInactScripCompleted -= loMainReport_ImportInactScripCompleted;
                loMainReport = null;
            }

            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted;
                objQuanevo = null;
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.CheckTradeRoleCompleted -= loWebSrv_CheckTradeRoleCompleted;
            }

            if (loData != null)
            {
                loData.Abort();
                loData.GetsearchClientCompleted -= loData_GetsearchClientCompleted;

                loData = null;
            }

            if (loUtility != null)
            {
                loUtility.Abort();
                loUtility.getReversepaymentdetCompleted -= loUtility_getReversepaymentdetCompleted;
                loUtility.ExportReversepaymentCompleted -= loUtility_ExportReversepaymentCompleted;
                loUtility.GetMasterdetCompleted -= loUtility_GetMasterdetCompleted;
                loUtility = null;
            }



            #endregion Webservice

            #region List

            // Row lists are dropped first; the grid and combos still bound to them have their
            // sources cleared further down.
            _listSerachDepos = null;
            _listRCBCL = null;
            _FilteredList = null;
            _listNSEPrn = null;
            _listExtBank = null;
            _listArbitrage = null;
            _listFOBanScrip = null;
            _listSettlementEntity = null;
            _listFiltered = null;
            #endregion List

            #region Declarations

            Ecode = null;
            _BookType = null;
            _listExchange = null;
            _listFirms = null;
            _Narration = null;
            _Reversepay = null;
            _listJvSeries = null;
            _listLedgerSeries = null;
            lstShortcutInfo = null;
            _Searchcl = null;
            mList = null;
            mlist = null;
            _receipt = null;
            _Jvdet = null;
            mListContainer = null;
            obj = null;
            loRow = null;
            ccbonarratonselecteditem = null;
            mboj = null;

            selectedBank = null;

            loRange = null;
            // Combo and grid sources are cleared while the controls are still referenced; the
            // control fields are set to null later in this method, and reversing the two steps
            // would throw.
            ccboConvFile.ItemsSource = null;

            cboExchangeBooktype.ItemsSource = null;

            leDpDetails.ItemsSource = null;

            ccboExchange.ItemsSource = null;

            ccboExchange2.ItemsSource = null;

            cboFirmSelection.ItemsSource = null;

            ccboDepository.ItemsSource = null;

            leSeries.ItemsSource = null;

            mylookupBankCode.ItemsSource = null;

            ccboNarrationcode.ItemsSource = null;
            grdImportData.ItemsSource = null;
            ccboNarrationcodejv.ItemsSource = null;

            ccboNarrationcodeRec.ItemsSource = null;

            cbJvSeries.ItemsSource = null;

            cbRecSeries.ItemsSource = null;

            lcVarFile = null;
            lcVarFile2 = null;
            OptionName = null;
            lcBooktype = null;
            p_Error = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            // One chained assignment sets every listed string field to null.
            tcFilename = tcPS03Filename = tcExchangecode = tcBooktypecode = tcBooktype = tcSegmentPermitted = tcExchangeOperation
            = tcNsdlbooktype = tcCdslbooktype = tcSeries = tcBankcode = tcExchange = tcNarration1 = tcNarration2 = tcNarration3 = tcNarration4
            = tcFiletype = tcBanktype = strRoleName = lcxmlReversalPayfile = null;
            tcMailFileName = tcMailFileName1 = null;
            generateCol = null;
            paymentImport = null;
            mSearchBox = null;
            chkSelect = null;
            objUploader = null;
            UploadVar = null;
            UploadVar2 = null;
            app = null;
            UploadedSuccessfully = null;
            objAutoTrade = null;
            #endregion Declarations

            #region Clear Ext Contorls

            #region Layout Control

            // From here the named layout and editor references are set to null, so none of them
            // may be used after Dispose.
            LayoutRoot = null;
            lyoutTop = null;
            lytgRcbdl = null;
            lygrpDate = null;
            lyTransDate = null;
            dtxtTransactionDate = null;
            lyPayoutDate = null;
            dtxtPayoutDate = null;
            lblexchandbooktype = null;
            cboExchangeBooktype = null;
            lblDepository = null;
            ccboDepository = null;
            lblFiletoconvert = null;
            ccboConvFile = null;
            lblDirectPayout = null;
            chkDirectPayout = null;
            lblIgSTT = null;
            chkIgSTT = null;

            lblDataDownloadDate = null;
            dtxtDataDownloadDate = null;

            lytgExchangeDtls = null;
            lblExchange = null;
            ccboExchange = null;
            lblImportTZScrip = null;
            chkImpTZScrip = null;
            lblCBSeries = null;
            leSeries = null;
            lblFileType = null;
            cboFileType = null;

            lygDpDetails = null;
            lblDpDetails = null;
            leDpDetails = null;
            ctxtDPName = null;
            lblPOAId = null;
            ctxtPoaID = null;

            lytgPathofVarFile = null;
            txtPathofVarFile = null;
            lblPathofVarFile = null;
            btnPath = null;
            lblBrowseFile1 = null;
            prgBar = null;

            lyTradeUpload = null;
            chkTradeUpload = null;

            lytgPathofVarFile2 = null;
            lblPathofVarFile2 = null;
            txtPathofVarFile2 = null;
            lblBrowseFile2 = null;
            btnPath2 = null;

            lytgSimplyMergeFile = null;
            lblSimplyMergeFile = null;

            lytgCashBankDtls = null;
            lblBankcode = null;
            mylookupBankCode = null;
            lblBankName = null;
            txtBankName = null;

            lytgNarration = null;
            lblNarration = null;
            ccboNarrationcode = null;
            lblNarration1 = null;
            ctxtNarration1 = null;
            lblNarration2 = null;
            ctxtNarration2 = null;
            lblNarration3 = null;
            ctxtNarration3 = null;
            lblNarration4 = null;
            ctxtNarration4 = null;

            lytgBenInfo = null;
            lygrpBenStkUpto = null;
            lblExchange2 = null;
            ccboExchange2 = null;
            lblFirmNumber = null;
            cboFirmSelection = null;
            lblBenStkUpto = null;
            dtxtBenStkUpto = null;
            lblBenMastExchange = null;
            chkBenMastExchange = null;

            lyExBankUpload = null;
            chkBankUpload = null;

            lycrud = null;
            navCrud = null;
            _CurrActionControl = null;

            lygrpDiv = null;
            SeriesJV = null;
            cbJvSeries = null;
            dtJVdate = null;

            divDebit = null;
            cTxtDivDrAcc = null;
            divDebitName = null;
            cTxtDivDrAccName = null;

            lytgNarrationjv = null;
            lblNarrationjv = null;
            ccboNarrationcodejv = null;
            lblNarration1jv = null;
            ctxtNarration1jv = null;
            lblNarration2jv = null;
            ctxtNarration2jv = null;
            lblNarration3jv = null;
            ctxtNarration3jv = null;
            lblNarration4jv = null;
            ctxtNarration4jv = null;

            Seriesledger = null;
            cbRecSeries = null;
            dtLedgerdate = null;

            lytgNarrationRec = null;
            lblNarrationRec = null;
            lblNarration1Rec = null;
            ctxtNarration1Rec = null;
            lblNarration2Rec = null;
            ctxtNarration2Rec = null;
            lblNarration3Rec = null;
            ctxtNarration3Rec = null;
            lblNarration4Rec = null;
            ctxtNarration4Rec = null;
            lyoutgrid = null;
            grdImportData = null;
            grvwImportData = null;


            // lePurpose alone is null-checked before its source is cleared.
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }
            #endregion Layout Control

            #endregion Clear Ext Contorls
        }
        #endregion Public Methods
    }
}
