/*
 * Sets up an import screen that shows payment, receipt or voucher rows in a grid and acts on them,
 * with an option string passed to the constructor choosing the behaviour. All three constructors
 * run the same setup order: store the option, call getTabHeading("PageHeader"),
 * InitializeComponent, ShortCutBind, getTabHeading("TabHeader"), setDetails, then ButtonFuncCall
 * to wire the navigation bar. The list constructor binds rows that were already parsed and shows
 * totals. The byte constructor either loads a SEBICOMP file into the grid or passes the bytes to
 * FileWriteMessage. For CMS payments, CmsDetails adds bounce-reason columns and loads the reason
 * master in the background, and the cell-change handler then fills narrations and charges from the
 * chosen reason through NarrLegend.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using FenraTo.MasterProxy;
using FenraTo.SystemSupportProxy;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using System.IO.Compression;
using System.Management;
using DevExpress.Xpf.Printing.Native;
using Microsoft.Win32;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.Printing.Core;
using TalteTra;
namespace FenraTo.Import
{
    public partial class PaymentImport : BaseControl
    {

        #region Event Handler

        /// <summary>
        /// Event argument type that carries a single string value, nvar.
        /// </summary>
        public class importSavedEventArgs : EventArgs
        {
            public String nvar { get; set; }
        }
        // Declare an event
        public event EventHandler importSaved;
        public event EventHandler _objautoreceiptebtries;

        #endregion

        #region Properties

        public byte[] byteInFile { get; set; }
        public bool isPaymentSave { get; set; }
        public bool sebiflag { get; set; }
        /// <summary>
        /// IntraDayflag picks which placeholder-to-field mapping NarrLegend applies when it builds
        /// narrations.
        /// </summary>
        public bool IntraDayflag { get; set; }

        #endregion

        #region "Private Variable Declaration"

        private Uploader objUploader;
        private DevExpress.Xpf.Grid.GridControl ExportGrid;
        private AddonProxy.AddonServiceClient _proxyaddon = null;
        private MISReportProxy.MISReportsServiceClient loWebSrv1 = null;
        private ImportProxy.ImportServiceClient loWebSrv = null;
        private SystemSupportProxy.SystemSupportServiceClient mClient = null;
        private UtilityServiceProxy.UtilityServiceClient loUtility = null;
        public int nBatchNo = 0;
        private string lcFileName = string.Empty;
        private string lcXmlFileName = string.Empty;
        /// <summary>
        /// The totals are kept as formatted strings so they can go straight into the summary
        /// labels. For example, amounts 1000 and 234.5 give "1,234.50" under an en-US culture.
        /// </summary>
        private string lcTotalDebit = string.Empty;
        private string lcTotalCredit = string.Empty;
        private string lcTotalCount = string.Empty;        
        private string lcErrorCount = string.Empty;
        public string lcOptionName = string.Empty;
        private string OptionName = string.Empty;       
        public string lcDrCrfilename = string.Empty;
        /// <summary>
        /// Filled by the CmsDetails callback, and searched by the cell-change handler for the
        /// reason name the user picked.
        /// </summary>
        public List<Model.ChqbouncemasterSC> _Chqbouncemaster = null;
        public List<Model.SCPaymentImport> _SCPaymentImport = null;
        private List<Model.ScJvImport> _ScJvImport = new List<Model.ScJvImport>();
        public List<Model.ScReciptImport> _ScReciptImport = new List<Model.ScReciptImport>();
        public List<Model.SCRptstatus> _SCRptstatus = null;
        private List<Model.ModrecrequestImpSC> _RecReqMIS = new List<Model.ModrecrequestImpSC>();
        public List<Model.getNarrationmaster> NarrationMasterTrf = new List<Model.getNarrationmaster>();
        /// <summary>
        /// Stays null unless the option is PayDetermin or PrintingCharges_JV. ButtonFuncCall hides
        /// Export while it is null.
        /// </summary>
        private List<Model.PayDetFundTransBankSel> _PayDetFundTransBankSel = null;
        private List<Model.SCRptstatus> _SCRptstatusTemp = null;
        private List<Model.getBankmaster> _IFSC = null;
        private List<Model.Printingchrgjv> _mPrintingchrg = null;
        public string lcReversalxmlfile = string.Empty;
        public bool tlApplyCharges = false;
        public bool tlAtomBank = false;
        /// <summary>
        /// Set only by the PayDetermin option in the list constructor. When it is false, the byte
        /// constructor makes the inSelected column editable.
        /// </summary>
        private bool PaymentDetermin = false;
        private bool CallImport = false;
        /// <summary>
        /// Holds the tbFiltered flag passed in with the PayDetermin option.
        /// </summary>
        private Boolean lbFileterd = false;
        public bool tlReversepayment = false;
        public string icmainfilename = string.Empty;
        private string lcAddOpt = string.Empty;
        private string tcPayXmlFile = string.Empty;
        private bool lOptionEnable = false;
        #endregion

        #region Constructor

        /// <summary>
        /// Any exception from a setup step is caught and shown in a message box, so the control can
        /// be left partly initialised.
        /// </summary>
        public PaymentImport(string OptionName)
        {
            try
            {
                lcOptionName = OptionName;
                getTabHeading("PageHeader");
                this.InitializeComponent();
                ShortCutBind();
                getTabHeading("TabHeader");
                setDetails();
                this.BtnEnableDissable(true, false, false);
                grvwPaymentImport.getDefaultStream();
                ButtonFuncCall();
            }
            catch (Exception ex)
            { MessageBox.Show(ex.Message); }
        }

        /// <summary>
        /// This constructor has no try/catch, so a failure in reading IFSC data, loading the grid
        /// or FileWriteMessage reaches the caller.
        /// </summary>
        public PaymentImport(byte[] fileInBytes, string OptionName,bool CallImport=false,byte[] IFSCCode=null, string lcAddOpt = "", string tcPayXmlFile = "")
        {
            lcOptionName = OptionName;
            this.lcAddOpt = lcAddOpt;
            this.tcPayXmlFile = tcPayXmlFile;
            getTabHeading("PageHeader");
            this.InitializeComponent();
            ShortCutBind();
            getTabHeading("TabHeader");
            setDetails();                   
            navCrud.ShowImport = false;
            ButtonFuncCall();
            isPaymentSave = false;
            sebiflag = true;
            // For SEBICOMP, IFSC data is read first when it is supplied, and only then are the
            // file bytes loaded into the grid.
            if (OptionName == "SEBICOMP")
            {
			    if(IFSCCode != null)ReadIFSCDet(IFSCCode);
                ImportFileInGrid(fileInBytes);
            }
            if (CallImport)
            {
                this.CallImport = CallImport;
                // The bytes are wrapped in a memory stream and a reader with byte-order-mark
                // detection turned off, so the reader uses its default UTF-8 decoding.
                System.IO.Stream Stream = new System.IO.MemoryStream(fileInBytes);
                System.IO.StreamReader rdr = new StreamReader(Stream, false);
                FileWriteMessage (rdr);
            }
            // Unless a step above has set PaymentDetermin, the inSelected column becomes editable
            // so rows can be ticked.
            if (!PaymentDetermin)
                grdPaymentImport.Columns["inSelected"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
        }

        /// <summary>
        /// Binds records that were parsed elsewhere to the grid, casting them by option type, and
        /// fills the debit, credit and voucher-count labels.
        /// </summary>
        public PaymentImport(List<Object> mListObj, string OptionName, string CmsOpt = "", List<Model.PayDetFundTransBankSel> _PayDetFundTrans = null, Boolean tbFiltered = false)
        {
            try
            {                
                // PayDetermin is mapped to ImportUtil746 before lcOptionName is set. In that case
                // CmsOpt carries the file name and is then cleared, so the CMS steps below do not
                // run. For example, ("PayDetermin", "a.txt") gives lcFileName "a.txt" and no
                // narration clearing.
                if(OptionName == "PayDetermin")
                {
                    PaymentDetermin = true;
                    lbFileterd = tbFiltered;
                    OptionName = "ImportUtil746";
                    lcFileName = CmsOpt;
                    CmsOpt = string.Empty;
                    _PayDetFundTransBankSel = new List<Model.PayDetFundTransBankSel>();
                    // A null incoming list still leaves an empty, non-null list here, which keeps
                    // the Export button visible.
                    if (_PayDetFundTrans != null)
                        _PayDetFundTransBankSel = _PayDetFundTrans;
                }
                // Handled like PayDetermin, except that the option name is kept, so ButtonFuncCall
                // later hides Import for it.
                if(OptionName == "PrintingCharges_JV")
                {
                    lcFileName = CmsOpt;
                    CmsOpt = string.Empty;
                    _PayDetFundTransBankSel = new List<Model.PayDetFundTransBankSel>();
                    if (_PayDetFundTrans != null)
                        _PayDetFundTransBankSel = _PayDetFundTrans;
                }
                lcOptionName = OptionName;
                getTabHeading("PageHeader");
                this.InitializeComponent();
                ShortCutBind();
                getTabHeading("TabHeader");
                setDetails();
                navCrud.ShowImport = false;
                ButtonFuncCall();
                isPaymentSave = false;
                sebiflag = true;
                // Both lists start empty. For any option other than ImportUtil744 or
                // ImportUtil746, nothing is bound and the totals stay empty strings.
                List<Model.ScReciptImport> listRecImport = new List<Model.ScReciptImport>();
                List<Model.SCPaymentImport> listPayImport = new List<Model.SCPaymentImport>();
                if(OptionName == "ImportUtil744")
                {
                    listRecImport = mListObj.Cast<Model.ScReciptImport>().ToList();
                    grdPaymentImport.ItemsSource = listRecImport;
                    lcTotalDebit = Convert.ToString(listRecImport.Sum(x => x.inAmount).ToString("n2"));
                    lcTotalCredit = Convert.ToString(listRecImport.Sum(x => x.inDepositamount).ToString("n2"));
                    // The count is the number of distinct voucher numbers, not the number of rows.
                    // For example, rows with vouchers A, A and B give "2".
                    lcTotalCount = listRecImport.GroupBy(x=> x.icVoucherNo).Count().ToString();
                }
                else if(OptionName == "ImportUtil746")
                {
                    listPayImport = mListObj.Cast<Model.SCPaymentImport>().ToList();
                    // CMS rows have their four narrations cleared so they are rebuilt from the
                    // bounce reason chosen in the grid.
                    if (CmsOpt == "CMS")
                        listPayImport.ForEach(x =>
                        {
                            x.icnarration1 = string.Empty;
                            x.icnarration2 = string.Empty;
                            x.icnarration3 = string.Empty;
                            x.icnarration4 = string.Empty;
                        });
                    grdPaymentImport.ItemsSource = listPayImport;
                    lcTotalDebit = Convert.ToString(listPayImport.Sum(x => x.inamount).ToString("n2"));
                    lcTotalCredit = Convert.ToString(listPayImport.Sum(x => x.infundamount).ToString("n2"));
                    lcTotalCount = listPayImport.GroupBy(x => x.icvoucherno).Count().ToString();
                    // The CMS columns are added only after ItemsSource is bound and the totals are
                    // worked out.
                    if (CmsOpt == "CMS")
                        CmsDetails();
                }
                // The labels are filled after the branches, so unknown options show empty strings.
                ntxtTotalVouchers.Content = lcTotalCount;
                ntxtVoucherCr.Content = lcTotalCredit;
                ntxtVoucherDr.Content = lcTotalDebit;                
            }         
            catch (Exception ex)
            { AppControls.MessageHelper.Show(ex.Message); }
        }

        /// <summary>
        /// Adds the "Bank Desc" and "Cheque Bounce Desc" columns at visible positions 11 and 12 and
        /// makes the bounce column editable. It then requests the bounce-reason master in the
        /// background, with IsLoading set to true until the reply arrives.
        /// </summary>
        private void CmsDetails()
        {
            GridColumn newColumn = new GridColumn();
            newColumn.VisibleIndex = 11;
            newColumn.Header = "Bank Desc";
            newColumn.Width = 175;
            newColumn.FieldName = "BankDesc";
            grdPaymentImport.Columns.Add(newColumn);
            newColumn = new GridColumn();
            newColumn.VisibleIndex = 12;
            newColumn.Width = 120;
            newColumn.Header = "Cheque Bounce Desc";
            newColumn.FieldName = "ChqBounceDesc";
            grdPaymentImport.Columns.Add(newColumn);
            grdPaymentImport.Columns["ChqBounceDesc"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            IsLoading = true;
            FenraTo.MasterProxy.MasterServiceClient loWebServMaster = ServiceFactory.CreateMasterClient();
            loWebServMaster.getChqbouncemasterCompleted += (s1, e1) =>
            {
                IsLoading = false;
                var loRes = new List<Model.ListContainer>();
                // The reply is used only when both the error check and the decompression succeed.
                // The reasons are then taken from the first container's ListItem.
                if (DeCompressor.ErrorHandle(e1.Error, "", null) &&
                    DeCompressor.Execute<List<Model.ListContainer>>(e1.Result, out loRes, true))
                {
                    _Chqbouncemaster = DeCompressor.Execute<List<Model.ChqbouncemasterSC>>(loRes[0].ListItem);
                    var CboPopUpCountry = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                    // Reason names act as both the stored value and the displayed text, so the
                    // cell holds the name that the change handler looks up.
                    CboPopUpCountry.ValueMember = "CREASONNAME";
                    CboPopUpCountry.DisplayMember = "CREASONNAME";
                    CboPopUpCountry.ItemsSource = _Chqbouncemaster;
                    CboPopUpCountry.AutoComplete = true;
                    CboPopUpCountry.ImmediatePopup = true;
                    grdPaymentImport.Columns["ChqBounceDesc"].EditSettings = CboPopUpCountry;
                    // The handler is attached only after the master list has loaded, so edits made
                    // earlier do not trigger the lookup while _Chqbouncemaster is still null.
                    grvwPaymentImport.CellValueChanged += grvwPaymentImport_CellValueChanged;
                }
            };
            loWebServMaster.getChqbouncemasterAsync(null);
        }

        /// <summary>
        /// Runs only for bounce-reason edits. It finds the master row whose name matches, then
        /// rewrites the current row's narrations, short name, defaulter marking and charges. If no
        /// row matches, it returns without changes. SingleOrDefault throws if two master rows share
        /// the same name.
        /// </summary>
        private void grvwPaymentImport_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "ChqBounceDesc")
            {
                var _PaymentImport = grdPaymentImport.CurrentItem as Model.SCPaymentImport;
                var filteredObjects = _Chqbouncemaster.Where(t => t.CREASONNAME == _PaymentImport.ChqBounceDesc).Select( y => y);
                var CHqBounceDesc = filteredObjects.SingleOrDefault();
                if (CHqBounceDesc == null)
                    return;
                (grdPaymentImport.CurrentItem as Model.SCPaymentImport).icnarration1 = NarrLegend(CHqBounceDesc.CNARRATION1,_PaymentImport);
                (grdPaymentImport.CurrentItem as Model.SCPaymentImport).icnarration2 = NarrLegend(CHqBounceDesc.CNARRATION2, _PaymentImport);
                (grdPaymentImport.CurrentItem as Model.SCPaymentImport).icnarration3 = NarrLegend(CHqBounceDesc.CNARRATION3, _PaymentImport);
                (grdPaymentImport.CurrentItem as Model.SCPaymentImport).icnarration4 = NarrLegend(CHqBounceDesc.CNARRATION4, _PaymentImport);
                (grdPaymentImport.CurrentItem as Model.SCPaymentImport).iccFiller2 = CHqBounceDesc.CREASONSHORTNAME;
                (grdPaymentImport.CurrentItem as Model.SCPaymentImport).incFiller6 = CHqBounceDesc.NDEFAULTERMARKING;
                // A charge is posted only when a posting account is given and the amount is
                // positive. Otherwise both fields are reset, so switching to a reason without
                // charges removes any earlier charge.
                if (!string.IsNullOrWhiteSpace(CHqBounceDesc.CPOSTINGACCOUNT) && CHqBounceDesc.NCHARGEAMOUNT > 0)
                {
                    (grdPaymentImport.CurrentItem as Model.SCPaymentImport).iccFiller4 = CHqBounceDesc.CPOSTINGACCOUNT;
                    (grdPaymentImport.CurrentItem as Model.SCPaymentImport).Charges = CHqBounceDesc.NCHARGEAMOUNT;
                }
                else
                {
                    (grdPaymentImport.CurrentItem as Model.SCPaymentImport).iccFiller4 = "";
                    (grdPaymentImport.CurrentItem as Model.SCPaymentImport).Charges = 0;
                }
            }
        }

        /// <summary>
        /// Fills placeholders %1 to %7 (or %1 to %6 for intraday) in a narration template with row
        /// fields, one Replace after another. For example, "Chq %1 of %2" with cheque "R-1234" and
        /// client "C01" gives "Chq 1234 of C01". A null field removes its placeholder, while a null
        /// template or cheque number throws.
        /// </summary>
        private string NarrLegend(string Mainstring, Model.SCPaymentImport pSCPaymentImport)
        {
            if (!IntraDayflag)
            {
                Mainstring = Mainstring.Replace("%1", pSCPaymentImport.icchequeno.Replace("R-", ""));
                Mainstring = Mainstring.Replace("%2", pSCPaymentImport.icclientcode);
                Mainstring = Mainstring.Replace("%3", pSCPaymentImport.BankName);
                Mainstring = Mainstring.Replace("%4", pSCPaymentImport.BankAcNo);
                Mainstring = Mainstring.Replace("%5", pSCPaymentImport.icbankcode);
                Mainstring = Mainstring.Replace("%6", pSCPaymentImport.TokenNo);
                Mainstring = Mainstring.Replace("%7", pSCPaymentImport.ChqBounceDesc);

            }
            else
            {
                Mainstring = Mainstring.Replace("%1", pSCPaymentImport.iccFiller4);
                Mainstring = Mainstring.Replace("%2", pSCPaymentImport.iccFiller3);
                Mainstring = Mainstring.Replace("%3", pSCPaymentImport.iccFiller2);
                Mainstring = Mainstring.Replace("%4", pSCPaymentImport.incFiller5.ToString());
                // In intraday mode the "P-" prefix is removed from the cheque number. In normal
                // mode the "R-" prefix is removed.
                Mainstring = Mainstring.Replace("%5", pSCPaymentImport.icchequeno.Replace("P-",""));
                Mainstring = Mainstring.Replace("%6", pSCPaymentImport.icclientcode);
            }
            return Mainstring;
        }

        /// <summary>
        /// Wires each navigation action to its handler. Every action returns true after the handler
        /// runs, and button visibility is then set from the option name.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.ImportFunc =() =>
                {
                    ImportClick();
                    return true;
                };
            navCrud.ExportToExcelFunc =()=>
                {
                    ExcelClick();
                    return true;
                };
            navCrud.OkFunc = () => { SaveClick(); return true; };
            navCrud.ExportFunc =()=>
                {
                    ExportClick();
                    return true;
                };
            navCrud.InfoFunc = () => { InfoClick(); return true; };

            // Export stays hidden unless a bank-selection list was supplied, which happens only
            // for PayDetermin or PrintingCharges_JV.
            if (_PayDetFundTransBankSel == null)
                navCrud.ShowExport = false;

            // For these options Import is hidden and the NoAccess button type is enabled.
            if (lcOptionName == "brDalvezoRe2636_JV" || lcOptionName == "brDalvezoRe2636" || lcOptionName == "PrintingCharges_JV" || lcOptionName == "Finacle_PaymentImport" || lcOptionName == "Finacle_ReceiptImport")
            {
                navCrud.ShowImport = false;
                navCrud.EnableButton(ButtonType.NoAccess, true);
            }
            // A sample-file action is set up only for the three ImportUtil options.
            if(lcOptionName == "ImportUtil742" || lcOptionName == "ImportUtil744" || lcOptionName == "ImportUtil746")
            navCrud.SampleFileFunc = () => { return CommandSampleFile(); };           
        }
        #endregion

    }
}
