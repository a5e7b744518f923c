/*
 * Drives one screen that works in three modes, chosen by the option string given to the
 * constructor: "brBeneificia870" and "brBeneificia912" build beneficiary-to-client instructions,
 * and "brDpPoolDeta1440" builds POA to NBFC beneficiary transfers. The constructor shapes the
 * grids, the criteria and the buttons for the mode, and it asks the data service for the
 * depository, reason, serial and exchange lists. Refresh calls GetPoaToNbfcInstructionAsync, and
 * its callback fills the grids and the list fields that Ok, Export, Excel and SMS read later. Ok
 * (instruction modes) and Export (1440 mode) compress those lists and upload them under a new GUID
 * file name. The upload callback then starts a second service call, and its result is previewed,
 * printed, saved or opened as reports.
 */
#region NameSpaces

using DevExpress.Xpf.Editors.Settings;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Native;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.PropertyGrid;
using DevExpress.Xpf.RichEdit;
using DevExpress.Xpf.Printing;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.QueryData;
using TalteTra;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Shapes;
using AppControls;
using DevExpress.Printing.Core;
using DevExpress.XtraReports;
using System.Data;
using System.Data.SqlClient;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Core.Import;
using FenraTo.Web.Reports;

#endregion NameSpaces

namespace FenraTo.QuanevoData.DpPool_Details
{
    public partial class POAtoNBFCBeneficiary : AppControls.BaseControl, IBaseControl
    #region Class variable
    {
        /// <summary>
        /// Data service client used for the depository list and the POA to NBFC export; each use
        /// builds a fresh client through ServiceFactory and overwrites this field, so Dispose can
        /// only unhook and abort the most recent one.
        /// </summary>
        QuanevoDataServiceClient mclient = null;
        /// <summary>
        /// Report service client, replaced on every Refresh, CallDosFile and instruction upload;
        /// the Window Preview paths call DownloadFile on whichever instance is current, so they
        /// rely on Refresh having created one first.
        /// </summary>
        MyServiceClient objService = null;
        AddonServiceClient mOptionHistory = null;
        SearchBox grdColumnGenerate = null;
        FenraTo.SystemSupport.ImportDataFile.ImportExchange Exporttab = null;
        /// <summary>
        /// These six strings hold pipe-separated column specs that GridColumnGenerator fills and
        /// hands to SearchBox.Generate; the parts line up by position, so every string must have
        /// the same number of '|' parts.
        /// </summary>
        string lcFieldHeader = string.Empty; string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty; string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty; string lcColumnSummary = string.Empty;
        /// <summary>
        /// Mode string from the constructor; almost every branch in the class compares it to
        /// "brBeneificia870", "brBeneificia912" or "brDpPoolDeta1440", and any other value falls
        /// into the else branches.
        /// </summary>
        string OptionTyp = string.Empty;
        DocumentPreview DcmntPrvew = null;
        /// <summary>
        /// XML file name returned by the last successful Refresh (e.tcXMLFileName); it is later
        /// sent to the DOS file call, downloaded for the Window Preview report, and passed to the
        /// export as the bentopool file.
        /// </summary>
        string tcFilename = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Reloaded from the selected DP row on every Refresh and CallDosFile, so they always
        /// reflect the DP that was selected at the time of the last call.
        /// </summary>
        string tcDpid = string.Empty; string tcDepository = string.Empty;
        string tcTransferType = string.Empty; string tcInstructionType = string.Empty;
        string str = string.Empty;
        string lcFileName = string.Empty;
        Uploader objUploader = null;
        /// <summary>
        /// The fields from here down to lcDepository are filled only in the upload callback's POA
        /// branch, immediately before getPOAtoNBFCExportAsync reads them.
        /// </summary>
        string lcTransferreasoncode = string.Empty;
        string lcTransferreason = string.Empty;
        string lcCertificatesubject = string.Empty;
        string lcFilepath = string.Empty;
        string lcBentopoolXmlfile = string.Empty;
        string lcTransfercriteria = string.Empty;
        string lcInstructiontype = string.Empty;
        string lcDpcode = string.Empty;
        string lcDepository = string.Empty;
        string lcMenuName = string.Empty;
        int lnMenuUniqueID = 0;
        /// <summary>
        /// SMS dialog and the rows it shows; both are rebuilt on every SendSms call from the
        /// current _BenToClient list.
        /// </summary>
        LDSendSMS gcSMS = null; List<Model.SMSSEND> _lcSortedList = null;
        ListContainerObj container = null;
        SaveFileDialog objSFD = null;
        private List<getSettlementMaster> _listSettlementEntity = null;
        private List<GetBeneficiaryToPool> _listBentpool = null;
        private List<GetBeneficiaryToPool> _listStartSerial = null;
        private List<ListContainer> _listSearchDepository = null;
        private List<GetBeneficiaryToPool> _listSerachDepos = null;
        /// <summary>
        /// Items of the selection criteria combo. The combo is multi-select, and later code tests
        /// cboSelectionCriteria.Text with Contains, so each criterion string must not appear inside
        /// another one.
        /// </summary>
        private List<GetBeneficiaryToPool> SelCri = null;
        /// <summary>
        /// Full reason list from the depository callback; leDpDetails_SelectedIndexChanged narrows
        /// it to the selected depository before binding it to leReasons.
        /// </summary>
        private List<GetBeneficiaryToPool> _listReasons = null;
        List<getExchangemaster> _Exch = null;
        #endregion Class variable

        #region Constructor
        /// <summary>
        /// Builds the screen for the mode in OptTyp. OptionTyp has to be stored before
        /// GridColumnGenerator and ShortCutBind run, because both branch on it.
        /// </summary>
        public POAtoNBFCBeneficiary(string OptTyp)
        {
            InitializeComponent();
            OptionTyp = OptTyp;
            _CurrActionControl = navCrud;
            // Both instruction modes show the exchange, re-initialise, order and breakup groups
            // and the Ben* columns. They hide the transfer-type, instruction-type, POA, subject
            // and reason controls, which are used only by the 1440 mode.
            if (OptionTyp.Equals("brBeneificia870") || OptionTyp.Equals("brBeneificia912"))
            #region POA Beneficiary - Normal Options
            {
                GrpExch.Visibility = GrpReInt.Visibility = GrpOrder.Visibility = TabBreakupDetails.Visibility = Visibility.Visible;
                lytTransTyp.Visibility = lytInstuTyp.Visibility = GrpPOaID.Visibility = lytSubject.Visibility = GrpReson.Visibility = Visibility.Collapsed;
                colClientCode.Visible = colClientName.Visible = colProEnc.Visible = false;
                // Chained assignment: the five Ben* columns and navCrud.ShowSMS all become true in
                // one statement.
                colBenDpCode.Visible = colBenDepId.Visible = colBenStartNo.Visible = colBenMaxno.Visible = colBenPrifix.Visible =navCrud.ShowSMS= true;
                colBenOrgiStart.ShowInColumnChooser = true;
                // Fixes the order of the Ben* columns as DP code, dep id, start no, original
                // start, max no, prefix, at visible positions 1 to 6.
                colBenDpCode.VisibleIndex = 1;
                colBenDepId.VisibleIndex = 2;
                colBenStartNo.VisibleIndex = 3;
                colBenMaxno.VisibleIndex = 4;
                colBenOrgiStart.VisibleIndex = 5;
                colBenPrifix.VisibleIndex = 6;

                // Only the "brBeneificia870" mode labels the details tab "Off Market"; every other
                // mode reaching this block, which in practice means "brBeneificia912", gets "Inter
                // Depository".
                if (OptionTyp.Equals("brBeneificia870"))
                    TabLdDetails.Header = "Off Market";
                else
                    TabLdDetails.Header = "Inter Depository";
                TabBreakupDetails.Header = "Errors Detail";
            }
            #endregion
            else
                navCrud.ShowSMS = false;
            // The toolbar lambdas call the click handlers with null sender and args; none of these
            // handlers read their parameters, so this is enough. Each lambda returns true after
            // the call.
            navCrud.RefreshFunc = () => { BasicButtons_RefreshClick(null, null); return true; };
            navCrud.ExportToExcelFunc = () => { BasicButtons_ExcelClick(null, null); return true; };
            navCrud.OkFunc = () => { btnbasic_OkClick(null, null); return true; };
            navCrud.ExportFunc = () => { btnbasic_ExportClick(null, null); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.SMSFunc = () => { SendSms(); return true; };

            // Columns must exist before any data binds; the Refresh callback later assigns
            // ItemsSource to the grids built here.
            GridColumnGenerator();
            dtExecutionDate.DateTime = DateTime.Now;
            // Ok, Export and Info stay disabled until a Refresh succeeds, because those actions
            // read lists that only the Refresh callback fills.
            navCrud.EnableButton(ButtonType.Ok, false);
            navCrud.EnableButton(ButtonType.Export, false);
            navCrud.EnableButton(ButtonType.SMS, false);
            navCrud.EnableButton(ButtonType.Info, false);
            SelCri = new List<GetBeneficiaryToPool>();
            if (OptionTyp.Equals("brBeneificia870") || OptionTyp.Equals("brBeneificia912"))
            {
                // The instruction modes enable SMS right away, unlike the other buttons; SendSms
                // itself checks that the grid has data.
                navCrud.EnableButton(ButtonType.SMS, true);
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Club Common ISIN" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Extra Blank Line" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Print DP Name" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Single Report" });
            }
            else
            {
                // The 1440 mode offers ten criteria. Refresh and the upload callback map them to
                // 1/0 flags by testing the combo text with Contains.
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Reinitialize Slip #" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Direct NSDL-CDSL Export" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Speed E-Format" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "NSDL E-DPM Version Enabled" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Freeze Records" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Single Slip Transfer" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Extra Blank Line" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Print DP Name" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Prefix Format" });
                SelCri.Add(new GetBeneficiaryToPool { Criteria = "Physical Batch Transfer" });
            }
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = SelCri;
            // Preselects index 3 of whichever list was built: "Single Report" in the instruction
            // modes and "NSDL E-DPM Version Enabled" in the 1440 mode. Both lists have at least
            // four items.
            cboSelectionCriteria.SelectedItems.Add(SelCri[3]);
            leReasons.SelectedIndex = 0;
            // Asynchronous; the DP, reason and exchange lookups are bound only when
            // mclient_getDepositoryListCompleted runs, so Refresh depends on that callback having
            // finished.
            GetDepositorSelection();
            ShortCutBind();
        }

