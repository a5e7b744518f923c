/*
 * Exports front-end preference data from the master service and lets the user save the returned
 * zip package. The user picks an export criteria (Client or Template) and a version; the export
 * call returns rows for the grid plus a zip file. The constructor wires the action-bar callbacks,
 * builds grid columns, fills both combos, sets the provider code and requests a commodity rule.
 * Grid columns are rebuilt each time the version popup closes, so the column layout follows the
 * version combo. Each service call attaches its completion handler before the async call, and each
 * handler detaches itself when it runs. Excel export works from whatever rows the grid currently
 * holds, and Dispose aborts open clients and clears fields.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using Microsoft.Win32;

namespace FenraTo.Master.ClientMaster
{
    public partial class FTFrontEndPrefExport : BaseControl, IBaseControl
    {
        /// <summary>
        /// Shared master client, replaced by the commodity request and by every export click. The
        /// completion handlers detach through this field, so they act on whichever client it holds
        /// when they run.
        /// </summary>
        MasterServiceClient loData = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// One column generator, reused on every layout rebuild.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        SaveFileDialog objSFD = null;
        /// <summary>
        /// Set to 2 in PageLoad and passed unchanged to every export call.
        /// </summary>
        private int tnSoftwareprovider;
        /// <summary>
        /// Filled with the client code of the first row returned by the commodity request.
        /// </summary>
        private string tcCommodityFirm = string.Empty;
        /// <summary>
        /// The six layout strings below are pipe-delimited and matched by position: entry i of each
        /// string describes the same grid column.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        private string tcVersionControl = string.Empty;
        private string tcFrontPrExportfile = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcColorField = string.Empty;
        private string lcColor = string.Empty;
        private string lcStr = string.Empty;
        private string _FileName = string.Empty;
        List<tblld> _listversion = null;
        List<tblld> _listExportCrite = null;
        List<tbllds> lstShortcutInfo = null;
        List<RenbevexFrontEndPrefSC> mtemplist1 = null;
        List<ListContainer> mList = null;
        clsZipFile _Getfile = null;
        List<RenbevexFrontEndPrefSC> mtemplist = null;

        /// <summary>
        /// Initializes a new instance of the <see cref="FTFrontEndPrefExport" /> class.
        /// </summary>
        public FTFrontEndPrefExport()
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            Actionfunction();
            GridCoulmngenerator();
            FillCombo();
            PageLoad();
            GetCommodityfirm();
        }

        /// <summary>
        /// Handles the KeyDown event of the cboExportCriteria control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="KeyEventArgs" /> instance containing the event data.</param>
        void cboExportCriteria_KeyDown(object sender, KeyEventArgs e)
        {
            // The Space key opens the combo's drop-down unless the combo is read-only.
            if (e.Key == Key.Space && !(sender as DevExpress.Xpf.Editors.ComboBoxEdit).IsReadOnly)
            {
                (sender as DevExpress.Xpf.Editors.ComboBoxEdit).ShowPopup();
            }
        }

        /// <summary>
        /// Handles the popupclosed event of the cboVersionControl control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Editors.ClosePopupEventArgs" /> instance containing the event data.</param>
        void cboVersionControl_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Rebuilds the columns for the newly chosen version. Rows already bound to the grid
            // are not reloaded.
            GridCoulmngenerator();
        }
        /// <summary>
        /// Actions the function.
        /// </summary>
        private void Actionfunction()
        {
            ShortCutBind();
            // Each action-bar callback runs its handler and then reports true.
            btnBasic.ExportFunc = () =>
            {
                btnBasic_Exportclick();
                return true;
            };
            btnBasic.ExportToExcelFunc = () =>
            {
                btnBasic_Excelclick();
                return true;
            };
            btnBasic.InfoFunc = () =>
            {
                Infoclick();
                return true;
            };
        }

        /// <summary>
        /// Pages the load.
        /// </summary>
        private void PageLoad()
        {
            // Provider code sent as the tnSoftwareprovider argument of the export request.
            tnSoftwareprovider = 2;
        }

        /// <summary>
        /// Fills the combo.
        /// </summary>
        private void FillCombo()
        {
            _listversion = new List<tblld>();
            // "SP16" selects the five-column grid layout; any other version, including this one,
            // selects the full layout. The selected value is also sent to the export call.
            _listversion.Add(new tblld() { Str1 = "10.0.0.2" });
            _listversion.Add(new tblld() { Str1 = "SP16" });

            cboVersionControl.ItemsSource = _listversion;
            cboVersionControl.DisplayMember = "Str1";
            cboVersionControl.ValueMember = "Str1";
            cboVersionControl.SelectedIndex = 0;

            _listExportCrite = new List<tblld>();
            // The export maps "Client" in any letter case to code 0 and anything else to code 1.
            _listExportCrite.Add(new tblld() { Str1 = "Client" });
            _listExportCrite.Add(new tblld() { Str1 = "Template" });

            cboExportCriteria.ItemsSource = _listExportCrite;
            cboExportCriteria.DisplayMember = "Str1";
            cboExportCriteria.ValueMember = "Str1";
            cboExportCriteria.SelectedIndex = 0;
        }

        /// <summary>
        /// Infoclicks this instance.
        /// </summary>
        private void Infoclick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Shortcuts the bind.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // Rows for the shortcut-key help grid shown by the Info action.
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + I", STr3 = "Export Data", STr4 = "" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Gets the commodityfirm.
        /// </summary>
        private void GetCommodityfirm()
        {
            loData = ServiceFactory.CreateMasterClient();
            loData.getExchRuleCompleted += new EventHandler<getExchRuleCompletedEventArgs>(loData_getExchRuleCompleted);
            // The reply is handled by loData_getExchRuleCompleted, which stores the commodity firm
            // code.
            loData.getExchRuleAsync(2, "Commodity", null);
        }

        /// <summary>
        /// Grids the coulmngenerator.
        /// </summary>
        private void GridCoulmngenerator()
        {
            // Clears existing columns first, so each call starts from an empty column set.
            grConFrontExpClient.Columns.Clear();
            // This is a case-sensitive text match, so only the exact text "SP16" picks the short
            // layout.
            if (cboVersionControl.Text.Equals("SP16"))
            {

                // Short layout: five text columns, all visible, none summed.
                lcFieldHeader = "Client Code|Client Name|Branch|CTCL Branch|Template Code";
                lnColumnWidth = "80|150|80|80|80";
                lcDataType = "C|C|C|C|C";
                lcFieldName = "cClientcode|cClientname|cBranchcode|cCtclBranchcode|cTemplatecode";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConFrontExpClient, "", false);
            }
            else
            {
                // Full layout. To add a column, append one entry to each of the six strings at the
                // same position.
                lcFieldHeader = "Client Code|Client Name|Family|Branch|Terminal|Dealer|Teamleader|Introducer|Relationship|Sub-Family|CTCL Branch|Rule ID|Template Code|Periodicity|Rules Product Name|Margin Ind.|Cl Mar.%|Topup Marg%|MTMP|MTML|Exp. Marg.|Incl. Book. Prof.|Incl Booked Loss|Net Prem.|Survell.|Pre-Sq. Mode|Auto. Sq. Mode|Force Sq. Mode|MTM Pre.sq. %|MTM Auto.sq. %|NewClient|M.O.|Marg.|Del|Marg+|Incl. Coll. Ben.|Incl. Credit|Mar. Templ.|Del. Templ.|Marg+ Templ|MTF Templ|PTST Templ|MTF Marg%|PTST Marg%|Del Marg%|PTST Sq. Off|MTF|PTST|O.O.|Insr. Templ.|D O S S|Auto. Sq.|Only Sq. O.|Marg %|T2T %|Brok Marg%|Initial|Expo.|A. Long|A. Short|S. Long|S. Short|S. Sell|S. Buy|M List|Del. List|M+ List|MTF List|PTST List|A. MTM. Sq.|M O on M|Prof. on MTM|M D H|D D H|MTF H|PTST H|M+ D H|S Tr Mod|Brok.";

                lnColumnWidth = "60|100|40|40|40|40|40|40|40|40|60|40|60|80|60|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50|50";

                // Type codes are passed straight through to the generator.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|NI|N2|N2|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|N2|N2|NI|NI|NI|NI|NI|NI|NI|C|C|C|C|C|N2|N2|N2|NI|NI|NI|NI|C|NI|NI|NI|N2|N2|N2|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI|NI";

                lcFieldName = "cClientcode|cClientname|cFamily|cBranchcode|cTermcode|cDealercode|cTeamleader|cIntroducercode|cRelationshipcode|cSubFamily|cCtclBranchcode|nPeriodicity|cTemplatecode|cPeriodicity|cRulesproductname|nMarginIndicator|nClienmarginperc|nTopupMargin|nincludemtmp|nIncludemtml|nIncludeexpmargin|nIncludebookedprofit|nIncludebookedloss|nIncludenetpremium|nIncludesurveillance|nPresquareoffmode|nAutosquareoffmode|nForcesquareoffmode|nMTMpresquareoffpercentage|nMTMautosquareoffpercentage|NewClient|nMaxorders|nMarginallowed|nDeliveryallowed|nMarginplusallowed|nIncludecollateralbenefit|nIncludecreditforsale|cMargintemplateid|cDeliverytemplateid|cMarginplustemplateid|cMTFtemplateid|cPTSTtemplateid|nMTFMarginperc|nPTSTMarginperc|nDeliverymarginpercentage|nPTSTsquareoffmode|nMTFallowed|nPTSTallowed|nOwnordersallowed|cInstrumenttemplatedcode|nAllowdelordershortselling|nAllowautosquareoff|nAllowonlysqrofforders|nMarginpercent|nT2Tpercent|nBrokermarginpercent|nInitialallow|nExposureallow|nAllowaddlong|nAllowaddshort|nSpeciallong|nSpecialshort|nStopselling|nStopbuying|nMarginallowedlist|nDeliveryallowedlist|nMarginplusallowedlist|nMTFallowedlist|nPTSTallowedlist|nInactonmtmsqoff|nInclmtmprofitonmtm|nInclbookprofonmtm|nMargindephead|nDeliverydephead|nMTFdeposithead|nPTSTdeposithead|nMarginplusdephead|nSurvtrademodify|nIncludebrokerage";

                // "N" hides a column. For example, entry 3 hides Family, while entries 1 and 2
                // show Client Code and Client Name.
                lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";



                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConFrontExpClient, "", false);
            }
        }

        /// <summary>
        /// Handles the Click event of the btnBasic_Export control.
        /// </summary>
        private void btnBasic_Exportclick()
        {
            // The export runs asynchronously; the rows and the zip arrive in
            // loData_ExportFrontendprefCompleted.
            try
            {
                // Clears the grid first, so the Excel export finds no data until this request
                // succeeds.
                grConFrontExpClient.ItemsSource = null;
                tcVersionControl = string.Empty;
                tcFrontPrExportfile = string.Empty;
                IsLoading = true;
                // Each click creates a new client with its own handler; loData then refers to this
                // client.
                loData = ServiceFactory.CreateMasterClient();
                // For example, "Template" becomes "TEMPLATE", which is not "CLIENT", so the code
                // is 1.
                Int32 COde = cboExportCriteria.Text.ToString().ToUpperInvariant().Equals("CLIENT") ? 0 : 1;
                loData.ExportFrontendprefCompleted += new EventHandler<ExportFrontendprefCompletedEventArgs>(loData_ExportFrontendprefCompleted);
                // Only the provider code, the version value, the criteria code and the empty file
                // name vary between calls; the other arguments are fixed.
                loData.ExportFrontendprefAsync(1, "", 1, "", 1, "", 1, "", 1, "", 1, "", 1, "", 1, "", 1, "", tnSoftwareprovider, "", "", Convert.ToString(cboVersionControl.EditValue), COde, tcFrontPrExportfile);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// Handles the Click event of the btnBasic_Excel control.
        /// </summary>
        private void btnBasic_Excelclick()
        {
            try
            {
                // ItemsSource is set only by a successful export, so after a failed or pending
                // export this branch shows "Data Not Found".
                if (grConFrontExpClient.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // Audit entry for the Excel click. Its completion is not awaited, and the
                    // handler only detaches itself.
                    mOptionHistory.OptionHistoryAsync("Masters", "General Utilities - Export Utilities - FT Front End Preference - Excel Click", 2174, null);
                    this.Cursor = Cursors.Wait;
                    sRepHdr = "Ft Front End Preference Export";
                    lcColorField = string.Empty; lcColor = string.Empty;
                    // Writes the grid's current rows and columns using the given report header and
                    // company value. Any non-empty returned text is then shown to the user.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grConFrontExpClient, "FTFrontEndPrefExport.xml", "FTFrontEndPrefExport", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion, 0);
                    if (lcStr != "")
                    {
                        // The "99~" and "01~" markers are stripped before the text is displayed.
                        MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("Data Not Found to Export", "Not Found");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        //Serive completed event for save audit
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Detaches once the audit call completes. The call's result is not inspected.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Handles the ExportFrontendprefCompleted event of the loData control.
        /// </summary>
        void loData_ExportFrontendprefCompleted(object sender, ExportFrontendprefCompletedEventArgs e)
        {
            try
            {
                // The loading flag is cleared before anything else, so it also clears on error.
                IsLoading = false;
                loData.ExportFrontendprefCompleted -= new EventHandler<ExportFrontendprefCompletedEventArgs>(loData_ExportFrontendprefCompleted);
                mtemplist1 = new List<RenbevexFrontEndPrefSC>();
                mList = new List<ListContainer>();
                // A fresh empty zip object, so the later ZipName read still has an object when
                // decoding fails.
                _Getfile = new clsZipFile();
                // On success, the first container holds the grid rows and the second holds the zip
                // name and bytes.
                if (DeCompressor.ErrorHandle(e.Error, "", null)
                        && DeCompressor.Execute(e.Result, out mList, true, "", ""))
                {
                    mtemplist1 = DeCompressor.Execute<List<RenbevexFrontEndPrefSC>>(mList[0].ListItem, "");

                    grConFrontExpClient.ItemsSource = mtemplist1;
                    _Getfile = DeCompressor.Execute<clsZipFile>(mList[1].ListItem, "");
                }
                // The server-supplied zip name becomes the default file name in the save dialog.
                _FileName = _Getfile.ZipName;
                ErrorWindow.Result expoVal = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.OkCancel);

                if (expoVal == ErrorWindow.Result.Yes)
                {
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.zip";
                    objSFD.Filter = "All files (*.zip)|*.zip";
                    objSFD.FileName = _FileName;
                    // Nothing is written unless the user confirms the dialog.
                    if (objSFD.ShowDialog() == true)
                    {
                        // The check and delete act only on the full path picked in the dialog.
                        if (File.Exists(objSFD.FileName))
                        {
                            File.Delete(objSFD.FileName);
                        }
                        // The dialog's OpenFile opens the chosen path for writing, and the zip
                        // stream is written into it.
                        System.IO.BinaryWriter sw = new System.IO.BinaryWriter(objSFD.OpenFile());
                        sw.Write(_Getfile.ZipStream);
                        sw.Close();
                        ErrorWindow.Result De_compress = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.YesNo);

                        #region DeCompress
                        // Answering Yes opens the saved zip through DeCompressor.UnZipFileOpen.
                        if (De_compress == ErrorWindow.Result.Yes)
                            DeCompressor.UnZipFileOpen(objSFD.FileName);
                        #endregion DeCompress

                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Handles the getExchRuleCompleted event of the loData control.
        /// </summary>
        void loData_getExchRuleCompleted(object sender, getExchRuleCompletedEventArgs e)
        {
            try
            {
                // Detaches from whichever client loData holds at this moment.
                loData.getExchRuleCompleted -= new EventHandler<getExchRuleCompletedEventArgs>(loData_getExchRuleCompleted);
                mtemplist = new List<RenbevexFrontEndPrefSC>();
                if (DeCompressor.ErrorHandle(e.Error, "", null)
                && DeCompressor.Execute(e.Result, out mtemplist, true, "", ""))
                {
                    // Only the first row is used. An empty list throws here, and the exception is
                    // logged by the catch below.
                    tcCommodityFirm = mtemplist[0].cClientcode;
                }
                // The list is needed only to read that one value, so it is released at once.
                mtemplist = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Gets the title.
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            return "FT Front End Preference Export";
        }

        /// <summary>
        /// Gets the default focusable control.
        /// </summary>
        /// <value>The default focusable control.</value>
        public Control DefaultFocusableControl
        {
            // Focus starts on the export criteria combo.
            get { return cboExportCriteria; }
        }

        /// <summary>
        /// Disposes this instance.
        /// </summary>
        public void Dispose()
        {
            if (loData != null)
            {
                // Abort comes before the handlers are detached, so pending replies cannot reach
                // fields that are cleared below.
                loData.Abort();
                loData.ExportFrontendprefCompleted -= new EventHandler<ExportFrontendprefCompletedEventArgs>(loData_ExportFrontendprefCompleted);
                loData.getExchRuleCompleted -= new EventHandler<getExchRuleCompletedEventArgs>(loData_getExchRuleCompleted);
                loData = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            _listversion = null;
            _listExportCrite = null;
            lstShortcutInfo = null;
            mtemplist1 = null;
            mList = null;
            _Getfile = null;
            mtemplist = null;
            // The combo event handlers are removed before the controls themselves are set to null.
            this.cboExportCriteria.KeyDown -= new System.Windows.Input.KeyEventHandler(this.cboExportCriteria_KeyDown);
            this.cboVersionControl.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.cboVersionControl_popupclosed);
            tcCommodityFirm = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            tcVersionControl = null;
            tcFrontPrExportfile = null;
            sRepHdr = null;
            lcColorField = null;
            lcColor = null;
            lcStr = null;
            _FileName = null;
            grdColumnGenerate = null;
            // Drops the references to named controls so the disposed view holds none of them.
            LayoutRoot = null;
            grpSelction = null;
            cboExportCriteria = null;
            cboVersionControl = null;
            btnBasic = null;
            grConFrontExpClient = null;
            grVwFrontExpClient = null;
            _CurrActionControl = null;
        }
    }

}
