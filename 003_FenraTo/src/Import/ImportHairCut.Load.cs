/*
 * A multi-purpose import screen. Its layout, labels, grid columns and permission checks depend on
 * the option string or form-type value passed to one of the two constructors. Each constructor
 * builds the visual tree, wires buttons and shortcuts and runs PageLoad, then shows, hides or
 * relabels layout groups for its option. For some options it starts an asynchronous role lookup:
 * CheckRole through the addon service or CheckTradeRole through the import service, with
 * completion handlers defined elsewhere in the class. SetMaster starts a master-data load for the
 * reversal-payment option, and PrepareExchangeOption turns the exchange/booktype combo text into a
 * SQL filter fragment.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using Model;
using DevExpress.Xpf.Printing;
using FenraTo.ImportProxy;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using System.IO;
using System.Globalization;
using System.ServiceModel;
using FenraTo.SystemSupport.TransactionUpload;
using FenraTo.UtilityServiceProxy;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using System.Data.OleDb;
using ICSharpCode.SharpZipLib.Zip;
using System.Data.SqlClient;
using DevExpress.Export;
using DevExpress.XtraPrinting;
using System.Diagnostics;
using Microsoft.VisualBasic.FileIO;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
using System.Windows.Input.StylusPlugIns;
using FenraTo.AddonProxy;
using TalteTra;
using System.Windows.Markup;

namespace FenraTo.Import
{
    #region Local Variables
    /// <summary>
    /// ImportHairCut :UserControl
    /// </summary>
    public partial class ImportHairCut : BaseControl
    {
        /// <summary>
        /// Service clients stay null until a method creates them: loWebSrv in CheckTradeRole,
        /// mAddonProxy in CheckRole and loUtility in SetMaster. Each of those calls makes a new
        /// client and attaches its handler.
        /// </summary>
        ImportServiceClient loWebSrv = null;
        DayToDayServiceClient loData = null;
        MainReportsServiceClient loMainReport = null;
        QuanevoDataServiceClient objQuanevo = null;
        UtilityServiceClient loUtility = null;
        AutoTransUpload objAutoTrade = null;
        AddonServiceClient mAddonProxy = null;
        /// <summary>
        /// Only the form-type constructor assigns this. The option-string constructor leaves it at
        /// its default value.
        /// </summary>
        FormTypeName _FormTypeName = default(FormTypeName);
        public App app = Application.Current as App;
        PaymentImport paymentImport = null;
        LDSearchWindow mSearchBox = new LDSearchWindow();
        CheckEditSettings chkSelect = new CheckEditSettings();
        UploadControl UploadVar = new UploadControl();
        UploadControl UploadVar2 = new UploadControl();
        /// <summary>
        /// OptionName drives nearly every branch in this file. The first constructor copies it from
        /// its argument, and the second sets it only for brImpindfile.
        /// </summary>
        string lcVarFile = string.Empty, tcSourceFilePath = string.Empty, lcVarFile2 = string.Empty, OptionName = string.Empty, lcBooktype = string.Empty, p_Error = string.Empty;
        string FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;
        string tcFilename = string.Empty, tcPS03Filename = string.Empty, tcExchangecode = string.Empty, tcBooktypecode = string.Empty, tcBooktype = string.Empty, tcSegmentPermitted = string.Empty;
        int tnSettlement = 0;
        string tcExchangeOperation = string.Empty, tcNsdlbooktype = string.Empty, tcCdslbooktype = string.Empty, tcSeries = string.Empty, tcBankcode = string.Empty, tcExchange = string.Empty, tcNarration1 = string.Empty, tcNarration2 = string.Empty, tcNarration3 = string.Empty;
        string tcNarration4 = string.Empty;
        int tnAngleselection = 0, tnIgnoreThirdpartychq = 0, tnProductcode = 0;
        string tcFiletype = string.Empty, tcBanktype = string.Empty;

        List<GetBeneficiaryToPool> _listSerachDepos = null;
        List<GetBeneficiaryToPool> _listDPDetails = null;
        /// <summary>
        /// Unlike the neighbouring list fields, this one starts as an empty list rather than null.
        /// </summary>
        List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        GetBeneficiaryToPool obj = null;
        List<ImportRCBDLDataSC> _listRCBCL = null;
        List<ImportRCBDLDataSC> _FilteredList = null;
        List<ImportNSEPrnDataSC> _listNSEPrn = null;
        List<ImportExtBrankSC> _listExtBank = null;
        List<GetTransactionType> Ecode = null;
        List<AribitrageClientsSC> _listArbitrage = null;

        getSettlementMaster loRow = null;
        List<Booktype> _BookType = null;
        List<getExchangemaster> _listExchange = null;
        List<AllCompanies> _listFirms = null;
        List<getNarrationmaster> _Narration = null;
        getNarrationmaster ccbonarratonselecteditem = null;
        getNarrationmaster mboj = null;
        List<Reversepayment> _Reversepay = null;
        List<getSeriesmaster> _listJvSeries, _listLedgerSeries = null;
        List<tbllds> lstShortcutInfo = null;
        List<getSearchData> _Searchcl = null;
        getClientlisttable selectedBank = null;
        string strRoleName = string.Empty;
        bool lbClientCheck = false;
        List<FoBanScripSC> _listFOBanScrip = null;
        List<ListContainer> mList = null, mlist = null;
        List<ScReciptImport> _receipt = null;
        List<ScJvImport> _Jvdet = null;
        string lcxmlReversalPayfile = string.Empty;
        List<ListContainer> mListContainer = null;
        string tcMailFileName = string.Empty, tcMailFileName1 = string.Empty;
        getSearchData loRange = null;
        bool lOkEnable = false;
        #endregion
        
        #region ImportHairCut Method
        /// <summary>
        /// Option-string constructor. Tab settings come before InitializeComponent, and the
        /// option-specific layout comes after PageLoad and ShortCutBind. The later settings are
        /// applied on top of whatever state those calls leave.
        /// </summary>
        public ImportHairCut(string OptionType)
        {
            OptionName = OptionType;
            // Only these two options set ActAsTabControl true here, each with a fixed header.
            // Every other option leaves it untouched at this point, and most later branches set it
            // false.
            if (OptionName == "brAddonUtili1271" || OptionName == "brAddonUtili1410")
            {
                ActAsTabControl = true;
                if (OptionName=="brAddonUtili1271")
                    TabHeader = "Convert NSE - Close:Out File to Normal TR File";
                 else
                    TabHeader = "External Bank File Interface";
            }

            InitializeComponent();
            ButtonFuncCall();
            _CurrActionControl = navCrud;
            PageLoad();
            ShortCutBind();

            // These first three checks are separate ifs, so each one is tested regardless of the
            // others. From the brClientMast block on, an else-if chain runs at most one branch.
            if (OptionName == "brPersonalAd2070")
            {
                lgapprovedscrip.Visibility = lgapplyPoa.Visibility = System.Windows.Visibility.Visible;
                CheckTradeRole();
            }
            // Relabels the path fields, shows the second grid and builds its columns. CheckRole
            // then requests the EKYCFILEIMPORT role for this option.
            if (OptionName == "brPersonalAd2659")
            {
                lblExchange.Visibility = System.Windows.Visibility.Collapsed; ;
                lblImportTZScrip.Label = "Modified Data";
                lblPathofVarFile.Label = "Path of File";
                lyoutgrid2.Visibility = System.Windows.Visibility.Visible;
                GridColumnGenerator();
                CheckRole();
            }
            
            // Overrides the header and turns on export, import and clear-data buttons. It then
            // wires the search window and loads series and narration masters through SetMaster
            // before checking roles.
            if (OptionName == "brDalvezoRe2636")
            {
                TabHeader = "Reversal Payment Entry";
                lblExchange.Visibility = lblImportTZScrip.Visibility = lblBankcode.Visibility = lblBankName.Visibility = ccboExchange.Visibility = System.Windows.Visibility.Collapsed;
                lblPathofVarFile.Label = "Payment Reversal File";
                navCrud.ShowExport = true;
                navCrud.ShowImport = true;
                navCrud.ShowClearData = true;
                navCrud.EnableButton(ButtonType.Process, true);
                navCrud.EnableButton(ButtonType.Import, true);
                navCrud.EnableButton(ButtonType.ClearData, true);
                lyoutgrid.Visibility=lygrpDiv.Visibility = Visibility.Visible;

                // The search window exists for every instance from field initialisation, but its
                // Closed and SearchDone handlers are attached only for this option.
                mSearchBox.Closed += new System.EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                GridColumnGenerator();
                SetMaster();
                // "brDalvezoRe2636" has no case of its own in CheckRole, so it falls to the final
                // branch and requests the REVERSEPAYIMPORT and REVERSEPAYEXPORT roles.
                CheckRole();
            }
            // The file-path label comes from a nested conditional: brClientMast1841 gets the
            // reversal label, brClientMast2880 the non-POA client label, and brClientMast2876 the
            // remaining label. A role check runs only for 1841 and 2876.
            if (OptionName == "brClientMast1841" || OptionName == "brClientMast2876" || OptionName == "brClientMast2880")
            {
                ActAsTabControl = false;
                lblExchange.Visibility = lblImportTZScrip.Visibility = ccboExchange.Visibility = System.Windows.Visibility.Collapsed;
                lblPathofVarFile.Label = OptionName == "brClientMast1841" ? "Spice Reversal File" : OptionName == "brClientMast2880" ? "Spice NON-POA Client File" : "Spice Non -Reversal File";
                if (OptionName == "brClientMast1841" || OptionName == "brClientMast2876")
                    CheckTradeRole();
            }
            else if (OptionName == "brClientMast1817" || OptionName == "brClientMast2875")
            {
                ActAsTabControl = false;
                navCrud.ShowExport = true;
                navCrud.ShowImport = false;
                navCrud.EnableButton(ButtonType.Process, false);
                lygDpDetails.Visibility = Visibility.Visible;
                lblPOAId.Visibility = Visibility.Visible;
                lblImportTZScrip.Visibility = lblPathofVarFile.Visibility = btnPath.Visibility = System.Windows.Visibility.Collapsed;
                if (OptionName == "brClientMast1817")
                {
                    lyTradeUpload.Visibility = System.Windows.Visibility.Visible;
                    lyTradeUpload.Label = "DDPI client export";
                }
            }
            else if (OptionName == "brdemflconv997")
            {
                ActAsTabControl = false;
                lyoutgrid.Visibility = lyPayoutDate.Visibility=Visibility.Visible;
                lblPathofVarFile.Label = "RCBDL File for Conversion";
                lblExchange.Visibility = lblImportTZScrip.Visibility = Visibility.Collapsed;
                lytgRcbdl.Visibility = Visibility.Visible;
                
                dtxtPayoutDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                cboExchangeBooktype.Width = 274;
                GridColumnGenerator();
                CheckRole();
            }
            else if (OptionName == "brps03gen1616")
            {
                ActAsTabControl = false;
                navCrud.ShowOk = true;
                navCrud.ShowImport = false;
                lblPathofVarFile.Label = "PS04 File";
                lblExchange.Visibility = lblImportTZScrip.Visibility = lblDepository.Visibility = lblDirectPayout.Visibility = Visibility.Collapsed;
                lytgRcbdl.Visibility = Visibility.Visible;
                lytgPathofVarFile2.Visibility = Visibility.Visible;
                lytgSimplyMergeFile.Visibility = Visibility.Visible;
            }
            else if (OptionName == "brps03gen1614")
            {
                ActAsTabControl = false;
                navCrud.ShowOk = true;
                navCrud.ShowImport = false;
                lblImportTZScrip.Visibility = lblPathofVarFile.Visibility = btnPath.Visibility = System.Windows.Visibility.Collapsed;
                lblExchange.Visibility = lblDepository.Visibility = lblDirectPayout.Visibility = Visibility.Collapsed;
                lytgRcbdl.Visibility = Visibility.Visible;
                lyoutgrid.Visibility = Visibility.Visible;
                GridColumnGenerator();
            }
            else if (OptionName == "brdemflconv1151")
            {
                ActAsTabControl = false;
                lyoutgrid.Visibility = lyPayoutDate.Visibility=Visibility.Visible;
                cboExchangeBooktype.Width = 275;
                dtxtPayoutDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                lblDirectPayout.Visibility = lblExchange.Visibility = lblImportTZScrip.Visibility = Visibility.Collapsed;
                lytgRcbdl.Visibility = Visibility.Visible;
                lblDepository.Visibility = Visibility.Collapsed;
                lblFiletoconvert.Visibility = Visibility.Visible;
                lblDepository.Label = "File to Convert";
                lblPathofVarFile.Label = "NSE Prn File for Conversion";
                // The conversion list holds exactly two fixed types; the combo shows and returns
                // the TrType text.
                Ecode = new List<GetTransactionType>();
                Ecode.Add(new GetTransactionType() { TrType = "CADT" });
                Ecode.Add(new GetTransactionType() { TrType = "DFRS" });
                ccboConvFile.DisplayMember = "TrType";
                ccboConvFile.ValueMember = "TrType";
                ccboConvFile.ItemsSource = Ecode;
                // Index 1 preselects the second entry, "DFRS".
                ccboConvFile.SelectedIndex = 1;

                GridColumnGenerator();
                CheckRole();
            }
            else if (OptionName == "brdemflconv1960")
            {
                ActAsTabControl = false;
                lyoutgrid.Visibility = lyPayoutDate.Visibility=Visibility.Visible;
                dtxtPayoutDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtxtDataDownloadDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lblPathofVarFile.Label = "ARBDL File for Conversion";
                lblExchange.Visibility = lblImportTZScrip.Visibility = Visibility.Collapsed;
                lytgRcbdl.Visibility = Visibility.Visible;
                GridColumnGenerator();
                CheckRole();
            }
            else if (OptionName=="brAddonUtili1271")
            {
                lyoutgrid.Visibility=lblIgSTT.Visibility = Visibility.Visible;
                lblPathofVarFile.Label = "Csv File for Conversion";
                lblExchange.Visibility = lblImportTZScrip.Visibility = Visibility.Collapsed;
                lytgRcbdl.Visibility = Visibility.Visible;
                lblDepository.Visibility = Visibility.Collapsed;
                lblDirectPayout.Label = "Credit Close Out File";
                lblDataDownloadDate.Visibility = Visibility.Visible;
                dtxtDataDownloadDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lyTradeUpload.Visibility = Visibility.Visible;
                GridColumnGenerator();
                CheckRole();
            }
            else if (OptionName == "brAddonUtili1410")
            {
                navCrud.ShowSampleFile = true;
                lyoutgrid.Visibility=lyAcNo.Visibility = Visibility.Visible;
                lblImportTZScrip.Visibility = Visibility.Collapsed;
                lblCBSeries.Visibility=lytgCashBankDtls.Visibility = Visibility.Visible;
                lblFileType.Visibility = lytgNarration.Visibility=lyExBankUpload.Visibility = Visibility.Visible;
                lycrud.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
                lyitmpurpose.Visibility = Visibility.Visible;
                GridColumnGenerator();
                CheckTradeRole();
            }
            else if (OptionName == "braddonpart22505")
            {
                ActAsTabControl = false;
                navCrud.ShowSampleFile = true;
                lblPathofVarFile.Label = "Update In-Active Scrip";
                lblImportTZScrip.Visibility = Visibility.Collapsed;
            }
            else if (OptionName == "brAsianCERCF1281")
            {
                ActAsTabControl = false;
                cboFirmSelection.KeyDown += new KeyEventHandler(cboFirmSelection_KeyDown);
                navCrud.ShowOk = true;
                navCrud.ShowImport = false;
                navCrud.EnableButton(ButtonType.Process, false);
                lblExchange.Visibility = Visibility.Collapsed;
                lblExchange.VerticalAlignment = VerticalAlignment.Center;
                lblImportTZScrip.Visibility = lblPathofVarFile.Visibility = btnPath.Visibility = System.Windows.Visibility.Collapsed;
                lyoutgrid.Visibility=lytgBenInfo.Visibility = Visibility.Visible;
                dtxtBenStkUpto.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                GridColumnGenerator(); 
            }
            else if (OptionName == "brftmenu2563" || OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570")
            {
                ActAsTabControl = false;
                navCrud.ShowOk = true;
                navCrud.ShowImport = false;
                navCrud.EnableButton(ButtonType.Process, false);
                lblexchandbooktype.Visibility = lblDepository.Visibility = lblDirectPayout.Visibility = lblImportTZScrip.Visibility = System.Windows.Visibility.Collapsed;
                lblExchange.Visibility = OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570" ? Visibility.Visible : Visibility.Collapsed;
                lytgRcbdl.Visibility = Visibility.Visible;
                lytgPathofVarFile2.Visibility = Visibility.Visible;
                lblPathofVarFile.Label = "Bhav Copy File";
                lblPathofVarFile2.Label = "Ban Scrip File";
                dtxtTransactionDate.EditValue = DateTime.Today;
                lyoutgrid.Visibility = Visibility.Visible;
                GridColumnGenerator();
            }
        }

        /// <summary>
        /// Each call creates a fresh addon client and attaches
        /// mAddonProxy_GetRolesDetailsCompleted; the answer arrives there asynchronously. Up to two
        /// role names are sent, with empty strings in unused slots and null as user state. For
        /// example, brdemflconv997 sends ("IMPRCBDLFILE", "", ""). Any option not listed, including
        /// brDalvezoRe2636, falls to the reverse-payment pair.
        /// </summary>
        private void CheckRole()
        {
            mAddonProxy = ServiceFactory.CreateAddonServiceClient();
            mAddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mAddonProxy_GetRolesDetailsCompleted);
            if (OptionName == "brImpindfile2920")
                mAddonProxy.GetRolesDetailsAsync("IMPSNAPSHORTPEAKMAR", "", "", null);
            else if (OptionName == "brPersonalAd2659")
                mAddonProxy.GetRolesDetailsAsync("EKYCFILEIMPORT", "", "", null);
            else if(OptionName == "brdemflconv997")
                mAddonProxy.GetRolesDetailsAsync("IMPRCBDLFILE", "", "", null);
            else if(OptionName == "brdemflconv1151")
                mAddonProxy.GetRolesDetailsAsync("IMPNSEPRNFILE", "", "", null);
            else if(OptionName == "brdemflconv1960")
                mAddonProxy.GetRolesDetailsAsync("IMPARBDLFILE", "", "", null);
            else if (OptionName == "brAddonUtili1271")
                mAddonProxy.GetRolesDetailsAsync("CONVNSESQOFFFILES", "AUTOTRADEUPLOAD", "", null);
            else
                mAddonProxy.GetRolesDetailsAsync("REVERSEPAYIMPORT", "REVERSEPAYEXPORT", "", null);
        }

        /// <summary>
        /// The three lists are replaced with empty ones before the asynchronous request, so they
        /// are non-null while loUtility_GetMasterdetCompleted is pending.
        /// </summary>
        void SetMaster()
        {
            _listJvSeries = new List<getSeriesmaster>();
            _listLedgerSeries = new List<getSeriesmaster>();
            _Narration = new List<getNarrationmaster>();
            loUtility = ServiceFactory.CreateUtilityServiceClient();
            loUtility.GetMasterdetCompleted += new EventHandler<FenraTo.UtilityServiceProxy.GetMasterdetCompletedEventArgs>(loUtility_GetMasterdetCompleted);
            loUtility.GetMasterdetAsync(null);
        }

        /// <summary>
        /// IsLoading is raised before the request is sent. Every branch of the mapping assigns a
        /// non-empty role name, so the request is sent on every call, and the result comes back in
        /// loWebSrv_CheckTradeRoleCompleted.
        /// </summary>
        private void CheckTradeRole()
        {
            IsLoading = true;
            if (OptionName == "brPersonalAd2070")
                strRoleName = "IMPORTHAIRCUT";
            else if (OptionName == "brClientMast1841")
                strRoleName = "SPICEPOAREVERSAL";
            else if (OptionName == "brClientMast2876")
                strRoleName = "SPICENONPOAREVERSAL";
            else if (OptionName == "brClientMast2880")
                strRoleName = "SPICEPOAREGISTRATION";
            else if (OptionName == "braddonpart22505")
                strRoleName = "INACTIVESCRIP";
            else
                strRoleName = "ReceiptImport";

            if (!string.IsNullOrWhiteSpace(strRoleName))
            {
                loWebSrv = ServiceFactory.CreateImportClient();
                loWebSrv.CheckTradeRoleCompleted += new EventHandler<FenraTo.ImportProxy.CheckTradeRoleCompletedEventArgs>(loWebSrv_CheckTradeRoleCompleted);
                loWebSrv.CheckTradeRoleAsync(strRoleName, null);
            }
        }

        /// <summary>
        /// Form-type constructor. Its order differs from the other constructor: InitializeComponent
        /// and ShortCutBind run before the layout choices, and ButtonFuncCall and PageLoad run
        /// after them.
        /// </summary>
        public ImportHairCut(FormTypeName _FormTypeName)
        {
            this._FormTypeName = _FormTypeName;
            InitializeComponent();
            ShortCutBind();
            // brImpsnapshotfile and brImpindfile are built as non-tab screens, and every other
            // form type becomes a tab. Only brImpindfile gets the snapshot layout.
            if (this._FormTypeName == FormTypeName.brImpsnapshotfile || this._FormTypeName == FormTypeName.brImpindfile)
            {
                lblVarPer.Visibility = lblAddVar.Visibility = Visibility.Visible;
                if (this._FormTypeName == FormTypeName.brImpindfile)
                {
                    // Setting OptionName here is what makes CheckRole request IMPSNAPSHORTPEAKMAR
                    // later in this constructor.
                    ActAsTabControl = false; navCrud.ShowSampleFile = true; OptionName = "brImpindfile2920";
                    dtxtTransactionDate.EditValue = DateTime.Today;

                    lytgRcbdl.Visibility = Visibility.Visible;
                    lyTransDate.Visibility = Visibility.Visible;
                    lyPayoutDate.Visibility = Visibility.Collapsed;
                    lblexchandbooktype.Visibility = lblDepository.Visibility = lblFiletoconvert.Visibility = lblDirectPayout.Visibility = lblIgSTT.Visibility = Visibility.Collapsed;
                    lblDataDownloadDate.Visibility = lblAddVar.Visibility = Visibility.Collapsed;
                    lblVarPer.Label = "Snap Shot";
                    lblPathofVarFile.Label = "File Path";
                    // The snapshot spinner accepts 1 to 10 and starts at 1.
                    nspnVarPer.MinValue = new decimal(1);
                    nspnVarPer.MaxValue = new decimal(10);
                    nspnVarPer.Value = new decimal(1);

                }
                else
                    ActAsTabControl = false;
            }
            else
            {
                ActAsTabControl = true;
            }
            ButtonFuncCall();
            _CurrActionControl = navCrud;
            // Both constructors end up hiding the TZ-scrip label. This one also hides its checkbox
            // explicitly.
            lblImportTZScrip.Visibility = Visibility.Collapsed;
            chkImpTZScrip.Visibility = Visibility.Collapsed;
            PageLoad();
            // The role check runs after PageLoad and only for brImpindfile.
            if (this._FormTypeName == FormTypeName.brImpindfile)
                CheckRole();
        }
        /// <summary>
        /// Builds an " and (...)" SQL fragment for table alias _Alias from the combo text. Example:
        /// the text "ab;FU;7" with alias "fo" returns " and ( ( fo.Exchcode = 'AB' and fo.Egroup =
        /// 'FU' and fo.Vallan = '7' ) ) ". The same text with alias "sauda" returns an empty
        /// string.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            string lcReturn = string.Empty;
            // Text with fewer than three ';' parts leaves the result empty, and parts beyond the
            // third are ignored. The exchange code and group are upper-cased, while the third part
            // is only trimmed.
            string[] loArray = cboExchangeBooktype.Text.Split(new char[] { ';' });
            if (loArray.Length > 2)
            {
                string lcExchcode = EscapeSqlLiteral(loArray[0].Trim().ToUpperInvariant());
                string lcEgroup = EscapeSqlLiteral(loArray[1].Trim().ToUpperInvariant());
                string lcVallan = EscapeSqlLiteral(loArray[2].Trim());
                // The alias is compared case-insensitively, so "Sauda" and "SAUDA" take the same
                // branch.
                if (_Alias.ToUpperInvariant() == "SAUDA")
                {
                    // For the SAUDA alias a clause is added only when the group is none of FU, YF,
                    // YE and FB. Any of those four groups leaves the result empty.
                    if (loArray[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" && loArray[1].Trim().ToUpperInvariant() != "YF" && loArray[1].Trim().ToUpperInvariant() != "YE" && loArray[1].Trim().ToUpperInvariant() != "FB")
                    {
                        lcReturn += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = '{5}' ) or", _Alias, lcExchcode, _Alias, lcEgroup, _Alias, lcVallan);
                    }
                }
                else
                {
                    // This is the exact complement of the SAUDA test: every other alias gets a
                    // clause only for FU/YF/YE/FB groups. For a given combo text,
                    // exactly one of the two branches can produce a clause.
                    if (loArray[1].Trim().ToUpperInvariant() == "FU" || loArray[1].Trim().ToUpperInvariant()=="YF" || loArray[1].Trim().ToUpperInvariant() == "YE" || loArray[1].Trim().ToUpperInvariant() == "FB")
                    {
                        lcReturn += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = '{5}' ) or", _Alias, lcExchcode, _Alias, lcEgroup, _Alias, lcVallan);
                    }
                }
                // Removing the last two characters drops the trailing "or" and keeps its preceding
                // space. With no clause the method returns an empty string, which adds no filter.
                if (lcReturn.Length > 0)
                    lcReturn = string.Format(" and ({0}) ", lcReturn.Substring(0, lcReturn.Length - 2));
            }
            return lcReturn;
        }

        /// <summary>
        /// Doubles each single quote so the value stays inside its quoted SQL literal; null becomes
        /// an empty string.
        /// </summary>
        private static string EscapeSqlLiteral(string value)
        {
            return (value ?? string.Empty).Replace("'", "''");
        }
        #endregion
    }
}