        /// <summary>
        /// Opens the SMS dialog and fills its grid from _BenToClient. It needs a prior Refresh, and
        /// the check below uses gcBenToPool.ItemsSource as the sign that one happened.
        /// </summary>
        private void SendSms()
        {

            if (gcBenToPool.ItemsSource != null)
            {
                gcSMS = new LDSendSMS();
                gcSMS.Width = 1060; gcSMS.Height = 600;
                gcSMS.ShowDialog();
                gcSMS.nReportCode = 1; gcSMS.IsSizable = true;
                gcSMS.btnSrchCnfm.IsEnabled = true; gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                gcSMS.GridControl.ShowLoadingPanel = true;
                _lcSortedList = null;
                // Keeps only rows with a non-blank mobile number and message whose ACTIVE is "Y",
                // preselects each one (NSelect true) with an empty status, and sorts by client
                // name. For example, a row with ACTIVE "N" or a blank CMOBILE is dropped.
                _lcSortedList = _BenToClient.Where(a => !string.IsNullOrWhiteSpace(a.CMOBILE) && !string.IsNullOrWhiteSpace(a.CSMSMESSAGE) && a.ACTIVE.Equals("Y")).Select(a => new SMSSEND { CCLIENTCODE = a.CLIENTOCODE, CCLIENTNAME = a.CLIENTNAME, CMOBILE = a.CMOBILE, CMESSAGE = a.CSMSMESSAGE, CSTATUS = "", NSelect = true }).OrderBy(a => a.CCLIENTNAME).ToList();
                gcSMS.GridControl.ItemsSource = _lcSortedList;
                gcSMS.GridControl.ShowLoadingPanel = false;
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }

        }

        /// <summary>
        /// Exports gcBenToPool to Excel and also logs the action through OptionHistoryAsync. The
        /// menu name and id come from the mode (870, 912 or 1440); the completion handler only
        /// unsubscribes itself.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (gcBenToPool.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (OptionTyp.Equals("brBeneificia870")) { lcMenuName = "Dp Pool Details - Beneficiary to Client - Normal Instruction - Refresh Click"; lnMenuUniqueID = 870; }
                if (OptionTyp.Equals("brBeneificia912")) { lcMenuName = "Dp Pool Details - Beneficiary to Client - Inter Depository - Refresh Click"; lnMenuUniqueID = 912; }
                if (OptionTyp.Equals("brDpPoolDeta1440")) { lcMenuName = "Dp Pool Details - Beneficiary to Client - POA to NBFC Beneficiary- Refresh Click"; lnMenuUniqueID = 1440; }
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(this.mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("QuanevoData", lcMenuName, lnMenuUniqueID, null);
                this.Cursor = Cursors.Wait;
                // Clearing the grid filter makes the export cover every loaded row, not only the
                // ones the user has filtered down to.
                gcBenToPool.FilterString = null;
                // For example, in the 1440 mode with financial year "X" the header becomes
                // "Beneficiary To Pool Details for Financial Year : X"; the other modes use the
                // "Beneficiary To Client Instruction" text.
                sRepHdr = (OptionTyp.Equals("brDpPoolDeta1440") ? "Beneficiary To Pool Details for Financial Year : " : "Beneficiary To Client Instruction for Financial Year : ") + CurrentCompany.FinancialYear;
                // The same name, "BeneficiaryToPool" or "BenToClient", is passed twice, followed
                // by the header, the firm name and cboSlctOtput. A non-blank return string is
                // shown to the user as a message.
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(gcBenToPool, OptionTyp.Equals("brDpPoolDeta1440") ? "BeneficiaryToPool" : "BenToClient" ,
                                                                OptionTyp.Equals("brDpPoolDeta1440") ? "BeneficiaryToPool" : "BenToClient" ,
                                                                sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, (Control)cboSlctOtput);
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Export Done", "");

                this.Cursor = Cursors.Arrow;
                sRepHdr = null; lcStr = null;
            }
        }

        /// <summary>
        /// Asks the report service for the DOS/text output of the current POA details. The result
        /// is printed in objService_getPoaToNbfcBenDosFileCompleted, using the output mode that is
        /// selected when that callback runs.
        /// </summary>
        private void CallDosFile()
        #region CallDosFile
        {
            base.IsLoading = true;
            GetBeneficiaryToPool loPool = (leDpDetails.SelectedItem as GetBeneficiaryToPool);
            tcDpid = loPool.DPCode; tcDepository = loPool.CDepository;
            
            // With no detail rows there is nothing to send, so the loading flag is cleared and the
            // method returns before any service call. The check relies on a Refresh having set
            // lstDetails.
            if (lstDetails.Count == 0)
            { base.IsLoading = false; MessageHelper.Show("No Details exist for the Criteria Selected by You."); return; }
            // The file name typed by the user travels to the service on the first detail row only,
            // not as a separate argument.
            lstDetails[0].CFILENAME = ctxtFileName.Text;

            objService = ServiceFactory.CreateMyReportsClient();
            objService.getPoaToNbfcBenDosFileCompleted += new EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs>(objService_getPoaToNbfcBenDosFileCompleted);
            // The number of copies comes from spnNosCopy through Convert.ToInt32, so the spinner
            // text must be numeric; the cboSlctOtput text tells the service the output mode.
            objService.getPoaToNbfcBenDosFileAsync(tcDpid, tcDepository, cboSlctOtput.Text, dtExecutionDate.DateTime
                                                , "", Convert.ToInt32(spnNosCopy.Text), tcFilename,
                                                  lstDetails, null);
        }
        #endregion CallDosFile

        List<AppControls.tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Only raises the base flag; the rows shown come from lstShortcutInfo, which ShortCutBind
        /// passes to ShortcutKeyInfo.
        /// </summary>
        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with four entries (Refresh, Ok, Excel, Export) and their
        /// Alt keys.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data"
            });
            lstShortcutInfo.Add(new AppControls.tbllds
            {
                STr1 = "Ok",
                STr2 = "Alt + O",
                STr3 = "Ok"
            });
            lstShortcutInfo.Add(new AppControls.tbllds
            {
                STr1 = "Excel",
                STr2 = "Alt + X",
                STr3 = "Export to Excel"
            });
            // The Export entry carries a mode tag in STr4: "DEMATUPDATE" for both instruction
            // modes, "POATONBFCBEN" for 1440, and empty for any other mode.
            lstShortcutInfo.Add(new AppControls.tbllds
            {
                STr1 = "Export",
                STr2 = "Alt + U",
                STr3 = "Export",
                STr4 = (OptionTyp.Equals("brBeneificia870") || OptionTyp.Equals("brBeneificia912")) ? "DEMATUPDATE" : (OptionTyp.Equals("brDpPoolDeta1440") ? "POATONBFCBEN" : string.Empty)
            });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

       /// <summary>
       /// Shows the loading state and starts the depository lookup. The handler subscribed here
       /// removes itself when it runs, so each call handles exactly one response.
       /// </summary>
       public void GetDepositorSelection()
        { 
             base.IsLoading = true; 
             mclient = ServiceFactory.CreateQuanevoDataClient();
             mclient.getDepositoryListCompleted += new System.EventHandler<getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted); 
             mclient.getDepositoryListAsync(null);
        } 

       /// <summary>
       /// Builds the grid columns from the pipe-separated specs. The main grid gets one of two
       /// layouts by mode, and the instruction modes also get an errors grid.
       /// </summary>
       private void GridColumnGenerator()
       #region Columns Creation
       {
           grdColumnGenerate = new SearchBox();
           if (OptionTyp.Equals("brDpPoolDeta1440"))
               #region Columns Creation - POA to NBFC Beneficiary
           {
               // There are 18 columns. The four quantity columns, from Mismatch Quantity to Stock
               // Pickup, are summed, and Book Type Code and Operation are hidden but stay bound to
               // CBOOKTYPECODE and COPERATION.
               lcFieldHeader = "Exchange|Book Type|Settlement|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Term Code|Branch Code|DP Id|DP Code|Mismatch Quantity|Total Shortage|Stock Available|Stock Pickup|Book Type Code|Operation";
               lnColumnWidth = "60|70|60|80|60|150|60|150|60|65|75|75|80|80|80|75|70|50";
               lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|NI|NI|NI|NI|C|C";
               lcFieldName = "CEXCHCODE|CBOOKTYPE|NVALLAN|CISINCODE|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CDPID|CDPCODE|NMISMATCHQTY|NTOTALSHORTAGE|NSTKAVAILABLE|NSTKPICKUP|CBOOKTYPECODE|COPERATION";
               lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
               lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N";
           }
           #endregion
           else
               #region Columns Creation - Normal Instruction & INTER
           {
               // There are 40 columns. Only Market Rate and Mark. Value (parts 8 and 9) carry
               // summaries. Entries such as Group, Br. Code and the code columns through Intro.
               // Code are bound but hidden.
               lcFieldHeader = "ISIN Code|Exch.|Group|Settle.|Scrip Code|Scrip Name|Giv. Qty.|Market Rate|Mark. Value|Br. Code|Term Code|Deal. Code|Family Code|Sub Code|TL. Code|Intro. Code|Serial|Rec. Dep.|Giv. Dep.|Prefix|DP Code|DP Id|DP Name|Client Code|Client Name|Dir. Client|Active|Tot. ID|Restrict out going|Unknown ID|Send SMS|Indicator|Value|Mobile No.|SMS|From Dp Code|From Dp Id|Description|Transaction |Sub Trans.";
               lnColumnWidth = "80|60|80|90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|60|90|90|90|90|150|90|60|90|100|90|90|70|90|90|150|90|90|150|90|90";
               lcDataType = "C|C|C|N|C|C|N3|N2|N2|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|N2|C|C|C|C|C|N|N";
               lcFieldName = "ISINCODE|EXCHCODE|EGROUP|VALLAN|COMPCODE|SHORTSCRIP|GIVQTY|NMARKETRATE|NMARKETVALUE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|SERIAL|RECDEPOSITORY|GIVDEPOSITORY|CPREFIX|DPCODE|DPID|CDEPOSITORYNAME|CLIENTOCODE|CLIENTNAME|DIRCLINT|ACTIVE|NTOTID|CRESTRICTOUTGOING|CUNKNOWNID|CSENDSMS|CINDICATOR|NVALUE|CMOBILE|CSMSMESSAGE|CFROMDPCODE|CFROMDPID|CDESCRIPTION|TRANSACTION|SUBTRANS";
               lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
               lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
           }
           #endregion
           // Generates the columns into gcBenToPool; the Refresh callback later binds lstDetails
           // (1440) or _BenToClient (instruction modes) to this grid.
           grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcBenToPool, "", false, "", "");
           if (OptionTyp.Equals("brBeneificia870") || OptionTyp.Equals("brBeneificia912"))
               #region Columns Creation - Errors Detail
           {
               // A fresh SearchBox is built for the second grid, gcBrakup, which shows CFROMDPID,
               // CFROMDPCODE and CDESCRIPTION per client; the Refresh callback binds lstDetails to
               // it in these modes.
               grdColumnGenerate = new SearchBox();
               lcFieldHeader = "Client Code|Client Name|DP Id|DP Code|Reason";
               lnColumnWidth = "90|150|90|90|400"; lcDataType = "C|C|C|C|C";
               lcFieldName = "CCLIENTCODE|CCLIENTNAME|CFROMDPID|CFROMDPCODE|CDESCRIPTION";
               lcColumnVisible = "Y|Y|Y|Y|Y"; lcColumnSummary = "N|N|N|N|N";

               grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcBrakup, "", false, "", "");
           }
           #endregion
       }
       #endregion

        #endregion Constructor

        #region UserDefined Methods

        /// <summary>
        /// Has no checks and always returns true, so Refresh never stops here.
        /// </summary>
        public bool Validation()
        {
            return true;
        }
        
        /// <summary>
        /// Exports only when the grid has a source; otherwise the "No Details" message is shown.
        /// </summary>
        private void BasicButtons_ExcelClick(object sender, AppControls.BasicButtonArgs e)
        #region Excel Click
        {
            if (gcBenToPool.ItemsSource != null) GenerateExcelFile(); else MessageHelper.Show("No Details exist for the Criteria Selected by You.");
        }
        #endregion Excel Click
        
        private void btnbasic_ExportClick(object sender, AppControls.BasicButtonArgs e)
        #region Export Click
        {
            // The instruction modes do not upload here; they only open the "Export Status" tab
            // with an ImportExchange control, and only if that tab is not already present.
            if (OptionTyp.Equals("brBeneificia870") || OptionTyp.Equals("brBeneificia912"))
            {
                Exporttab = new FenraTo.SystemSupport.ImportDataFile.ImportExchange("brexpindfl2346");
                if (!ContainsTab("Export Status"))
                    AddTabItem(Exporttab, "Export Status");
            }
            else
            {
                // The 1440 mode compresses lstDetails and uploads it under a new GUID name ending
                // in ".txt". The upload-complete handler then passes that name to
                // getPOAtoNBFCExportAsync.
                byte[] Dematexp = DeCompressor.ExecuteCompressInByte(lstDetails); string fileName = Guid.NewGuid().ToString() + ".txt";
                this.objUploader = new Uploader(fileName, Dematexp);
                this.objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.objUploader_UploadError);
                this.objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                this.objUploader.StartUpload();
            }
        }
        #endregion Export Click

        /// <summary>
        /// Ok does different work per mode: in 1440 it previews or prints the Refresh result, and
        /// in the instruction modes it validates the masters and uploads all three lists.
        /// </summary>
        private void btnbasic_OkClick(object sender, AppControls.BasicButtonArgs e)
        #region Completed
        {
            if (OptionTyp.Equals("brDpPoolDeta1440"))
            {
                // Window Preview does not call the service for data. It downloads the XML that
                // Refresh produced (tcFilename) and points the report's FileName parameter at it.
                if (cboSlctOtput.Text.Equals("Window Preview"))
                {
                        #region Complete
                        if (!string.IsNullOrWhiteSpace(tcFilename))
                        {
                        // Downloads tcFilename, unzips it, and renames the file in the download
                        // folder whose name is ZipName with ".txt" changed to ".zip" so that it
                        // becomes tcFilename. For example, ZipName "a.txt" moves "a.zip" to
                        // tcFilename.
                        clsZipFile loZip = objService.DownloadFile(tcFilename);
                        if (loZip != null)
                        { DeCompressor.UnZipFile(loZip, ".txt", false); File.Move(bllBase.getDownloadPath() + loZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + tcFilename); }
                        }

                        // The report takes the firm name, financial year, DP name, execution date
                        // and file name as parameters, and the loaded file is handed over by name.
                        FenraTo.Web.Reports.QueryData.Dp_Pool_Details.RptPOAtoNBFCBeneficiary report = new FenraTo.Web.Reports.QueryData.Dp_Pool_Details.RptPOAtoNBFCBeneficiary();
                        report.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["tcDPName"].Value = ctxtDPName.Text;
                        report.Parameters["ExecutionDate"].Value = dtExecutionDate.DateTime;
                        report.Parameters["FileName"].Value = tcFilename;

                        new ReportModel(report, this, null, true);
                        #endregion
                }
                else if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File"))
                    CallDosFile();
            }
            else if (OptionTyp.Equals("brBeneificia870") || OptionTyp.Equals("brBeneificia912"))
            {
                    // Stops when Refresh returned no beneficiary-to-client rows, so an empty
                    // instruction set is never uploaded.
                    if (this._BenToClient == null || this._BenToClient.Count == 0)
                        #region _BenToClient
                    { 
                        MessageHelper.Show("Beneficiary to Client Instruction Does not exist", "Beneficiary Problem", this.cboSlctOtput);
                        return; 
                    }
                        #endregion

                    // Every master row needs NSTARTNO above zero, and a single bad row blocks the
                    // whole upload. For example, one row with NSTARTNO 0 shows the cheque message
                    // and returns.
                    List<Model.GetBenMaster> loStzero = this._BenMast.Where(x => x.NSTARTNO <= 0).ToList();
                        if (loStzero.Count > 0)
                            #region loStzero
                        { 
                            MessageHelper.Show("Starting Cheque # cannot be less than or Equal to Zero", "Cheque # Problem", this.cboSlctOtput);
                            return; 
                        }
                        #endregion
                    
                        // Same rule for NMAXLINE: a maximum entry count of zero or less on any
                        // master row stops Ok.
                        List<Model.GetBenMaster> loMzero = this._BenMast.Where(x => x.NMAXLINE <= 0).ToList();
                        if (loMzero.Count > 0)
                            #region loMzero
                        {  
                            MessageHelper.Show("Max # of Entries cannot be less than or Equal to Zero", "Cheque # Problem", this.cboSlctOtput);
                            return; 
                        }
                        #endregion

                        // The three lists are packed in the order masters, instructions, details,
                        // and this order is what the container carries into the upload.
                        container = new ListContainerObj();
                        container.AddCollection(_BenMast, _BenToClient, lstDetails);

                        byte[] Dematexp = DeCompressor.ExecuteCompressInByte(container); string fileName = Guid.NewGuid().ToString() + ".txt";
                        this.objUploader = new Uploader(fileName, Dematexp);
                        this.objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.objUploader_UploadError);
                        this.objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                        this.objUploader.StartUpload();
                        // The loading flag stays on across the upload. It is cleared by
                        // objUploader_UploadError or by the completion callback of the service
                        // call started after the upload.
                        base.IsLoading = true;
            }
        }
        #endregion Completed

        #endregion UserDefined Methods

     
        #region Events

        /// <summary>
        /// Clears the three grids first, so stale rows never stay on screen if the new call fails.
        /// </summary>
        private void BasicButtons_RefreshClick(object sender, AppControls.BasicButtonArgs e)
        #region Refresh Button Click
        {
            gcBrakup.ItemsSource = gcBenToPool.ItemsSource = gcPOANBFCError.ItemsSource = null;
            if (Validation())
            {
                tcDpid = string.Empty; tcDepository = string.Empty;
                DateTime ExecDate = dtExecutionDate.DateTime;
                // 1 when "entire serial" is ticked; the serial range below is then empty because
                // chkEntireSerial_EditValueChanged clears it.
                int ReInt = chkEntireSerial.IsChecked.HasValue && chkEntireSerial.IsChecked.Value ? 1 : 0;
                // A blank serial box becomes 0, so "" gives 0 and "120" gives 120; any other text
                // must be digits, or Convert.ToInt64 throws.
                long fSerNo = string.IsNullOrWhiteSpace(txtFromSerialNo.Text.Trim()) ? 0 : Convert.ToInt64(txtFromSerialNo.Text);
                long tSerNo = string.IsNullOrWhiteSpace(txtToSerialNo.Text.Trim()) ? 0 : Convert.ToInt64(txtToSerialNo.Text);
                tcTransferType = cmbTransferType.DisplayText; tcInstructionType = cmbInstructionType.DisplayText;
                Model.GetBeneficiaryToPool loPool  = (leDpDetails.SelectedItem as GetBeneficiaryToPool);
                // Needs a DP row to be selected; the depository callback selects the first one.
                tcDpid = loPool.DPCode; tcDepository = loPool.CDepository;

                if (OptionTyp.Equals("brDpPoolDeta1440"))
                {
                    // In the 1440 mode the hidden re-initialise check box follows the
                    // "Reinitialize Slip #" criterion, so the flag sent below comes from the
                    // criteria combo.
                    chkReInt.IsChecked = cboSelectionCriteria.Text.Contains("Reinitialize Slip #");
                }
               
                base.IsLoading = true;
                objService = ServiceFactory.CreateMyReportsClient();
                objService.GetPoaToNbfcInstructionCompleted += new EventHandler<GetPoaToNbfcInstructionCompletedEventArgs>(objService_GetPoaToNbfcInstructionCompleted);
                // The boolean is false only for "brBeneificia870", so both "brBeneificia912" and
                // "brDpPoolDeta1440" send true. The exchange CODE and OPERATION come from the
                // selected exchange row.
                objService.GetPoaToNbfcInstructionAsync(tcDpid, tcDepository, ExecDate, ReInt, fSerNo, tSerNo,
                                                        tcTransferType, tcInstructionType,
                                                        ((Model.getExchangemaster)cboExch.SelectedItem).CODE,
                                                        OptionTyp.Equals("brBeneificia870") ? false : true,
                                                        ((Model.getExchangemaster)cboExch.SelectedItem).OPERATION,
                                                        OptionTyp,
                                                        chkReInt.IsChecked.HasValue && chkReInt.IsChecked.Value ? 1 : 0,
                                                        null
                                                     );
            }
        }
        #endregion Refresh Button Click

        /// <summary>
        /// Resets the copies to 1 on every change. File name and copies are editable only for
        /// "File"; Printer, Dos Preview and Window Preview lock them, and any other text leaves
        /// them as they were.
        /// </summary>
        private void cboSlctOtput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        #region Combo Selection Changed
        {
            spnNosCopy.Text = "1";

            if (cboSlctOtput.Text.Equals("Printer") || cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("Window Preview"))
            {
                ctxtFileName.IsEnabled = spnNosCopy.IsEnabled = false;
                spnNosCopy.IsReadOnly = ctxtFileName.IsReadOnly = true;
            }
            else if (cboSlctOtput.Text.Equals("File"))
            {
                ctxtFileName.IsEnabled = spnNosCopy.IsEnabled = true;
                spnNosCopy.IsReadOnly = ctxtFileName.IsReadOnly = false;
            }
        }
        #endregion Combo Selection Changed

        /// <summary>
        /// Ticking the box clears both serial boxes and makes them read-only, so Refresh and the
        /// upload callback read 0 for each; unticking only unlocks them.
        /// </summary>
        private void chkEntireSerial_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        #region chkEntireSerial_EditValueChanged
        {
            if (e.NewValue.Equals(true))
            { txtFromSerialNo.IsReadOnly = txtToSerialNo.IsReadOnly = true; txtFromSerialNo.Text = txtToSerialNo.Text = string.Empty; }
            else
                txtFromSerialNo.IsReadOnly = txtToSerialNo.IsReadOnly = false;

        }
        #endregion

        /// <summary>
        /// The free-text reason is cleared on every change and enabled only for reason code 99. Its
        /// text is later sent as lcTransferreason in the export.
        /// </summary>
        private void leReasons_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            ctxtNintyReason.Text = string.Empty;
            if (((GetBeneficiaryToPool)leReasons.SelectedItem).NReasonCode.Equals(99))
            {
                ctxtNintyReason.IsEnabled = true;
                ctxtNintyReason.Focus();
            }
            else
                ctxtNintyReason.IsEnabled = false;
        }

        /// <summary>
        /// Keyboard helper for the category editors: Space flips a CheckEdit's IsEnabled or opens a
        /// ComboBoxEdit popup, and Return closes the popup.
        /// </summary>
        private void cmbClientCategory_KeyDown(object sender, KeyEventArgs e)
        {
            Control loctrl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (loctrl is DevExpress.Xpf.Editors.CheckEdit)
                    loctrl.IsEnabled = !loctrl.IsEnabled;
                else if (loctrl is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit cmb = (DevExpress.Xpf.Editors.ComboBoxEdit)loctrl;
                    cmb.IsPopupOpen = true;
                }
            }
            else if (e.Key == Key.Return)
            {
                if (loctrl is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit cmb = (DevExpress.Xpf.Editors.ComboBoxEdit)loctrl;
                    cmb.IsPopupOpen = false;
                }
            }
        }

        /// <summary>
        /// Keeps a read-only combo from staying open by closing its popup as soon as it opens.
        /// </summary>
        private void cmbClientCategory_PopupOpened(object sender, RoutedEventArgs e)
        {
            Control ctrl = (Control)sender;
            DevExpress.Xpf.Editors.ComboBoxEdit cmb = (DevExpress.Xpf.Editors.ComboBoxEdit)ctrl;
            if (cmb.IsReadOnly) cmb.IsPopupOpen = false; else cmb.IsPopupOpen = true;
        }

        /// <summary>
        /// Shows the DP code and depository name and narrows the reasons to that depository. It
        /// reads _listReasons, which the depository callback binds before it selects the first DP
        /// row.
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            GetBeneficiaryToPool loPool = (leDpDetails.SelectedItem as GetBeneficiaryToPool);
            leDpDetails.Text = loPool.DPCode; ctxtDPName.Text = loPool.DepositoryName;

            leReasons.ItemsSource = _listReasons.Where(x => x.CDepository == loPool.CDepository).ToList();
        }

        #endregion Events
          
        #region Service Callbacks

        /// <summary>
        /// Handles the POA to NBFC export result: it saves the zip chosen by the user, then offers
        /// to open it.
        /// </summary>
        private void mclient_getPOAtoNBFCExportCompleted(object sender, getPOAtoNBFCExportCompletedEventArgs e)
        #region Client_getBentoclientInstructionMastAndDetailsSCCompleted
        {
            try
            {
                base.IsLoading = false;
                string Status = string.Empty;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    byte[] objBytZip; string ZipName = null;

                    if (e.Result != null)
                    {
                        ZipName = e.Result.ZipName;
                        objBytZip = e.Result.ZipStream;
                        // The save dialog suggests the returned name plus ".zip", so "X" is
                        // offered as "X.zip".
                        Status = ZipName + ".zip";

                        // A ZipName that starts with "01~" is shown as a message and nothing is
                        // saved. ZipName must be at least three characters for this Substring
                        // call.
                        if (ZipName.Substring(0, 3) == "01~")
                        {
                            base.IsLoading = false;
                            MessageHelper.Show(ZipName);
                            return;
                        }

                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.zip"; objSFD.Filter = "All files (*.Zip)|*.Zip";
                        objSFD.FileName = Status; objSFD.FilterIndex = 1;
                        if (objSFD.ShowDialog() == true)
                        {
                            // Writes the raw zip bytes to the chosen file. The success message
                            // opens the file through UnZipFileOpen only when the user answers OK.
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(objBytZip);
                            writer.Close();

                            ErrorWindow.Result loResult = MessageHelper.Show(" Exported Successfully", "Message", AppControls.MsgBoxBtnType.OK);
                            if (loResult == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No Details Exist for Critiria Selected by You");
                    }
                }
            }
            #region Catch
            catch (Exception ex)
            {
                // Failures are only logged, with the method name, and no message is shown.
                // IsLoading is cleared here as well, so the screen does not stay busy.
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Catch
        #endregion Client_ExportCompleted

        /// <summary>
        /// Asks for confirmation, then saves the returned zip under its name with ".csv" changed to
        /// ".zip", so "pool.csv" is offered as "pool.zip".
        /// </summary>
        private void mclient_GetBenToPoolExportCompleted(object sender, FenraTo.ReportDataProxy.GetBenToPoolExportCompletedEventArgs e)
        #region mclient_GetBenToPoolExportCompleted
        {
            ConfirmationWindow ocw;
            base.IsLoading = false;
            // The handler unsubscribes first, so one subscription handles one response.
            objService.GetBenToPoolExportCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetBenToPoolExportCompletedEventArgs>(mclient_GetBenToPoolExportCompleted);
            str = string.Empty;
            _listExport = new List<GetBeneficiaryToPool>();
            // Goes on only when there is no error and the result has both a name and a stream;
            // otherwise the user sees nothing.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && (!string.IsNullOrWhiteSpace(e.Result.ZipName) && e.Result.ZipStream != null))
            {
                ocw = new ConfirmationWindow("Would you Wish To Download the file ?", "Confirmation Window");
                ocw.WorkDone += delegate(bool paraFlag)
                {
                    if (paraFlag == true)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.Zip"; objSFD.Filter = "All files (*.Zip)|*.Zip";
                        lcFileName = e.Result.ZipName;
                        lcFileName = lcFileName.Replace(".csv", ".zip");
                        objSFD.FileName = lcFileName;
                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();
                            ErrorWindow.Result loResult = MessageHelper.Show("File Downloaded Successfully", "Download Data", AppControls.MsgBoxBtnType.OK);
                            if (loResult == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                };
                ocw.Show();
            }
        }
        #endregion mclient_GetBenToPoolExportCompleted

        /// <summary>
        /// Clears the loading state, then opens the downloaded file through UnZipFileOpen after the
        /// user confirms with OK.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        #region Downlaod Complete
        {
            base.IsLoading = false;
            ErrorWindow.Result loresult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", AppControls.MsgBoxBtnType.OK);
            if (loresult == ErrorWindow.Result.Ok)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
        #endregion
        
        #region Services
        private List<GetBeneficiaryToPool> _listExport = null;

        private List<ListContainer> mListContainer = null;
        /// <summary>
        /// Master rows for the instruction modes: they are shown in gcPOANBFCError, validated by
        /// Ok, and packed first into the upload container.
        /// </summary>
        private List<Model.GetBenMaster> _BenMast = null;
        private List<Model.ModBentoClientSC> _BenToClient = null;


        /// <summary>
        /// Detail rows: in 1440 they are the main grid, the DOS file input and the Export payload,
        /// and in the instruction modes they fill gcBrakup.
        /// </summary>
        private List<Model.getPOAtoNBFCBeneficiary> lstDetails = null;
        private List<Model.getPOASlipBook> lstMaster = null;
        private List<Model.getPOAtoNBFCError> lstError = null;
        private Model.getPOAtoNBFCError loDummy = null;

        /// <summary>
        /// Handles Refresh. It unpacks the service container into the lists for the mode, builds
        /// the 1440 error list, and enables the action buttons.
        /// </summary>
        private void objService_GetPoaToNbfcInstructionCompleted(object sender, GetPoaToNbfcInstructionCompletedEventArgs e)
        #region objService_GetPoaToNbfcInstructionCompleted
        {
            base.IsLoading = false;
            // The handler removes itself, because Refresh adds a new subscription on each call.
            objService.GetPoaToNbfcInstructionCompleted -= new System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs>(objService_GetPoaToNbfcInstructionCompleted);

            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, out mListContainer, true, string.Empty, string.Empty))
            {
                // Stored before the mode branch, so every later step that reads tcFilename uses
                // the file from this Refresh.
                tcFilename = Convert.ToString(e.tcXMLFileName);
                if (OptionTyp.Equals("brDpPoolDeta1440"))
                {
                    //Details
                    lstDetails = DeCompressor.Execute<List<getPOAtoNBFCBeneficiary>>(mListContainer[0].ListItem);
                    gcBenToPool.ItemsSource = lstDetails;
                    //Master
                    lstMaster = DeCompressor.Execute<List<getPOASlipBook>>(mListContainer[1].ListItem);
                    //Error
                    lstError = new List<getPOAtoNBFCError>();
                    // One row per client code, the first one found; for example, rows for C1, C1
                    // and C2 check C1 and C2 once each.
                    List<Model.getPOAtoNBFCBeneficiary> loDistinct = lstDetails.GroupBy(x => x.CCLIENTCODE).Select(g => g.First()).ToList();
                    // The slip-book check is skipped when either list is empty or when "Single
                    // Slip Transfer" is among the selected criteria.
                    if (lstDetails.Count > 0 && lstMaster.Count > 0 && !cboSelectionCriteria.Text.Contains("Single Slip Transfer"))
                    {
                        foreach (Model.getPOAtoNBFCBeneficiary item in loDistinct)
                        {
                            // A client with no slip-book row whose OOWNCODE matches gets one error
                            // row with the "POA Slip Book does not exist" text. For example, if
                            // only C1 has a book, C2 is reported.
                            List<Model.getPOASlipBook> loList = lstMaster.Where(x => x.OOWNCODE == item.CCLIENTCODE).ToList();
                            if (loList!=null && loList.Count == 0)
                            {
                                //Maintain Error
                                loDummy = new getPOAtoNBFCError();
                                loDummy.CCLIENTCODE = item.CCLIENTCODE; loDummy.CCLIENTNAME = item.CCLIENTNAME; loDummy.CERRORDESC = "POA Slip Book does not exist for Client";
                                lstError.Add(loDummy);
                            }
                                                                        
                        }
                        // The error grid is bound only when there are errors; otherwise it keeps
                        // the null that Refresh set.
                        if (lstError.Count > 0)
                            gcPOANBFCError.ItemsSource = lstError;
                    }

                    MessageHelper.Show("POA to NBFC Beneficiary A/c Details has been Downloaded", "Message", gcPOANBFCError);
                    gcPOANBFCError.CurrentColumn = colBenStartNo; this.gcPOANBFCError.View.ShowEditor();
                }
                else
                {

                    // The instruction modes read slots [0] for details, [2] for instructions and
                    // [3] for masters; slot [1] is not read in this branch.
                    lstDetails = DeCompressor.Execute<List<getPOAtoNBFCBeneficiary>>(mListContainer[0].ListItem);
                    _BenToClient = DeCompressor.Execute<List<Model.ModBentoClientSC>>(mListContainer[2].ListItem);
                    _BenMast = DeCompressor.Execute<List<Model.GetBenMaster>>(mListContainer[3].ListItem);
                    gcPOANBFCError.ItemsSource = _BenMast; gcBenToPool.ItemsSource = _BenToClient;
                    gcBrakup.ItemsSource = lstDetails;
                    // With no instructions the method returns before the button line below, so the
                    // buttons keep the state they had before this Refresh.
                    if (this._BenToClient == null || this._BenToClient.Count == 0)
                    { MessageHelper.Show("Beneficiary to Client Instruction Does not exist", "Message", cboSlctOtput); return; }
                    MessageHelper.Show("Beneficiary to Client Details has been Downloaded", "Message", gcPOANBFCError);
                    gcPOANBFCError.CurrentColumn = colBenStartNo; this.gcPOANBFCError.View.ShowEditor();
                }
                // Ok, SMS, Export and Info are enabled only after a successful unpack.
                navCrud.EnableButton(ButtonType.Ok, true); navCrud.EnableButton(ButtonType.SMS, true); navCrud.EnableButton(ButtonType.Export, true); navCrud.EnableButton(ButtonType.Info, true);
            }
        }
        #endregion objService_GetPoaToNbfcInstructionCompleted

        /// <summary>
        /// Binds the lookups by container slot: [3] reasons, [0] DP rows, [2] start serials and [4]
        /// exchanges. Slot [1] is not read here.
        /// </summary>
        private void mclient_getDepositoryListCompleted(object sender, getDepositoryListCompletedEventArgs e)
        #region mclient_getDepositoryListCompleted
        {
            _listSearchDepository = new List<ListContainer>(); base.IsLoading = false;
            _listSerachDepos = new List<GetBeneficiaryToPool>(); _listReasons = new List<GetBeneficiaryToPool>();
            mclient.getDepositoryListCompleted -= new System.EventHandler<getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute(e.Result, out _listSearchDepository, true, string.Empty, string.Empty))
            {
                //Bind Reasons
                _listReasons = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listSearchDepository[3].ListItem);
                // Reasons are bound before the DP selection below, because setting the DP index
                // raises leDpDetails_SelectedIndexChanged, which filters _listReasons.
                leReasons.ItemsSource = _listReasons; leReasons.ValueMember = "NReasonCode"; leReasons.DisplayMember = "CReasonName";
                //Bind DP
                _listSerachDepos = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listSearchDepository[0].ListItem);
                leDpDetails.DisplayMember = "DPCode"; leDpDetails.ValueMember = "DPCode";
                leDpDetails.ItemsSource = _listSerachDepos;
                // Selecting the first DP fills the DP name and the filtered reasons through the
                // selection handler.
                leDpDetails.SelectedIndex = 0;

                _listStartSerial = DeCompressor.Execute<List<GetBeneficiaryToPool>>(_listSearchDepository[2].ListItem);

                _Exch = DeCompressor.Execute<List<getExchangemaster>>(_listSearchDepository[4].ListItem);
                // The first exchange is preselected, so Refresh and the upload can cast
                // cboExch.SelectedItem and read its CODE and OPERATION.
                cboExch.ItemsSource = _Exch; cboExch.SelectedIndex = 0;
            }
        }
        #endregion  mclient_getDepositoryListCompleted

        /// <summary>
        /// Runs after an upload from Ok or Export. e.ItemInfo.Name is the GUID file name, and it
        /// tells the service which uploaded payload to use.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        #region objUploader_FileUploadCompleted
        {
            // Unsubscribes, and every Ok or Export builds a new Uploader anyway, so each upload
            // triggers one service call.
            this.objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
            base.IsLoading = true;
            if (OptionTyp.Equals("brBeneificia870") || OptionTyp.Equals("brBeneificia912"))
            {
                long fSerNo = string.IsNullOrWhiteSpace(txtFromSerialNo.Text.Trim()) ? 0 : Convert.ToInt64(txtFromSerialNo.Text);
                long tSerNo = string.IsNullOrWhiteSpace(txtToSerialNo.Text.Trim()) ? 0 : Convert.ToInt64(txtToSerialNo.Text);
                objService = ServiceFactory.CreateMyReportsClient();
                objService.BentoclientInstructionaddCompleted += new EventHandler<BentoclientInstructionaddCompletedEventArgs>(objService_BentoclientInstructionaddCompleted);
                GetBeneficiaryToPool loPool = (GetBeneficiaryToPool)leDpDetails.SelectedItem;
                // The instruction call turns the criteria into 1/0 flags (Club Common ISIN, Extra
                // Blank Line, Print DP Name). It passes the output combo's index rather than its
                // text, and the boolean is false only for "brBeneificia870".
                objService.BentoclientInstructionaddAsync(e.ItemInfo.Name, "", loPool.DPCode, loPool.CDepository,
                                                          cboExch.cboExchange.Text, dtExecutionDate.DateTime,
                                                          OptionTyp.Equals("brBeneificia870") ? false : true, "",
                                                          ((Model.getExchangemaster)cboExch.SelectedItem).OPERATION,
                                                          chkReInt.IsChecked.HasValue && chkReInt.IsChecked.Value ? 1 : 0,
                                                          cboSelectionCriteria.Text.Contains("Club Common ISIN") ? 1 : 0,
                                                          cboOrderby.Text,
                                                          chkEntireSerial.IsChecked.HasValue && chkEntireSerial.IsChecked.Value ? 1 : 0,
                                                          fSerNo, tSerNo, cboSlctOtput.SelectedIndex, OptionTyp, ctxtDPName.Text,
                                                          cboSelectionCriteria.Text.Contains("Extra Blank Line") ? 1 : 0,
                                                          cboSelectionCriteria.Text.Contains("Print DP Name") ? 1 : 0,
                                                          null);
            }
            else
            {
                GetBeneficiaryToPool loPool = (leDpDetails.SelectedItem as GetBeneficiaryToPool);
                lcDpcode = loPool.DPCode; lcDepository = loPool.CDepository;
                // Needs a reason to be selected; the code is sent as text, and the free-text
                // reason goes with it, empty unless code 99 enabled that box.
                GetBeneficiaryToPool loReason = (leReasons.SelectedItem as GetBeneficiaryToPool);
                lcTransferreasoncode = loReason.NReasonCode.ToString();
                lcTransferreason = ctxtNintyReason.Text;
                lcCertificatesubject = ctxtCertificate.Text;
                // Each of these flags is 1 when its criterion appears in the combo text and 0
                // otherwise. For example, selecting only "Freeze Records" sends lnFreezeRecords 1
                // and all the others 0.
                int lnDirectExport = cboSelectionCriteria.Text.Contains("Direct NSDL-CDSL Export") ? 1 : 0;
                lcFilepath = string.Empty;
                // The bentopool XML file is the tcFilename from Refresh, so Export must follow a
                // successful Refresh.
                lcBentopoolXmlfile = tcFilename;
                DateTime ExecDate = dtExecutionDate.DateTime;
                int lnEdpmVersion = cboSelectionCriteria.Text.Contains("NSDL E-DPM Version Enabled") ? 1 : 0;
                int lnSpeedFormat = cboSelectionCriteria.Text.Contains("Speed E-Format") ? 1 : 0;
                int lnPrefixFormat = cboSelectionCriteria.Text.Contains("Prefix Format") ? 1 : 0;
                int lnPhysicalBatch = cboSelectionCriteria.Text.Contains("Physical Batch Transfer") ? 1 : 0;
                lcTransfercriteria = cmbTransferType.DisplayText; lcInstructiontype = cmbInstructionType.DisplayText;
                int lnFreezeRecords = cboSelectionCriteria.Text.Contains("Freeze Records") ? 1 : 0;

                mclient = ServiceFactory.CreateQuanevoDataClient();
                mclient.getPOAtoNBFCExportCompleted += new System.EventHandler<getPOAtoNBFCExportCompletedEventArgs>(mclient_getPOAtoNBFCExportCompleted);
                mclient.getPOAtoNBFCExportAsync(lcCertificatesubject, lcDpcode, lnDirectExport, lcFilepath, e.ItemInfo.Name, ExecDate,
                                                lnEdpmVersion, lnSpeedFormat, lnPrefixFormat, lcTransferreasoncode, lcTransferreason,
                                                lnPhysicalBatch, lcDepository, lcTransfercriteria, lcInstructiontype, lnFreezeRecords, null);
            }
        }
        #endregion objUploader_FileUploadCompleted

        /// <summary>
        /// Clears the loading state, unhooks this handler and shows the upload error text; no
        /// service call follows.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            base.IsLoading = false;
            this.objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Handles the instruction result. Window Preview builds reports from the '~'-separated
        /// output names, and the other modes print or save the returned files.
        /// </summary>
        private void objService_BentoclientInstructionaddCompleted(object sender, BentoclientInstructionaddCompletedEventArgs e)
        #region objService_BentoclientInstructionaddCompleted
        {
            base.IsLoading = false;
            objService.BentoclientInstructionaddCompleted -= new System.EventHandler<BentoclientInstructionaddCompletedEventArgs>(objService_BentoclientInstructionaddCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (e.Result != null)
                {
                    // The position of a name in the output list picks the report: the first is the
                    // instruction report, the second the client summary ("one"), and the third the
                    // breakup ("two"); any further names are downloaded but get no report.
                    if (cboSlctOtput.Text.Equals("Window Preview"))
                    {
                        string[] lcOutputFiles = e.p_OutputType.Split('~');
                        int lnFileCount = 0;
                        foreach (string lcOutput in lcOutputFiles)
                        {
                            if (lcOutput == string.Empty)
                                break;
                            lnFileCount++;
                            // Picks the XML name from the '~'-separated output: each file uses
                            // its own name. For example, "A~B~C" gives "A.xml", "B.xml", "C.xml".
                            // The loop stops at the first empty part, so a trailing '~' does not
                            // add a report.
                            string lcXmlFile = lcOutput + ".xml";
                            if (!string.IsNullOrWhiteSpace(lcXmlFile))
                            {
                                // Same download-and-rename step as the Ok preview: the file named
                                // ZipName with ".txt" changed to ".zip" is moved to the ".xml"
                                // name that the report parameter points to.
                                clsZipFile loZip = objService.DownloadFile(lcXmlFile);
                                if (loZip != null)
                                { DeCompressor.UnZipFile(loZip, ".txt", false); File.Move(bllBase.getDownloadPath() + loZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + lcXmlFile); }
                            }

                            if (lnFileCount == 1)
                            {
                                NormalInstRpt loInstRpt = new NormalInstRpt();
                                loInstRpt.Parameters["XMLNormalInst"].Value = lcXmlFile;
                                loInstRpt.Parameters["CLIENTNAME"].Value = ctxtDPName.Text;
                                loInstRpt.Parameters["DPID"].Value = leDpDetails.Text;
                                // The execution date is passed as "dd/MM/yyyy" text, so 5 March
                                // becomes "05/03/yyyy" for the year chosen; the two flags are
                                // "1"/"0" strings.
                                loInstRpt.Parameters["ExcDt"].Value = dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                                loInstRpt.Parameters["DpShow"].Value = cboSelectionCriteria.Text.Contains("Print DP Name") ? "1" : "0";
                                loInstRpt.Parameters["ExtLinShow"].Value = cboSelectionCriteria.Text.Contains("Extra Blank Line") ? "1" : "0";
                                loInstRpt.Parameters["Option"].Value = OptionTyp;
                                new ReportModel(loInstRpt, this, "Instruction", true);
                            }
                            else if (lnFileCount == 2)
                            {
                                NormalInsClient loClientRpt = new NormalInsClient();
                                loClientRpt.Parameters["XMLNormalClient"].Value = lcXmlFile;
                                loClientRpt.Parameters["DPID"].Value = leDpDetails.Text;
                                loClientRpt.Parameters["Rptno"].Value = "one";
                                new ReportModel(loClientRpt, this, "Summary", true);
                            }
                            else if (lnFileCount == 3)
                            {
                                NormalInsClient loWrongRpt = new NormalInsClient();
                                loWrongRpt.Parameters["XMLNormalWrong"].Value = lcXmlFile;
                                loWrongRpt.Parameters["DPID"].Value = leDpDetails.Text;
                                loWrongRpt.Parameters["Rptno"].Value = "two";
                                new ReportModel(loWrongRpt, this, "BreakUp", true);
                            }
                        }
                    }
                    else
                    {
                        // Print option codes: File gives 2, Printer gives 1, and any other choice
                        // gives 4. For example, Dos Preview sends 4.
                        int liPrintOption = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                        foreach (clsZipFile loZip in e.Result)
                        {
                            // In File mode only the ".zip" entries are sent to PrintFactory; in
                            // every other mode only the entries without ".zip" in their name are
                            // sent.
                            if (liPrintOption == 2)
                            {
                                if (loZip.ZipName.Contains(".zip"))
                                    PrintFactory.PrintData(loZip.ZipName, loZip.ZipStream, liPrintOption, null, true);
                            }
                            else if (!loZip.ZipName.Contains(".zip"))
                                PrintFactory.PrintData(loZip.ZipName, loZip.ZipStream, liPrintOption, null, true);
                        }
                    }
                }
                else
                {
                    // A null result means nothing was produced, and focus goes back to the output
                    // combo.
                    MessageHelper.Show("No Data Exist", "No Data", cboSlctOtput);
                }
            }
        }
        #endregion objService_BentoclientInstructionaddCompleted

        /// <summary>
        /// Only unsubscribes; the history call's result is not read.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e) { mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(this.mOptionHistory_OptionHistoryCompleted); }
       
        /// <summary>
        /// Prints the DOS file returned by CallDosFile, under its zip name with ".zip" changed to
        /// ".txt". Window Preview is not handled here.
        /// </summary>
        private void objService_getPoaToNbfcBenDosFileCompleted(object sender, getPoaToNbfcBenDosFileCompletedEventArgs e)
        #region objService_getPoaToNbfcBenDosFileCompleted
        {
            try
            {
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    string lcFileName = e.Result.ZipName;
                    if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
                    {
                        if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                        {
                            // Uses the same 2/1/4 option codes as the instruction printing.
                            int liPrintOption = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                            //Print the Data
                            PrintFactory.PrintData(e.Result.ZipName.Replace(".zip", ".txt"), e.Result.ZipStream, liPrintOption, null, true);
                        }
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion objService_getPoaToNbfcBenDosFileCompleted

        #endregion Services

        /// <summary>
        /// Returns the screen title for the mode and also sets the header of the first tab to it.
        /// Any other mode returns an empty string and leaves the tab as it is.
        /// </summary>
        public string GetTitle()
        {
            string lcTitle = string.Empty;
            if (OptionTyp.Equals("brBeneificia870")) 
            { lcTitle = "Normal Instruction";  ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Normal Instruction"; } 
            else if (OptionTyp.Equals("brBeneificia912"))
            { lcTitle = "Inter Depository";  ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Inter Depository"; } 
            else if (OptionTyp.Equals("brDpPoolDeta1440"))
            { lcTitle = "POA to NBFC Beneficiary"; ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "POA to NBFC Beneficiary"; } 
            return lcTitle;
        }

        /// <summary>
        /// The output combo gets the initial focus.
        /// </summary>
        public Control DefaultFocusableControl { get { return cboSlctOtput; } }

        #endregion Service Callbacks

        #region IDisposable Members

        /// <summary>
        /// Aborts each live client, unhooks its handlers, then clears the fields and the named
        /// controls. Removing a newly built delegate works because delegates compare equal by
        /// target and method.
        /// </summary>
        public void Dispose()
        {
            if (objService != null)
            {
                objService.Abort();
                objService.BentoclientInstructionaddCompleted -= new System.EventHandler<BentoclientInstructionaddCompletedEventArgs>(objService_BentoclientInstructionaddCompleted);
                objService.GetPoaToNbfcInstructionCompleted -= new System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs>(objService_GetPoaToNbfcInstructionCompleted);
                objService.GetBenToPoolExportCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetBenToPoolExportCompletedEventArgs>(this.mclient_GetBenToPoolExportCompleted);
                objService.getPoaToNbfcBenDosFileCompleted -= new System.EventHandler<getPoaToNbfcBenDosFileCompletedEventArgs>(objService_getPoaToNbfcBenDosFileCompleted);
                objService = null;
            }

            if (mclient != null)
            { 
                mclient.Abort();
                mclient.getDepositoryListCompleted -= new System.EventHandler<getDepositoryListCompletedEventArgs>(mclient_getDepositoryListCompleted);
                mclient.getPOAtoNBFCExportCompleted -= new System.EventHandler<getPOAtoNBFCExportCompletedEventArgs>(mclient_getPOAtoNBFCExportCompleted);
                mclient = null;
            }

            if (mOptionHistory != null)
            { 
               mOptionHistory.Abort();
               mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(this.mOptionHistory_OptionHistoryCompleted);
               mOptionHistory = null;
            }

            //Instance variable
            lcFieldHeader = null;  lnColumnWidth = null; lcDataType = null; lcFieldName = null;
            lcColumnVisible = null; lcColumnSummary = null; OptionTyp = null;
            tcFilename = null;
            sRepHdr = null; lcStr = null; tcDpid = null; tcDepository = null; tcTransferType = null; tcInstructionType = null;
            str = null; 
            lcFileName = null;
            lcTransferreasoncode = null;
            lcTransferreason = null;
            lcCertificatesubject = null;
            lcFilepath = null; lcBentopoolXmlfile = null; lcTransfercriteria = null; lcInstructiontype = null; lcDpcode = null; lcDepository = null;
            // Control sources are detached before the control fields are set to null, so the grids
            // let go of the loaded lists first.
            leDpDetails.ItemsSource = null; leDpDetails.DataContext = null;
            gcBenToPool.ItemsSource = null; gcBenToPool.DataContext = null;
            gcPOANBFCError.ItemsSource = null; gcPOANBFCError.DataContext = null;
            cboSlctOtput.ItemsSource = null; cboSlctOtput.DataContext = null;
            _listSettlementEntity = null;
            _listBentpool = null;
            _listSearchDepository = null;
            _listStartSerial = null;
            _listSearchDepository = null;
            _BenMast = null;
            lstDetails = null; lstMaster = null; lstError = null;
            SelCri = null;
            _listReasons = null;
            _lcSortedList = null;
            lstShortcutInfo = null;
            _listExport = null; mListContainer = null; loDummy = null;
            _listSerachDepos = null;
            // The designer-wired handlers are removed while the controls are still referenced; the
            // fields set to null further down can't be used for this.
            leDpDetails.SelectedIndexChanged -= leDpDetails_SelectedIndexChanged;
            chkEntireSerial.EditValueChanged -= chkEntireSerial_EditValueChanged;
            leReasons.SelectedIndexChanged -= leReasons_SelectedIndexChanged;
            if (cboSlctOtput!=null)
            cboSlctOtput.SelectedIndexChanged -= cboSlctOtput_SelectedIndexChanged;
            grDPInfo.DataContext = null;
            grdColumnGenerate = null;
            objUploader = null;
            gcSMS = null;
            DcmntPrvew = null;
            Exporttab = null;
            container = null;
            objSFD = null;
            // From here the control fields are null, so no handler or callback of this class
            // should run after Dispose.
            LayoutCtrl = null; tabControl = null; TabSelection = null;
            Layout = null; layoutGroupDate = null; cboSlctOtput = null; leDpDetails = null; ctxtDPName = null; dtExecutionDate = null;
            cmbTransferType = null; ctxtCertificate = null; cboSelectionCriteria = null; gcPOANBFCError = null;
            grDPInfo = null;
            leReasons = null; ctxtNintyReason = null; navCrud = null; TabLdDetails = null;
            _Exch = null; 
            cboExch = null;
        }

        #endregion
    }
}
