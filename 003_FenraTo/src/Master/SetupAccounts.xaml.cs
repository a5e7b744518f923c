/*
 * Maintains financial account master records and the bank-account rows attached to each one. It
 * talks to a master data service through asynchronous calls, each answered by a completion
 * handler. At load, lookup lists and the first record are requested; the CRUD toolbar delegates
 * then set CurrCRUDState, which nearly every handler checks before it changes the form or the
 * grid. Assign packs the form fields and the loBrowse22 rows into one SetupAccountsParam. For that
 * save call, a blank field becomes a single space and the bank rows become a "~"/"|" delimited
 * string. Each completion handler detaches itself, decodes its result, and acts according to the
 * UserState string passed with the call. A separate print path collects range or UDS selections in
 * a print options dialog, builds a where fragment for the report service, and shows the result as
 * a preview or sends it to print or file output.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Interactivity;
using System.ServiceModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Diagnostics;

using AppControls;
using TalteTra;

using DevExpress.Data;
using DevExpress.Printing;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid.Serialization;

using FenraTo.Common;
using FenraTo.CustomControl;
using FenraTo.ClientMaster;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using FenraTo.MISReports;



using Model;
using FenraTo.LDErrorWriter;
using DevExpress.XtraReports.UI;
using FenraTo.Master;
using FenraTo.AddonProxy;
using FenraTo.Web.Reports;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.Master
{
    public partial class SetupAccounts : BaseControl, IBaseControl
    {

        /// <summary>
        /// Row type for the bank account type combo; cbBankAccountType's ValueMember and
        /// DisplayMember both name its single property, so renaming it would break that binding.
        /// </summary>
        public class GetAccountType
        {
            public string BANKACCOUNTTYPE { get; set; }
        }

        /// <summary>
        /// Row type for the CMS bank combo; cbCMSBank binds both its value and its display to this
        /// property by name.
        /// </summary>
        public class GetCMSBank
        {
            public string CMSBANK { get; set; }
        }

        /// <summary>
        /// Row type for the power of attorney combo, bound by property name in the lookup
        /// completion handler.
        /// </summary>
        public class GetPOA
        {
            public string POWEROFATTORNEY { get; set; }
        }

        /// <summary>
        /// Window that hosts the print options dialog; dxBillPrint_Closed sets it back to null, and
        /// the OK handler closes it before starting the report request.
        /// </summary>
        private BaseDXWindow dxWindow = null;
        /// <summary>
        /// Options of the last confirmed print dialog; the OK handler replaces it with the event
        /// sender, and the report completion later reads its range, UDS text and order flag as
        /// report parameters.
        /// </summary>
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Helper grid used for Excel export and for choosing a record by double-click;
        /// GenerateBrowseWindow replaces it with a fresh instance whose columns suit the export.
        /// </summary>
        private SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Report data client, created anew for every confirmed print request.
        /// </summary>
        private FenraTo.ReportDataProxy.MyServiceClient mDos = null;
        /// <summary>
        /// Master service client; most methods create a new one before each call, completion
        /// handlers detach from whichever instance this field holds at that moment, and Dispose
        /// aborts the last one.
        /// </summary>
        private FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Client used only for the Browse path that reuses header rows already in memory.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Search dialog shared by the account Find button and by the print dialog's range/UDS
        /// picker; the UDS click replaces the instance, and the Closed handlers switch which
        /// SearchDone handler is attached.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Reset to 1 when an edit is cancelled and to 0 in Dispose.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Set from a browse double-click or from the SearchRecNo returned by a QuickSearch fetch.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        private int ln_MaxRecNo = 0;
        private string lc_AcctType = String.Empty;
        /// <summary>
        /// Internal client code of the current record, taken from the first header row's CODE and
        /// sent back as icinternalclientcode on save.
        /// </summary>
        private string lcInternalCode = String.Empty;
        /// <summary>
        /// Account group code, taken from the fetched header's GROUPTYPE and overwritten by the
        /// ACCTGROUP of the account type chosen in the lookup when Assign runs.
        /// </summary>
        private string lcAccountGroupCode = String.Empty;
        /// <summary>
        /// Bank code sent as icbankcode; set from the first fetched detail row or when a bank is
        /// picked in lkpBankName.
        /// </summary>
        private string lcBankCode = String.Empty;
        /// <summary>
        /// Branch code of the record; Assign and both constructor modes fall back to "H.O." when it
        /// is blank.
        /// </summary>
        private string lcBranchCode = String.Empty;
        /// <summary>
        /// Holds the sender string passed with the print dialog's UDS click.
        /// </summary>
        private string OptionCalledFor = string.Empty;
        /// <summary>
        /// Bank detail rows behind GrConSetupAccounts. Row 0 mirrors the form's bank fields through
        /// the LostFocus handlers, and Assign turns every row into the bank details string.
        /// </summary>
        private ObservableCollection<GetSetupAccountsDetails> loBrowse22 = new ObservableCollection<GetSetupAccountsDetails>();
        /// <summary>
        /// Destination bank list from lookup result item 1; grid validation finds a BANKCODE by
        /// bank name in it, and it feeds the bank name editor of grid column 0.
        /// </summary>
        private List<GetAccountBank> loAccountBank;
        /// <summary>
        /// Full source bank list from lookup result item 5, narrowed to the entered country each
        /// time its popup opens.
        /// </summary>
        private List<GetAccountBank> loSourceBank;
        /// <summary>
        /// Header rows from the last master fetch. Browse reuses them without a new fetch when more
        /// than one row is held, and the browse tab and Excel export bind to them.
        /// </summary>
        private List<GetSetupAccountsMaster> loSetupHeader;
        /// <summary>
        /// Current CRUD mode: "Inserted", "Updated", "Deleted", "Normal" or empty. Assign sends its
        /// first letter as the operation type, and the save call sends the whole word.
        /// </summary>
        private string CurrCRUDState = String.Empty;
        private BillPrintOption usrReportSetupAccounts = null;
        /// <summary>
        /// CSV file name returned with the master fetch, handed to the browse tab.
        /// </summary>
        private string CSVFileName = string.Empty;
        /// <summary>
        /// Browse tab window; BasicButtons_ExcelClick exports whatever its grid is bound to.
        /// </summary>
        private SetupAccountsBrowse sRepWnd = null;
        private FenraTo.ClientMaster.Helper.StaticCollection _static = new FenraTo.ClientMaster.Helper.StaticCollection();

        /// <summary>
        /// Full city list from lookup item 4; the state change handlers filter it by Cstate to fill
        /// the city combo.
        /// </summary>
        private List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        /// <summary>
        /// Full state list from lookup item 3; choosing the default country filters it by Ccountry
        /// to fill the state combo.
        /// </summary>
        private List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        /// <summary>
        /// Standalone constructor: one instance only, the CRUD bar focuses the account code, and
        /// PageLoad loads the lookups and the first record in view mode.
        /// </summary>
        public SetupAccounts()
        {
            AllowMultipleInstance = false;

            InitializeComponent();
            _CurrCRUDControl = crud;
            crud.control = ctxtAccountsCode;
            PageLoad();

        }
        /// <summary>
        /// "ADD", "EDIT" or empty; a non-empty value means the screen was opened by another screen
        /// with a bank list supplied.
        /// </summary>
        string OptName = "";

        private string _GetClientMasterCode = string.Empty;
        /// <summary>
        /// Role list returned with the lookup call, applied to the CRUD bar and reapplied after a
        /// delete.
        /// </summary>
        List<string> RolesDet = new List<string>();

        /// <summary>
        /// Optional callback from the opening screen; in ADD mode it receives the search code text
        /// after a failed save.
        /// </summary>
        FenraTo.MISReports.Delchk _CliGlobalOptionChange = null;

        /// <summary>
        /// Constructor used by another screen. It runs the same setup steps as PageLoad but fetches
        /// no record, then limits the CRUD bar to Add and Save. "ADD" and "EDIT" set the same
        /// buttons and differ only in CurrCRUDState and in how the lookup completion handler
        /// branches on OptName.
        /// </summary>
        public SetupAccounts(string OptName, string _loClientCode, List<GetSetupAccountsDetails> _loBank, Delchk _CliGlobalOptionChange = null)
        {
            InitializeComponent();
            this.OptName = OptName;
            ThemeHandler.TabColor();
            this._CliGlobalOptionChange = _CliGlobalOptionChange;
            EventCollections();
            ClearControls();
            ShortCutBind();
            SearchColumnGenerator();
            GetAccountDetails();
            _CurrCRUDControl = crud;
            CrudAction();
            if (OptName == "ADD")
            {
                crud.SetEnable(ButtonType.Edit, false);
                crud.SetEnable(ButtonType.Search, false);
                crud.SetEnable(ButtonType.Browse, false);
                crud.SetEnable(ButtonType.Delete, false);
                crud.SetEnable(ButtonType.Print, false);
                crud.SetEnable(ButtonType.Info, false);
                crud.SetEnable(ButtonType.Returns, false);
                crud.SetEnable(ButtonType.MasterDetail, false);
                crud.SetEnable(ButtonType.Add, true);
                crud.SetEnable(ButtonType.Save, true);

                // Passing false clears IsReadOnly, so all form fields become editable straight
                // away.
                EnableDisableControls(false);
                lcBranchCode = "H.O.";
                CurrCRUDState = "Inserted";
            }
            else if (OptName == "EDIT")
            {
                crud.SetEnable(ButtonType.Edit, false);
                crud.SetEnable(ButtonType.Search, false);
                crud.SetEnable(ButtonType.Browse, false);
                crud.SetEnable(ButtonType.Delete, false);
                crud.SetEnable(ButtonType.Print, false);
                crud.SetEnable(ButtonType.Info, false);
                crud.SetEnable(ButtonType.Returns, false);
                crud.SetEnable(ButtonType.MasterDetail, false);
                crud.SetEnable(ButtonType.Add, true);
                crud.SetEnable(ButtonType.Save, true);

                EnableDisableControls(false);
                lcBranchCode = "H.O.";
                CurrCRUDState = "Updated";
            }
            // Any non-empty option copies the caller's rows into loBrowse22. The caller must pass
            // a non-null list, because the ObservableCollection constructor rejects null. The
            // first row's bank name is shown in lkpBankName.
            if (!string.IsNullOrWhiteSpace(OptName))
            {
                loBrowse22 = new ObservableCollection<GetSetupAccountsDetails>(_loBank);
                GrConSetupAccounts.ItemsSource = loBrowse22;
                if (loBrowse22.Count > 0)
                {
                    lkpBankName.Text = loBrowse22[0].BankName;
                }
            }
        }

        /// <summary>
        /// Handlers are attached before any request is sent. GetAccountDetails fills the combos,
        /// FillRecords("Normal", false) fetches the first record without the loading overlay, and
        /// CrudAction binds the toolbar last.
        /// </summary>
        private void PageLoad()
        {
            EventCollections();
            ClearControls();
            ShortCutBind();
            SearchColumnGenerator();
            GetAccountDetails();
            // Paging is kept off on this screen; navigation goes through search, browse and quick
            // search.
            myPager.IsEnabled = false;
            ctxtSearchAccountCode.IsReadOnly = false;
            FillRecords("Normal", false);
            CrudAction();




        }

        /// <summary>
        /// Binds each CRUD bar action to its handler. Add, Edit and Delete set CurrCRUDState first,
        /// because their handlers, the lookup completion and Assign all branch on it. Save keeps
        /// the current state, so it saves as an insert or an update. Every delegate returns true at
        /// once; the real outcome arrives later when a completion handler calls CommitTransaction
        /// or CancelTransaction.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };

            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };

            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };

            crud.PrintFunc = () =>
            {
                btnPrnt_Click(null, null);
                return true;
            };
            crud.ValidateFunc = Validate;

            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };

            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };

            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // Cancel returns to view mode. The first record is fetched again, and ClearControls
            // empties the form right away, so the fields stay blank until that reply fills them.
            // The required markers set by Add or Edit are removed.
            crud.CancelFunc = () =>
            {
                CurrCRUDState = "Normal";
                FillRecords("Normal", true);
                ln_RecNo = 1;
                EnableDisableControls(true);
                ClearControls();
                ctxtSearchAccountCode.IsReadOnly = false;
                MyControlManager.SetIsRequired(ctxtAccountsCode, false);
                MyControlManager.SetIsRequired(ctxtAccountName, false);
                return true;
            };
        }


        /// <summary>
        /// Form-wide check run by the CRUD bar before saving; it fails when MyValidationHelper
        /// finds an invalid element anywhere inside this control.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, new FrameworkElement[] { this }))
            {
                ShowValidationError();
                return false;
            }

            return true;
        }

        /// <summary>
        /// Adds an integer unbound column "col1" to the bank grid and opens the unbound expression
        /// editor for it. The format "0.;-0.; " has positive, negative and zero sections, so a zero
        /// value shows as blank. Any exception is only shown in a message box.
        /// </summary>
        private void AddUnbound()
        {
            try
            {
                GridColumn Column1 = new GridColumn();
                Column1.FieldName = "col1";
                Column1.Header = "Test";
                Column1.EditSettings = new TextEditSettings();
                Column1.EditSettings.DisplayFormat = "0.;-0.; ";
                Column1.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
                Column1.Width = 100;
                Column1.AllowUnboundExpressionEditor = true;
                Column1.EditSettings = new TextEditSettings();

                GrConSetupAccounts.Columns.Add(Column1);
                GrConSetupAccounts.View.ShowUnboundExpressionEditor(Column1);


            }
            catch (Exception ab)
            {
                System.Windows.MessageBox.Show(ab.Message);
            }

        }

        /// <summary>
        /// Sets the base-class flag ShowShortcutKeyInfo; the shortcut list it relates to is filled
        /// in ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }


        /// <summary>
        /// Builds the save/delete request from the form. Almost every optional text becomes a
        /// single space when blank (an empty fax sends " "), so the service rarely gets an empty
        /// string; the source bank text is only trimmed. It reads several fields as a side effect
        /// and may overwrite lcBranchCode and lcAccountGroupCode.
        /// </summary>
        private SetupAccountsParam Assign()
        {
            string icInternalCode = lcInternalCode;
            string icMainClientCode = ctxtAccountsCode.Text;
            string icAccountName = ctxtAccountName.Text;
            string icChequePrintName = string.IsNullOrWhiteSpace(ctxtChequePrintName.Text) ? " " : ctxtChequePrintName.Text;
            string icAccountType = lkpAccountsType.Text;
            string icRestrictBranchAccess = chkRestrictBranchAccess.IsChecked == true ? "Y" : "N";
            string icAccountPrefix = String.IsNullOrWhiteSpace(ctxtAccountPrefix.Text) ? " " : ctxtAccountPrefix.Text;
            string icAddressLine1 = String.IsNullOrWhiteSpace(ctxtAddress1.Text) ? " " : ctxtAddress1.Text;
            string icAddressLine2 = String.IsNullOrWhiteSpace(ctxtAddress2.Text) ? " " : ctxtAddress2.Text;
            string icAddressLine3 = string.IsNullOrWhiteSpace(ctxtAddress3.Text) ? " " : ctxtAddress3.Text;

            // City and state come from the free-text boxes when their text layout items are
            // visible (non-default country), and from the lookup combos otherwise; the country
            // handler toggles that visibility.
            string icCity = lytCorCitytxt.IsVisible == true ? string.IsNullOrWhiteSpace(ctxtCity.Text) ? " " : ctxtCity.Text : string.IsNullOrWhiteSpace(cbcCorrCity.Text) ? " " : cbcCorrCity.Text;
            double inPincode = 0;
            if (!String.IsNullOrWhiteSpace(Convert.ToString(ntxtPinCode.Text)))
            {
                inPincode = Convert.ToDouble(ntxtPinCode.Text.ToString().Trim());
            }
            string icState = lytCorStatetxt.IsVisible == true ? string.IsNullOrWhiteSpace(ctxtState.Text) ? " " : ctxtState.Text : (cbcCorrState.Text.ToString().Trim()) == string.Empty ? " " : cbcCorrState.Text;
            string icCountry = String.IsNullOrWhiteSpace(ctxtCountry.Text) ? " " : ctxtCountry.Text.Trim();
            string icIsdStd = String.IsNullOrWhiteSpace(ctxtISDSTDNo.Text) ? " " : ctxtISDSTDNo.Text;
            string ictelephone1 = String.IsNullOrWhiteSpace(ctxtTelephone1.Text) ? " " : ctxtTelephone1.Text;
            string icTelephone2 = String.IsNullOrWhiteSpace(ctxtTelephone2.Text) ? " " : ctxtTelephone2.Text;
            string icTelephone3 = String.IsNullOrWhiteSpace(ctxtTelephone3.Text) ? " " : ctxtTelephone3.Text;
            string icfax = String.IsNullOrWhiteSpace(ctxtFax.Text) ? " " : ctxtFax.Text;
            string icMobile = String.IsNullOrWhiteSpace(ctxtMobileNo.Text) ? " " : ctxtMobileNo.Text;
            string icPager = String.IsNullOrWhiteSpace(ctxtPagerNo.Text) ? " " : ctxtPagerNo.Text;
            string icEmailAddress = String.IsNullOrWhiteSpace(ctxtEmailId.Text) ? " " : ctxtEmailId.Text;
            string icpangir = String.IsNullOrWhiteSpace(ctxtPAN.Text) ? " " : ctxtPAN.Text;
            string icreferredby = String.IsNullOrWhiteSpace(ctxtReferredBy.Text) ? " " : ctxtReferredBy.Text;
            string icbankname = String.IsNullOrWhiteSpace(lkpBankName.Text) ? " " : lkpBankName.Text;
            // Kept as text only; the source bank actually sent is the code of the selected item,
            // read below.
            string icsourcebankcode = lkpSourceBank.Text.Trim();
            string icaccountnumber = String.IsNullOrWhiteSpace(ctxtBankAccountNumber.Text) ? " " : ctxtBankAccountNumber.Text.Trim();
            string icbankaccounttype = String.IsNullOrWhiteSpace(cbBankAccountType.Text) ? " " : cbBankAccountType.Text.Trim();
            // Whitespace-only or empty branch code and IFSC code are both sent as a single space.
            string icbankbranchcode = String.IsNullOrWhiteSpace(ctxtBankBranchCode.Text) ? " " : ctxtBankBranchCode.Text.ToString().Trim() == string.Empty ? " " : ctxtBankBranchCode.Text;
            string icifsccode = String.IsNullOrWhiteSpace(ctxtIFSCCode.Text) ? " " : ctxtIFSCCode.Text.ToString().Trim() == string.Empty ? " " : ctxtIFSCCode.Text;
            string iccmsbank = String.IsNullOrWhiteSpace(cbCMSBank.Text) ? " " : cbCMSBank.Text;
            string icmicrbankcode = string.IsNullOrWhiteSpace(ctxtMICR.Text) ? " " : ctxtMICR.Text.Trim();
            string icoraefincode = String.IsNullOrWhiteSpace(ctxtOracleFinancialCode.Text) ? " " : ctxtOracleFinancialCode.Text;
            string icgstnumber = String.IsNullOrWhiteSpace(ctxtGstNumber.Text) ? " " : ctxtGstNumber.Text;
            // The firm bank account type is fixed to "Cheque" for every save.
            string icfirmbankaccounttype = "Cheque";

            lcBranchCode = String.IsNullOrWhiteSpace(lcBranchCode) ? "H.O." : lcBranchCode;

            // Only a chosen lookup item changes the group code; with no selection the group from
            // the last fetched header is kept.
            var linkitem = (GetAcctlookup)lkpAccountsType.SelectedItem;
            if (linkitem != null) lcAccountGroupCode = linkitem.ACCTGROUP;

            // The source bank code defaults to a space and is replaced only when an item is
            // selected in lkpSourceBank.
            string bankcode = " ";
            GetAccountBank loSaveBank = (GetAccountBank)lkpSourceBank.SelectedItem;
            if (loSaveBank != null) bankcode = loSaveBank.Bankcode;


            // Each bank row becomes ten fields joined by "~" and ended by "~|": code, account
            // number, type, transaction number, name, branch, MICR, POA, IFSC and the ADDDEL flag.
            // For example, a row with code B01, account 123, Savings, transaction 7 in update
            // mode, name ABC, POA N and the other fields blank gives "B01~123~Savings~7~ABC~ ~ ~N~
            // ~~|".
            string bankdetails = String.Empty;
            if (loBrowse22 != null && loBrowse22.Count() == 0)
            {
                // An empty grid still sends one placeholder row, so the service always gets at
                // least one entry.
                bankdetails = " ~00~Current~~ ~ ~ ~N~~|";
            }
            else
            {
                for (int i = 0; i <= loBrowse22.Count() - 1; i++)
                {
                    // Code and type become a space when the row has no bank name, a blank account
                    // number becomes "x", and an insert sends 0 as the transaction number.
                    bankdetails = bankdetails
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].BankName) ? " " : loBrowse22[i].BANKCODE.ToString().Trim()) + "~"
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].BANKACCOUNTNUMBER) ? "x" : loBrowse22[i].BANKACCOUNTNUMBER.ToString().Trim()) + "~"
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].BankName) ? " " : loBrowse22[i].BANKACCOUNTTYPE.ToString().Trim()) + "~"
                        + (CurrCRUDState == "Inserted" ? "0" : loBrowse22[i].TRANSACTIONNO.ToString().Trim()) + "~"
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].BankName) ? " " : loBrowse22[i].BankName.ToString().Trim()) + "~"
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].BANKBRANCHCODE) ? " " : loBrowse22[i].BANKBRANCHCODE.ToString().Trim()) + "~"
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].MICRBANKCODE) ? " " : loBrowse22[i].MICRBANKCODE.ToString().Trim()) + "~"
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].POWEROFATTORNEY) ? " " : loBrowse22[i].POWEROFATTORNEY.ToString().Trim()) + "~"
                        + (String.IsNullOrWhiteSpace(loBrowse22[i].IFSCCODE) ? " " : loBrowse22[i].IFSCCODE.ToString().Trim()) + "~"
                        + (loBrowse22[i].ADDDEL.ToString().Trim()) + "~|";
                }
            }

            // The financial year is cut to its first four characters. The operation type is the
            // first letter of CurrCRUDState ("Inserted" gives "I", "Updated" gives "U", "Deleted"
            // gives "D"), so the state must not be empty. inaccounttype is the numeric value of
            // the GST type combo item, which must have a selection.
            SetupAccountsParam lookupData = new SetupAccountsParam
            {
                icfirmnumber = CurrentCompany.Firmnumber,
                icfinancialyear = CurrentCompany.FinancialYear.Substring(0, 4),
                icinternalclientcode = icInternalCode,
                icmainclientcode = icMainClientCode,
                icaccountname = icAccountName,
                icchequeprintname = icChequePrintName,
                icaccounttype = icAccountType,
                icaccountgroupcode = lcAccountGroupCode,
                icbranchcode = lcBranchCode,
                icrestrictbranchaccess = icRestrictBranchAccess,
                icaccountprefix = icAccountPrefix,
                icaddressline1 = icAddressLine1,
                icaddressline2 = icAddressLine2,
                icaddressline3 = icAddressLine3,
                iccity = icCity,
                inpincode = inPincode,
                icstate = icState,
                iccountry = icCountry,
                icisdstdnumber = icIsdStd,
                ictelephone1 = ictelephone1,
                ictelephone2 = icTelephone2,
                ictelephone3 = icTelephone3,
                icfax = icfax,
                icmobile = icMobile,
                icpager = icPager,
                icemailaddress = icEmailAddress,
                icpangir = icpangir,
                icreferredby = icreferredby,
                icbankcode = string.IsNullOrWhiteSpace(lcBankCode) ? " " : lcBankCode,
                icbankname = string.IsNullOrWhiteSpace(icbankname) ? " " : icbankname,
                icaccountnumber = string.IsNullOrWhiteSpace(icaccountnumber) ? " " : icaccountnumber,
                icbankaccounttype = string.IsNullOrWhiteSpace(icbankname) ? " " : icbankaccounttype,
                icbankbranchcode = icbankbranchcode,
                iccmsbank = iccmsbank,
                icmicrbankcode = icmicrbankcode.Trim() == string.Empty ? " " : icmicrbankcode,
                icbankdetails = bankdetails,
                icoperationtype = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icoraefincode = icoraefincode,
                icclientcode = icMainClientCode,
                icclientname = icAccountName,
                icfirmbankaccounttype = icfirmbankaccounttype,
                icgstnumber = icgstnumber,
                inaccounttype = ((cbcGSTType).SelectedItem as ComboBoxDataEntity).NValueMember,
                icsourcebankcode = bankcode
            };

            return lookupData;
        }

        /// <summary>
        /// Loads master data for a purpose given by cCalledFor ("Normal", "Browse", "Excel" or
        /// "Search"). That word is also passed as the UserState, which picks the branch taken by
        /// mClient_GetSetupAccountsMasterCompleted. loading decides whether the busy overlay shows,
        /// and the form is set read-only first.
        /// </summary>
        public void FillRecords(string cCalledFor, bool loading = true)
        {

            try
            {
                string lcGEncryptedFormat = string.Empty;
                bool loSaveCompany = false;
                bool loKeepConn = false;
                string lcCSVFilename = string.Empty;


                IsLoading = loading;
                EnableDisableControls(true);



                // Browse and Excel are both caught here, so only "Search" reaches the else-if body
                // below.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {

                    // When more than one header row is already held, Browse does not refetch. It
                    // logs the option use, and the completion of that call opens the browse tab
                    // from the rows in memory.
                    if (cCalledFor == "Browse" && loSetupHeader.Count > 1)
                    {
                        IsLoading = false;
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                        mOptionHistory.OptionHistoryAsync("Master", "Setup Accounts - Browse Click", 10);
                        return;
                    }
                    // Excel and a first Browse show the loading panel on the helper grid and pass
                    // the save flag true.
                    mBrowseBox.GridControl.ShowLoadingPanel = true;
                    loSaveCompany = true;
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    loSaveCompany = true;
                }
                // A new client is made for each fetch, and the handler is attached to that
                // instance; the completion handler detaches it again.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupAccountsMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetSetupAccountsMasterCompletedEventArgs>(mClient_GetSetupAccountsMasterCompleted);
                mClient.GetSetupAccountsMasterAsync(null, loSaveCompany, loKeepConn, lcCSVFilename, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Attaches the browse double-click and the search dialog's Closed and SearchDone handlers.
        /// Dispose detaches them, and mSearchBox_Closed attaches SearchDone again after each close.
        /// </summary>
        private void EventCollections()
        {
            mBrowseBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
            mSearchBox.Closed += mSearchBox_Closed;
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Fills the GST/account category combo with fixed numeric codes; 6 to 14 are not offered,
        /// so the values jump from 5 to 15. It then requests the other lookup lists.
        /// </summary>
        private void GetAccountDetails()
        {
            var lookupDataSource = new List<ComboBoxDataEntity>();

            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 0, DisplayMember = "Normal A/c" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 1, DisplayMember = "CGST A/c" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 2, DisplayMember = "SGST A/c" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 3, DisplayMember = "IGST A/c" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 4, DisplayMember = "UGST A/c" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 5, DisplayMember = "TDS A/c" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 15, DisplayMember = "Reversal Bank Credit" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 16, DisplayMember = "Exchange-FD" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 17, DisplayMember = "Exchange-Cash collateral" });
            lookupDataSource.Add(new ComboBoxDataEntity { NValueMember = 18, DisplayMember = "Exchange-Bank Guarantee" });


            cbcGSTType.DisplayMember = "DisplayMember";
            cbcGSTType.ValueMember = "NValueMember";
            cbcGSTType.ItemsSource = lookupDataSource;
            // Index 0 selects "Normal A/c" (value 0), so Assign finds an item to read even for a
            // new record.
            cbcGSTType.SelectedIndex = 0;

            // The reply fills the account type, bank, country, state, city and source bank lookups
            // and sets the form up for the current CRUD state.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetSetupAccountsDetailsCompleted += mSetupDetails_GetSetupAccountsDetailsCompleted;
            mClient.GetSetupAccountsDetailsAsync(null);
        }

        #region Searchbox

        /// <summary>
        /// Describes the five Find grid columns as pipe-separated lists that must stay aligned by
        /// position. For example, the second entry of each list gives header "Account Name", field
        /// FIBSACCT and width 250. The columns are generated onto the search dialog's grid.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                string lcHeader = "Account Code|Account Name|Account Type|Terminal Code|Branch Code";
                string lcColumn = "OOWNCODE|FIBSACCT|ACCTTYPE|TERMINALCODE|BRANCHCODE";
                string lcVisible = "Y|Y|Y|Y|Y";
                string lcWidth = "100|250|150|120|100";
                string lcAlignment = "C|C|C|C|C";
                string lcSortOrder = "N|N|N|N|N";
                mBrowseBox.Generate(lcHeader, lcColumn, lcVisible, lcWidth, lcAlignment, lcSortOrder, mSearchBox.GridControl, "");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        #endregion

        #region Generate Navigation window
        /// <summary>
        /// Recreates the helper grid with 27 columns given as parallel arrays; every array must
        /// keep 27 entries in the same order.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            mBrowseBox = new SearchBox();
            mBrowseBox.SetTitle("Browse Financial Acccounts Information");
            mBrowseBox.SetFieldHeader(new string[27] {"Account Code","Account Name","Account Type","Branch /H.O.","Cheque Print Name","Prefix","Address (1)","Address (2)",
            "Address (3)","City","Pincode","State","Country","ISD-STD","Telephone (1)","Telephone (2)","Telephone (3)","Fax","Mobile","Pager","Email-Id","PAN/G.I.R.","Referred By",
            "Restrict Branch","Oracle E-Financial Code","GST Number","GST Type"});
            mBrowseBox.SetColumnWidth(new string[27] { "90","210","150","80","200","60","150","150","150","80","90","120","120","80","140","140","140","100","100","100","200","100","120","85","140","110","150"});
            mBrowseBox.SetDataType(new string[27] { "C","C","C","C","C","C","C","C","C","C","N","C","C","N","N","N","N","N","N","N","C","C","C","K","C","C","C"});

            // Browse treats the phone columns as numeric ("N") and binds the restrict column as
            // "K" to NRESTRICT; Excel uses text ("C") for all columns and RESTRICT. The data type
            // call inside the branch is the one that applies last.
            if (lcBrExcel == "Browse")
            {
                mBrowseBox.SetDataType(new string[27] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "C", "C", "N", "N", "N", "N", "N", "N", "N", "C", "C", "C", "K", "C", "C", "C" });
                mBrowseBox.SetFieldName(new string[27] { "OOWNCODE", "FIBSACCT", "ACCTTYPE", "BRANCHCODE", "CHEQUEPRINTNAME",
                "PREFIX", "ADDRESS1","ADDRESS2","ADDRESS3","CITY","PINCODE","STATE",
                "COUNTRY","STDNO","TEL1","TEL2","TEL3",
                "FAX","MOBILE","PAGER","EMAIL","PANGIR","REFERRED",
                "NRESTRICT", "ORAEFINCODE", "CGSTNO" ,"GSTTYPEVAL" });}
            else{
                mBrowseBox.SetDataType(new string[27] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C" });
                mBrowseBox.SetFieldName(new string[27] { "OOWNCODE", "FIBSACCT", "ACCTTYPE", "BRANCHCODE", "CHEQUEPRINTNAME",
                "PREFIX", "ADDRESS1","ADDRESS2","ADDRESS3","CITY","PINCODE","STATE",
                "COUNTRY","STDNO","TEL1","TEL2","TEL3",
                "FAX","MOBILE","PAGER","EMAIL","PANGIR","REFERRED",
                "RESTRICT", "ORAEFINCODE", "CGSTNO" ,"GSTTYPEVAL" });

            }
            mBrowseBox.SetColumnVisible(new string[27] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" , "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });


        }

        #endregion

        #region "Fetching"
        /// <summary>
        /// Fetches one record, by record number (SearchRecord false) or by account code
        /// (SearchRecord true). With lQuickSearch the UserState is "QuickSearch", so the completion
        /// also reports an empty result and stores the returned record number. Otherwise the
        /// UserState is "Fetching" and the record simply fills the form.
        /// </summary>
        public void FetchingRecord(int? nRecordNo, bool SearchRecord, string lcOowncode, bool lQuickSearch = false)
        {
            try
            {
                string FetchNavigate = lQuickSearch ? "QuickSearch" : "Fetching";
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupAccountsMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetSetupAccountsMasterCompletedEventArgs>(mClient_GetSetupAccountsMasterCompleted);
                // The record number, search flag and code go in the positions where FillRecords
                // passes its save flag, keep flag and CSV name.
                mClient.GetSetupAccountsMasterAsync(nRecordNo, false, SearchRecord, lcOowncode, FetchNavigate, FetchNavigate);
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Commom

        /// <summary>
        /// true makes every form field read-only, but it allows editing in the bank grid columns;
        /// false does the opposite. The grid must have at least six columns, and column 7 is
        /// touched only when more than six exist. Always returns null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtAccountsCode.IsReadOnly = tcEnable;
            ctxtAccountName.IsReadOnly = tcEnable;
            ctxtChequePrintName.IsReadOnly = tcEnable;
            lkpAccountsType.IsReadOnly = tcEnable;
            chkRestrictBranchAccess.IsReadOnly = tcEnable;
            ctxtAccountPrefix.IsReadOnly = tcEnable;
            ctxtAddress1.IsReadOnly = tcEnable;
            ctxtAddress2.IsReadOnly = tcEnable;
            ctxtAddress3.IsReadOnly = tcEnable;
            ctxtCity.IsReadOnly = tcEnable;
            cbcCorrCity.IsReadOnly = tcEnable;
            cbcGSTType.IsReadOnly = tcEnable;
            ntxtPinCode.IsReadOnly = tcEnable;
            cbcCorrState.IsReadOnly = tcEnable;
            ctxtState.IsReadOnly = tcEnable;
            ctxtCountry.IsReadOnly = tcEnable;
            ctxtISDSTDNo.IsReadOnly = tcEnable;
            ctxtTelephone1.IsReadOnly = tcEnable;
            ctxtTelephone2.IsReadOnly = tcEnable;
            ctxtTelephone3.IsReadOnly = tcEnable;
            ctxtFax.IsReadOnly = tcEnable;
            ctxtMobileNo.IsReadOnly = tcEnable;
            ctxtPagerNo.IsReadOnly = tcEnable;
            ctxtEmailId.IsReadOnly = tcEnable;
            ctxtPAN.IsReadOnly = tcEnable;
            ctxtReferredBy.IsReadOnly = tcEnable;
            ctxtOracleFinancialCode.IsReadOnly = tcEnable;
            ctxtGstNumber.IsReadOnly = tcEnable;
            lkpBankName.IsReadOnly = tcEnable;
            lkpSourceBank.IsReadOnly = tcEnable;
            ctxtBankAccountNumber.IsReadOnly = tcEnable;
            cbBankAccountType.IsReadOnly = tcEnable;
            ctxtBankBranchCode.IsReadOnly = tcEnable;
            ctxtBankBranchCode.IsReadOnly = tcEnable;
            ctxtIFSCCode.IsReadOnly = tcEnable;
            cbCMSBank.IsReadOnly = tcEnable;
            ctxtMICR.IsReadOnly = tcEnable;
            cbPOA.IsReadOnly = tcEnable;
            if (tcEnable)
            {
                GrConSetupAccounts.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConSetupAccounts.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConSetupAccounts.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConSetupAccounts.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConSetupAccounts.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConSetupAccounts.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                if (GrConSetupAccounts.Columns.Count() > 6) GrConSetupAccounts.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else
            {
                GrConSetupAccounts.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConSetupAccounts.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConSetupAccounts.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConSetupAccounts.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConSetupAccounts.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConSetupAccounts.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                if (GrConSetupAccounts.Columns.Count() > 6) GrConSetupAccounts.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            return null;
        }

        /// <summary>
        /// Empties the header and bank fields and unticks branch restriction. It leaves the grid
        /// rows, the GST combo and the country box as they are.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtAccountName.Text = string.Empty;
                ctxtAccountsCode.Text = string.Empty;
                ctxtChequePrintName.Text = string.Empty;
                lkpAccountsType.Text = string.Empty;
                chkRestrictBranchAccess.IsChecked = false;
                ctxtAccountPrefix.Text = string.Empty;
                ctxtAddress1.Text = string.Empty;
                ctxtAddress2.Text = string.Empty;
                ctxtAddress3.Text = string.Empty;
                ctxtCity.Text = string.Empty;
                cbcCorrCity.Text = string.Empty;
                ntxtPinCode.Text = string.Empty;
                ctxtState.Text = string.Empty;
                cbcCorrState.Text = string.Empty;
                ctxtISDSTDNo.Text = string.Empty;
                ctxtTelephone1.Text = string.Empty;
                ctxtTelephone2.Text = string.Empty;
                ctxtTelephone3.Text = string.Empty;
                ctxtFax.Text = string.Empty;
                ctxtMobileNo.Text = string.Empty;
                ctxtPagerNo.Text = string.Empty;
                ctxtEmailId.Text = string.Empty;
                ctxtPAN.Text = string.Empty;
                ctxtReferredBy.Text = string.Empty;
                ctxtOracleFinancialCode.Text = string.Empty;
                ctxtGstNumber.Text = string.Empty;
                lkpBankName.Text = string.Empty;
                lkpSourceBank.Text = string.Empty;
                ctxtBankAccountNumber.Text = string.Empty;
                cbBankAccountType.Text = string.Empty;
                ctxtBankBranchCode.Text = string.Empty;
                ctxtIFSCCode.Text = string.Empty;
                cbCMSBank.Text = string.Empty;
                ctxtMICR.Text = string.Empty;
                cbPOA.Text = string.Empty;
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Collects every problem into one message instead of stopping at the first. An empty code
        /// and an empty name give two lines. Any message cancels the CRUD transaction before it is
        /// shown, and returns false so the save does not start.
        /// </summary>
        public bool ValidateControls()
        {
            bool lbValidated = false;
            string lcErrorMsg = string.Empty;
            int anyrowcount;
            string colstring;
            bool loStillNotCreated = false;

            lbValidated = true;

            if (String.IsNullOrWhiteSpace(ctxtAccountsCode.Text))
            {
                lcErrorMsg = "Account Code cannot be Left Empty" + Environment.NewLine;
            }
            if (String.IsNullOrWhiteSpace(ctxtAccountName.Text))
            {
                lcErrorMsg = lcErrorMsg + "Account Name cannot be Left Empty" + Environment.NewLine;
            }

            if (ctxtAccountsCode.Text.Length > 0)
            {
                if (ctxtAccountsCode.Text.Substring(0, 1) == " ")
                {
                    lcErrorMsg = lcErrorMsg + "Account Name cannot begin with Space" + Environment.NewLine;
                }
            }
            if (ctxtAccountName.Text.Length > 0)
            {
                if (ctxtAccountName.Text.Substring(0, 1) == " ")
                {
                    lcErrorMsg = lcErrorMsg + "Account Name cannot begin with Space" + Environment.NewLine;
                }
            }
            // Rejects an account code containing ', _, %, |, & or a double quote.
            if (ctxtAccountsCode.Text.IndexOf("'") != -1 || ctxtAccountsCode.Text.IndexOf("_") != -1 || ctxtAccountsCode.Text.IndexOf("%") != -1 || ctxtAccountsCode.Text.IndexOf("|") != -1 || ctxtAccountsCode.Text.IndexOf("&") != -1 || ctxtAccountsCode.Text.IndexOf('"') != -1)
            {
                lcErrorMsg += "Special Character ' or _ or % or | cannot be used within Code";
            }

            // Bank checks apply only when a bank name is entered.
            if (lkpBankName.Text.Trim() != string.Empty)
            {
                if (ctxtBankAccountNumber.Text == null)
                {
                    lcErrorMsg = lcErrorMsg + "Bank Account Number Cannot be Empty" + Environment.NewLine;
                }
                if (cbBankAccountType.Text == null)
                {
                    lcErrorMsg = lcErrorMsg + "Bank A/c Type Cannot be Empty" + Environment.NewLine;
                }
                // Scans the visible grid rows and stops at the first one whose second column is
                // blank; that one row is enough to add the message.
                for (anyrowcount = 0; anyrowcount <= GrConSetupAccounts.VisibleRowCount - 1; anyrowcount++)
                {
                    colstring = GrConSetupAccounts.GetCellValue(anyrowcount, GrConSetupAccounts.Columns[1]).ToString().Trim();

                    if (colstring.Trim() == string.Empty)
                    {
                        loStillNotCreated = true;
                        break;
                    }
                }
                if (loStillNotCreated)
                {
                    lcErrorMsg += "Bank Account Number Cannot be Left Empty";
                }
            }

            if (lcErrorMsg != string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show(lcErrorMsg);
                lbValidated = false;
            }
            else
            {
                lbValidated = true;
            }

            return lbValidated;
        }

        /// <summary>
        /// The first grid row cannot be edited in the grid; it mirrors the form's bank fields,
        /// which the LostFocus handlers write into it. Negative handles are left alone.
        /// </summary>
        private void grVwSetupAccounts_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.RowHandle == 0)
            {
                e.Cancel = true;
            }

        }

        /// <summary>
        /// Commits the edit when the cell editor closes, so the value reaches the bound row before
        /// the next cell or validation reads it.
        /// </summary>
        private void grVwSetupAccounts_HiddenEditor(object sender, EditorEventArgs e)
        {
            grVwSetupAccounts.CommitEditing();
        }


        #endregion

        #region Control LostFocus

        /// <summary>
        /// True only when the focus is on the last row and the last visible column and the key is
        /// Tab or Return. For example, with three rows, handle 2 focused and the last column
        /// current, Tab gives true.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && (e.Key == Key.Tab || e.Key == Key.Return);
        }

        /// <summary>
        /// In add or edit mode, a non-blank bank name is copied into row 0. The account type, CMS
        /// bank and POA combos then reset to their second entries: "Current", the second CMS entry,
        /// and "N".
        /// </summary>
        private void lkpBankName_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {

                if (lkpBankName.Text.Trim() != string.Empty)
                {
                    if (loBrowse22 != null && loBrowse22.Count() > 0)
                    {
                        loBrowse22[0].BankName = lkpBankName.Text;
                        // Rebinding, committing and RefreshData make the grid redraw row 0 with
                        // the new value.
                        GrConSetupAccounts.ItemsSource = loBrowse22;
                        grVwSetupAccounts.CommitEditing();
                        GrConSetupAccounts.RefreshData();
                        cbBankAccountType.SelectedIndex = 1;
                        cbCMSBank.SelectedIndex = 1;
                        cbPOA.SelectedIndex = 1;
                    }
                }
            }
        }

        /// <summary>
        /// Copies the account number into row 0 of the bank grid, only in add or edit mode and only
        /// when the field has text and a row exists.
        /// </summary>
        private void ctxtBankAccountNumber_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (!String.IsNullOrWhiteSpace(ctxtBankAccountNumber.Text))
                {
                    if (loBrowse22 != null && loBrowse22.Count > 0)
                    {
                        loBrowse22[0].BANKACCOUNTNUMBER = ctxtBankAccountNumber.Text;
                        GrConSetupAccounts.ItemsSource = loBrowse22;
                        grVwSetupAccounts.CommitEditing();
                        GrConSetupAccounts.RefreshData();
                    }

                }
            }
        }

        /// <summary>
        /// Runs on the editor's Validate event but acts only when validation was raised by losing
        /// focus; then it copies the branch code into row 0.
        /// </summary>
        private void ctxtBankBranchCode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    if (!String.IsNullOrWhiteSpace(ctxtBankBranchCode.Text))
                    {
                        if (loBrowse22 != null && loBrowse22.Count > 0)
                        {
                            loBrowse22[0].BANKBRANCHCODE = ctxtBankBranchCode.Text;
                            GrConSetupAccounts.ItemsSource = loBrowse22;
                            grVwSetupAccounts.CommitEditing();
                            GrConSetupAccounts.RefreshData();
                        }

                    }
                }

            }
        }

        /// <summary>
        /// Copies the IFSC code into row 0 on focus loss in add or edit mode.
        /// </summary>
        private void ctxtIFSCCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (!String.IsNullOrWhiteSpace(ctxtIFSCCode.Text))
                {
                    if (loBrowse22 != null && loBrowse22.Count > 0)
                    {
                        loBrowse22[0].IFSCCODE = ctxtIFSCCode.Text;
                        GrConSetupAccounts.ItemsSource = loBrowse22;
                        grVwSetupAccounts.CommitEditing();
                        GrConSetupAccounts.RefreshData();
                    }

                }
            }
        }
        /// <summary>
        /// Copies the chosen bank account type into row 0 on focus loss in add or edit mode.
        /// </summary>
        private void cbBankAccountType_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (!String.IsNullOrWhiteSpace(cbBankAccountType.Text))
                {
                    if (loBrowse22 != null && loBrowse22.Count > 0)
                    {
                        loBrowse22[0].BANKACCOUNTTYPE = cbBankAccountType.Text;
                        GrConSetupAccounts.ItemsSource = loBrowse22;
                        grVwSetupAccounts.CommitEditing();
                        GrConSetupAccounts.RefreshData();
                    }

                }
            }
        }

        /// <summary>
        /// Copies the POA choice into row 0 on focus loss in add or edit mode.
        /// </summary>
        private void cbPOA_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (!String.IsNullOrWhiteSpace(cbPOA.Text))
                {
                    if (loBrowse22 != null && loBrowse22.Count > 0)
                    {
                        loBrowse22[0].POWEROFATTORNEY = cbPOA.Text;
                        GrConSetupAccounts.ItemsSource = loBrowse22;
                        grVwSetupAccounts.CommitEditing();
                        GrConSetupAccounts.RefreshData();
                    }

                }
            }
        }

        /// <summary>
        /// In add or edit mode, this either creates the first bank row or updates the MICR code of
        /// row 0.
        /// </summary>
        private void ctxtAccountNumber_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                // With an empty grid and a bank name entered, it asks the service for a bank
                // unique number. That completion adds the first row and fills it from the form.
                if (GrConSetupAccounts.VisibleRowCount == 0 & lkpBankName.Text.Trim() != string.Empty)
                {
                    if (loBrowse22 != null && loBrowse22.Count == 0)
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetSetupBankUniqueNoCompleted += mClient_GetSetupBankUniqueNoCompleted;
                        mClient.GetSetupBankUniqueNoAsync(null);
                    }
                }
                else
                {
                    // Otherwise the MICR code is copied into row 0.
                    if (!String.IsNullOrWhiteSpace(ctxtMICR.Text))
                    {
                        if (loBrowse22 != null && loBrowse22.Count > 0)
                        {
                            loBrowse22[0].MICRBANKCODE = ctxtMICR.Text;
                            GrConSetupAccounts.ItemsSource = loBrowse22;
                            grVwSetupAccounts.CommitEditing();
                            GrConSetupAccounts.RefreshData();
                        }
                    }
                }
            }

        }

        /// <summary>
        /// When the bank account number is cleared in add or edit mode, the focused grid row is
        /// flagged ADDDEL "Y". That flag is the last field of the bank string in Assign.
        /// </summary>
        private void ctxtAccountNumber_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (String.IsNullOrWhiteSpace(ctxtBankAccountNumber.Text))
                {
                    // FocusedRowHandle is used directly as an index into loBrowse22.
                    if (loBrowse22 != null && loBrowse22.Count > 0)
                        loBrowse22[grVwSetupAccounts.FocusedRowHandle].ADDDEL = "Y";
                }
            }
        }

        private void ctxtAddress1_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                if (ctxtAddress1.Text == null)
                {
                    ctxtAddress2.Text = string.Empty;
                    ctxtAddress3.Text = string.Empty;
                    ctxtCity.Text = string.Empty;
                    cbcCorrCity.Text = string.Empty;
                    ntxtPinCode.Text = string.Empty;
                    ctxtState.Text = string.Empty;
                    cbcCorrState.Text = string.Empty;
                    ctxtAddress2.IsReadOnly = true;
                    ctxtAddress3.IsReadOnly = true;
                    ctxtISDSTDNo.Focus();


                }
                else
                {
                    ctxtAddress2.IsReadOnly = false;
                    ctxtAddress3.IsReadOnly = false;
                    ctxtCity.IsReadOnly = false;
                    cbcCorrCity.IsReadOnly = false;
                    ntxtPinCode.IsReadOnly = false;
                    ctxtState.IsReadOnly = false;
                    cbcCorrState.IsReadOnly = false;
                    ctxtCountry.IsReadOnly = false;
                    ctxtAddress2.Focus();
                }
            }
        }
        #endregion

        #region Buttons

        /// <summary>
        /// Grid context menu delete. A row with neither a bank name nor an account number is
        /// removed at once. Any other row stays and is flagged ADDDEL "Y", so the flag travels to
        /// the service in the bank string.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                GetSetupAccountsDetails loRow = (GetSetupAccountsDetails)GrConSetupAccounts.GetRow(grVwSetupAccounts.FocusedRowHandle);
                if (String.IsNullOrWhiteSpace(loRow.BankName) && String.IsNullOrWhiteSpace(loRow.BANKACCOUNTNUMBER))
                    grVwSetupAccounts.DeleteRow(grVwSetupAccounts.FocusedRowHandle);
                else
                    loRow.ADDDEL = "Y";
            }
        }
        #endregion

        /// <summary>
        /// Tab or Return on the last cell of the last row adds a new bank row, but only when the
        /// view has no validation error and the screen is in add or edit mode. Focus then goes to
        /// the first column of the new row.
        /// </summary>
        private void GrConSetupAccounts_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs))
            {
                if (view.ValidationError == null)
                {
                    if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                    {
                        CreateRow();
                        view.MoveLastRow();
                        grid.CurrentColumn = grid.Columns[0];
                    }
                }
            }
        }

        /// <summary>
        /// A new row is added only when the focused row already has a bank name and an account
        /// number; otherwise a message is shown and focus moves to the missing cell. New rows
        /// default to type "Savings", POA "N" and transaction number 0.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                string Bank = (string)GrConSetupAccounts.GetCellValue(grVwSetupAccounts.FocusedRowHandle, "BankName");
                string BankAcNo = (string)GrConSetupAccounts.GetCellValue(grVwSetupAccounts.FocusedRowHandle, "BANKACCOUNTNUMBER");

                if (String.IsNullOrWhiteSpace(Bank))
                {
                    MessageHelper.Show("Bank Name Cannot be Left Empty");
                    GrConSetupAccounts.CurrentColumn = GrConSetupAccounts.Columns["BankName"];

                }
                else if (Bank == string.Empty)
                {
                    MessageHelper.Show("Bank Name Cannot be Left Empty");
                    GrConSetupAccounts.CurrentColumn = GrConSetupAccounts.Columns["BankName"];

                }
                else if (String.IsNullOrWhiteSpace(BankAcNo))
                {
                    MessageHelper.Show("Bank Account No Cannot be Left Empty");
                    GrConSetupAccounts.CurrentColumn = GrConSetupAccounts.Columns["BANKACCOUNTNUMBER"];

                }
                else if (BankAcNo == string.Empty)
                {
                    MessageHelper.Show("Bank Account No Cannot be Left Empty");
                    GrConSetupAccounts.CurrentColumn = GrConSetupAccounts.Columns["BANKACCOUNTNUMBER"];

                }
                else
                {
                    // Rebinding and committing show the added row, and MoveLastRow plus the
                    // BankName column put the cursor on it.
                    loBrowse22.Add(new GetSetupAccountsDetails { BankName = string.Empty, BANKACCOUNTNUMBER = string.Empty, BANKACCOUNTTYPE = "Savings", BANKBRANCHCODE = string.Empty, MICRBANKCODE = string.Empty, POWEROFATTORNEY = "N", ADDDEL = string.Empty, BANKCODE = string.Empty, CMSBANK = string.Empty, DEFAULTMODE = string.Empty,TRANSACTIONNO = 0, IFSCCODE = string.Empty });
                    GrConSetupAccounts.ItemsSource = loBrowse22;
                    GrConSetupAccounts.View.CommitEditing();
                    grVwSetupAccounts.MoveLastRow();
                    GrConSetupAccounts.CurrentColumn = GrConSetupAccounts.Columns["BankName"];

                }
            }
        }

        /// <summary>
        /// Cell validation for add or edit mode. It first writes the focused row's BANKCODE from
        /// the loAccountBank entry with the same bank name, if there is one. Then it rejects a null
        /// or whitespace value. For example, "  " trims to length 0 and gets the "Bank Account No"
        /// error.
        /// </summary>
        private void GridColumn_Validate(object sender, GridCellValidationEventArgs e)
        {

            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                grVwSetupAccounts.CommitEditing();
                GetAccountBank loBankCode = new GetAccountBank();
                loBankCode = loAccountBank.Where(x => x.BankName == (string)GrConSetupAccounts.GetFocusedRowCellValue("BankName")).FirstOrDefault();
                if (loBankCode != null)
                {
                    GrConSetupAccounts.SetFocusedRowCellValue("BANKCODE", loBankCode.Bankcode);
                }

                if (e.Value == null)
                {
                    e.IsValid = false;
                    e.ErrorContent = "Bank Account No Cannot be Left Empty";
                    e.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.Information;
                }
                else if (!(e.Value.ToString().Trim().Length > 0))
                {
                    e.IsValid = false;
                    e.ErrorContent = "Bank Account No Cannot be Left Empty";
                    e.ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.Information;
                }
                else
                {
                    return;
                }

            }
        }

        /// <summary>
        /// Same bank code lookup as GridColumn_Validate but without checking the cell value.
        /// </summary>
        private void GridColumn_Validate_1(object sender, GridCellValidationEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                grVwSetupAccounts.CommitEditing();
                GetAccountBank loBankCode = new GetAccountBank();
                loBankCode = loAccountBank.Where(x => x.BankName == (string)GrConSetupAccounts.GetFocusedRowCellValue("BankName")).FirstOrDefault();
                if (loBankCode != null) GrConSetupAccounts.SetFocusedRowCellValue("BANKCODE", loBankCode.Bankcode);
            }
        }

        #region mFileFetch Events Region

        /// <summary>
        /// Report data completion: the handler detaches, then the UserState chosen in the OK
        /// handler decides the output.
        /// </summary>
        void mDos_GetDosSetupAccountsCompleted(object sender, FenraTo.ReportDataProxy.GetDosSetupAccountsMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.GetDosSetupAccountsMasterCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosSetupAccountsMasterCompletedEventArgs>(mDos_GetDosSetupAccountsCompleted);

            // "Window Preview" unzips the XML result and fills the report parameters from the
            // company and the print options. The same AlphaSelFrom/AlphaSelTo values feed both the
            // code and the family name range. IMXMLFile is the zip name without ".zip", so
            // "SETUP.zip" gives "SETUP".
            if (e.UserState.Equals("Window Preview"))
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);

                SetupAccountsReport SetupAccountsRpt = new SetupAccountsReport();
                SetupAccountsRpt.Parameters["pcTelnoFen"].Value = FenraTo.CurrentCompany.Telnofen;
                SetupAccountsRpt.Parameters["pcFinancialYear"].Value = FenraTo.CurrentCompany.FinancialYear;
                SetupAccountsRpt.Parameters["pcCompanyAdd"].Value = FenraTo.CurrentCompany.address1;
                SetupAccountsRpt.Parameters["pcCompanyAdd1"].Value = FenraTo.CurrentCompany.address2;
                SetupAccountsRpt.Parameters["FromCode"].Value = _PrintOptionsSC.AlphaSelFrom;
                SetupAccountsRpt.Parameters["ToCode"].Value = _PrintOptionsSC.AlphaSelTo;
                SetupAccountsRpt.Parameters["FromFamilyName"].Value = _PrintOptionsSC.AlphaSelFrom;
                SetupAccountsRpt.Parameters["ToFamilyName"].Value = _PrintOptionsSC.AlphaSelTo;
                SetupAccountsRpt.Parameters["UDS_String"].Value = _PrintOptionsSC.UdsSelTxt;
                SetupAccountsRpt.Parameters["OrderBy"].Value = _PrintOptionsSC.IsReportOrderAlpha ? "Alphabetical" : "Codewise";
                SetupAccountsRpt.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");

                new ReportModel(SetupAccountsRpt, this);
            }
            else
            {
                // The other outputs go to PrintFactory after an error check. The output code is 2
                // for "File", 1 for "Printer" and 4 for "Dos Preview".
                if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        int printOn = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, printOn);
                    }
                }
            }
        }

        /// <summary>
        /// Completion of the option history call made for Browse. It opens the browse tab on the
        /// header rows already in memory, whatever the call returned. The tab is added only if none
        /// with that title exists, but sRepWnd is replaced either way.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
            sRepWnd = new SetupAccountsBrowse(CSVFileName, Convert.ToDouble(loSetupHeader.Count));
            sRepWnd.grVwBrowse.RowDoubleClick += new RowDoubleClickEventHandler(grVwBrowse_RowDoubleClick);
            sRepWnd.GrConBrowse.ItemsSource = loSetupHeader;
            sRepWnd.mBrowseBox.GridView.ReportCode = "363";
            if (!ContainsTab(String.Format("{0}-Browse Window", TitleHint)))
                AddTabItem(sRepWnd, String.Format("{0}-Browse Window", TitleHint));
        }
        /// <summary>
        /// Central handler for every master fetch. It detaches, decodes the container list (item 0
        /// is headers; item 1 is bank rows when exactly two items come back) and stores codes from
        /// the first rows. The UserState then decides between the browse tab, Excel export and
        /// filling the form. When the fetch fails with "No Details Exist", the form stays on the
        /// last headers held.
        /// </summary>
        void mClient_GetSetupAccountsMasterCompleted(object sender, FenraTo.MasterProxy.GetSetupAccountsMasterCompletedEventArgs e)
        {
            mClient.GetSetupAccountsMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetSetupAccountsMasterCompletedEventArgs>(mClient_GetSetupAccountsMasterCompleted);
            IsLoading = false;
            List<ListContainer> loSetupMaster = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loSetupMaster))
            {
                CSVFileName = e.CsvFileName;
                loSetupHeader = DeCompressor.Execute<List<Model.GetSetupAccountsMaster>>(loSetupMaster[0].ListItem);
                List<GetSetupAccountsDetails> loSetupDetail = null;
                if (loSetupMaster.Count() == 2)
                {
                    loSetupDetail = DeCompressor.Execute<List<GetSetupAccountsDetails>>(loSetupMaster[1].ListItem);
                    // For QuickSearch an empty header list is reported to the user, and the
                    // returned record number becomes the current one.
                    if (e.UserState.Equals("QuickSearch"))
                    {
                        if (loSetupHeader.Count == 0) { MessageHelper.Show("No Details Found", "Data Not found"); }
                        CurrentRecordNumber = e.SearchRecNo;
                    }
                }

                // The first header supplies the internal code, group and branch used by the next
                // Assign, and the first bank row supplies lcBankCode.
                if (loSetupHeader.Count > 0)
                {
                    lcInternalCode = loSetupHeader[0].CODE;
                    lcAccountGroupCode = loSetupHeader[0].GROUPTYPE;
                    lcBranchCode = loSetupHeader[0].BRANCHCODE;



                }
                if (loSetupDetail != null)
                {
                    if (loSetupDetail.Count > 0)
                    {
                        lcBankCode = loSetupDetail[0].BANKCODE;
                    }
                }
                // Browse opens the browse tab once per title; a double-click on a row there calls
                // FetchingRecord.
                if (e.UserState.Equals("Browse"))
                {
                    sRepWnd = new SetupAccountsBrowse(CSVFileName, Convert.ToDouble(loSetupHeader.Count));
                    sRepWnd.grVwBrowse.RowDoubleClick += new RowDoubleClickEventHandler(grVwBrowse_RowDoubleClick);
                    sRepWnd.GrConBrowse.ItemsSource = loSetupHeader;
                    if (!ContainsTab(String.Format("{0}-Browse Window", TitleHint)))
                        AddTabItem(sRepWnd, String.Format("{0}-Browse Window", TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    // Excel binds the headers into the helper grid set up by
                    // GenerateBrowseWindow("Excel"), exports it with the wait cursor shown,
                    // reports the file path, and closes the helper.
                    sRepWnd = new SetupAccountsBrowse(CSVFileName, Convert.ToDouble(loSetupHeader.Count));
                    sRepWnd.GrConBrowse.ItemsSource = loSetupHeader;
                    mBrowseBox.Open(true);
                    mBrowseBox.GridControl.ItemsSource = loSetupHeader;
                    if (mBrowseBox.GridControl.VisibleRowCount > 0)
                    {
                        this.Cursor = System.Windows.Input.Cursors.Wait;
                        string lcTitle = "Setup Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                        string lcHiddenColumns = "FIBSACCT|ADDRESS1|";
                        string lcColor = "Cyan|Yellow|";

                        string filePath = TalteTra.ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "SetupAccounts", "SetupAccounts", lcTitle, CurrentCompany.Telnofen, lcHiddenColumns, lcColor, AppResources.XLVersion);
                        if (!string.IsNullOrWhiteSpace(filePath))
                        {
                            MessageHelper.Show(filePath, "Excel");
                        }


                        this.Cursor = System.Windows.Input.Cursors.Arrow;
                    }
                    else
                    {
                        MessageHelper.Show("No records found for Export to Excel");
                    }
                    mBrowseBox.Close();

                }
                else
                {
                    // Any other UserState ("Normal", "Fetching", "QuickSearch", "Search") shows
                    // the first header. The layout's data bindings read it through DataContext,
                    // while the GST type, account type and restrict check box are set directly.
                    if (loSetupHeader != null)
                    {
                        if (loSetupHeader.Count != 0)
                        {
                            LayoutRoot.DataContext = loSetupHeader[0];
                            cbcGSTType.EditValue = loSetupHeader[0].CGSTTYPE;
                            lc_AcctType = loSetupHeader[0].ACCTTYPE;
                            lkpAccountsType.Text = loSetupHeader[0].ACCTTYPE;
                            lkpAccountsType.PopupWidth = 260;
                            lkpAccountsType.PopupHeight = 440;
                            if (loSetupHeader[0].RESTRICT == "Y")
                            {

                                chkRestrictBranchAccess.IsChecked = true;
                            }
                            else
                            {
                                chkRestrictBranchAccess.IsChecked = false;
                            }
                            // A fetch with no bank rows is treated as an empty list, so the grid
                            // and loBrowse22 are never null here.
                            if (loSetupDetail == null) loSetupDetail = new List<GetSetupAccountsDetails>();
                            // The grid shows the rows ordered by TRANSACTIONNO descending, but
                            // loBrowse22 keeps the service's order. The two are the same list only
                            // after a later handler assigns loBrowse22 to ItemsSource.
                            GrConSetupAccounts.ItemsSource = loSetupDetail.OrderByDescending(x => x.TRANSACTIONNO);
                            var loData = new ObservableCollection<GetSetupAccountsDetails>(loSetupDetail);
                            loBrowse22 = loData;
                            // The form's bank fields show the first bank row in service order. The
                            // source bank text comes from the header's CIMPORTFORMAT.
                            if (loSetupDetail.Count() != 0)
                            {

                                lkpSourceBank.Text = loSetupHeader.First().CIMPORTFORMAT.ToString();
                                lkpBankName.Text = loSetupDetail.First().BankName.ToString();
                                ctxtBankAccountNumber.Text = loSetupDetail.First().BANKACCOUNTNUMBER.ToString();
                                cbBankAccountType.Text = loSetupDetail.First().BANKACCOUNTTYPE.ToString();
                                ctxtBankBranchCode.Text = loSetupDetail.First().BANKBRANCHCODE.ToString();
                                ctxtIFSCCode.Text = loSetupDetail.First().IFSCCODE.ToString();
                                cbCMSBank.Text = loSetupDetail.First().CMSBANK.ToString();
                                ctxtMICR.Text = loSetupDetail.First().MICRBANKCODE.ToString();
                                cbPOA.Text = loSetupDetail.First().POWEROFATTORNEY.ToString();




                            }

                        }
                    }
                }
            }
            else
            {
                if (e.Error != null && e.Error.Message == "No Details Exist")
                {
                    if (loSetupHeader != null && loSetupHeader.Count != 0)
                    {
                        LayoutRoot.DataContext = loSetupHeader[0];
                    }
                }
            }
            // The search dialog's loading panel is turned off whatever the result was.
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Runs after the unique number request made when the first bank is entered. It adds one
        /// blank row, which is row 0 because the list was empty, sets combo editors on grid columns
        /// 0, 2 and 5, and copies the form's bank fields into that row.
        /// </summary>
        void mClient_GetSetupBankUniqueNoCompleted(object sender, FenraTo.MasterProxy.GetSetupBankUniqueNoCompletedEventArgs e)
        {
            mClient.GetSetupBankUniqueNoCompleted -= new EventHandler<FenraTo.MasterProxy.GetSetupBankUniqueNoCompletedEventArgs>(mClient_GetSetupBankUniqueNoCompleted);
            List<ListContainer> loGetSetupAccounts = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loGetSetupAccounts, true))
            {
                List<Model.tblld> lnTransactionNo = DeCompressor.Execute<List<Model.tblld>>(loGetSetupAccounts[0].ListItem);
                loBrowse22.Add(new GetSetupAccountsDetails { BankName = string.Empty, BANKACCOUNTNUMBER = string.Empty, BANKACCOUNTTYPE = "Savings", BANKBRANCHCODE = string.Empty, MICRBANKCODE = string.Empty, POWEROFATTORNEY = "N", ADDDEL = string.Empty, BANKCODE = string.Empty, CMSBANK = string.Empty ,DEFAULTMODE = string.Empty, TRANSACTIONNO = 0 , IFSCCODE= string.Empty });
                GrConSetupAccounts.ItemsSource = loBrowse22;
                GrConSetupAccounts.View.CommitEditing();
                grVwSetupAccounts.MoveLastRow();
                GrConSetupAccounts.CurrentColumn = GrConSetupAccounts.Columns["BankName"];
                


                #region Combo BankAccountType

                // Column 0 editor: bank names from loAccountBank, with the name used as both value
                // and display.
                ComboBoxEditSettings repositoryComboAccType = new ComboBoxEditSettings();
                repositoryComboAccType.DisplayMember = "BankName";
                repositoryComboAccType.ValueMember = "BankName";
                repositoryComboAccType.ImmediatePopup = true;
                repositoryComboAccType.AutoComplete = true;
                repositoryComboAccType.ItemsSource = loAccountBank;

                #endregion

                #region Combo Bank Account Type

                // Column 2 editor: Current, Savings and Others.
                ComboBoxEditSettings repositoryComboBankAccType = new ComboBoxEditSettings();
                List<Model.tblld> loAccountTypesLoaded = new List<Model.tblld>();
                loAccountTypesLoaded.Add(new Model.tblld { Str1 = "Current" });
                loAccountTypesLoaded.Add(new Model.tblld { Str1 = "Savings" });
                loAccountTypesLoaded.Add(new Model.tblld { Str1 = "Others" });

                repositoryComboBankAccType.ImmediatePopup = true;
                repositoryComboBankAccType.AutoComplete = true;
                repositoryComboBankAccType.ItemsSource = loAccountTypesLoaded;
                repositoryComboBankAccType.DisplayMember = "Str1";
                repositoryComboBankAccType.ValueMember = "Str1";

                #endregion

                #region Combo POA

                // Column 5 editor: Y or N.
                ComboBoxEditSettings CmbPOArepositorycombobox = new ComboBoxEditSettings();
                List<Model.tblld> loPOAloaded = new List<Model.tblld>();
                loPOAloaded.Add(new Model.tblld { Str1 = "Y" });
                loPOAloaded.Add(new Model.tblld { Str1 = "N" });
                CmbPOArepositorycombobox.ImmediatePopup = true;
                CmbPOArepositorycombobox.AutoComplete = true;
                CmbPOArepositorycombobox.ItemsSource = loPOAloaded;
                CmbPOArepositorycombobox.DisplayMember = "Str1";
                CmbPOArepositorycombobox.ValueMember = "Str1";

                #endregion

                GrConSetupAccounts.Columns[0].EditSettings = repositoryComboAccType;
                GrConSetupAccounts.Columns[2].EditSettings = repositoryComboBankAccType;
                GrConSetupAccounts.Columns[5].EditSettings = CmbPOArepositorycombobox;
                // Row 0 takes the bank code picked in lkpBankName and the form's values; a blank
                // account type becomes "".
                loBrowse22[0].BANKCODE = lcBankCode;
                loBrowse22[0].BankName = lkpBankName.Text;
                loBrowse22[0].BANKACCOUNTNUMBER = ctxtBankAccountNumber.Text;
                loBrowse22[0].BANKACCOUNTTYPE = string.IsNullOrWhiteSpace(cbBankAccountType.Text) ? "" : cbBankAccountType.Text;
                loBrowse22[0].BANKBRANCHCODE = ctxtBankBranchCode.Text;
                loBrowse22[0].IFSCCODE = ctxtIFSCCode.Text;
                loBrowse22[0].MICRBANKCODE = ctxtMICR.Text;
                loBrowse22[0].POWEROFATTORNEY = cbPOA.Text;
                GrConSetupAccounts.ItemsSource = loBrowse22;
                GrConSetupAccounts.RefreshData();
            }
        }

        /// <summary>
        /// Completion of save or delete. It detaches, hides the overlay and makes the form
        /// read-only before looking at the result.
        /// </summary>
        void mClient_GetSetupAccountMasterUpdateCompleted(object sender, FenraTo.MasterProxy.GetSetupAccountMasterUpdateCompletedEventArgs e)
        {
            mClient.GetSetupAccountMasterUpdateCompleted -= new EventHandler<FenraTo.MasterProxy.GetSetupAccountMasterUpdateCompletedEventArgs>(mClient_GetSetupAccountMasterUpdateCompleted);
            IsLoading = false;
            EnableDisableControls(true);

            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                // On error a delete is still committed on the CRUD bar; an insert or update is
                // cancelled and the form reopened for correction.
                if (CurrCRUDState.ToString() == "Deleted")
                    crud.CommitTransaction();
                else
                {
                    crud.CancelTransaction();
                    EnableDisableControls(false);
                }
                // In ADD mode the toolbar goes back to add-only and the optional callback gets the
                // search code text.
                if (OptName == "ADD")
                {
                    crud.SetEnable(ButtonType.Edit, false);
                    crud.SetEnable(ButtonType.Search, false);
                    crud.SetEnable(ButtonType.Browse, false);
                    crud.SetEnable(ButtonType.Delete, false);
                    crud.SetEnable(ButtonType.Print, false);
                    crud.SetEnable(ButtonType.Info, false);
                    crud.SetEnable(ButtonType.Returns, false);
                    crud.SetEnable(ButtonType.MasterDetail, false);
                    crud.SetEnable(ButtonType.Add, true);
                    crud.SetEnable(ButtonType.Save, true);
                    if (_CliGlobalOptionChange != null)
                    {
                        _CliGlobalOptionChange.setCashMArAc(ctxtSearchAccountCode.Text);
                    }
                }

            }
            else
            {
                MyControlManager.SetIsRequired(ctxtAccountsCode, false);
                MyControlManager.SetIsRequired(ctxtAccountName, false);
                // On success the user sees "Record Inserted Successfully", "Record Updated
                // Successfully" or "Record Deleted Successfully", built from the state word; the
                // steps below run only when the message returns Ok.
                ErrorWindow.Result showResult = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (showResult == ErrorWindow.Result.Ok)
                {
                    // After an insert the bank rows and form are cleared for the next entry, with
                    // account type "Current Liabilities".
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        GrConSetupAccounts.ItemsSource = null;
                        loBrowse22.Clear();
                        ClearControls();
                        EnableDisableControls(true);
                        crud.CommitTransaction();
                        lkpAccountsType.Text = "Current Liabilities";
                        // Focus is set through the dispatcher queue, after the current work on the
                        // UI thread has run.
                        Dispatcher.BeginInvoke(() => { ctxtAccountsCode.Focus(); });
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        // After a delete the first record is fetched again, the form is cleared
                        // until it arrives, and the role rules are applied to the toolbar again.
                        crud.CommitTransaction();
                        FillRecords("Normal", true);
                        ClearControls();
                        Helper.RoleButton(crud, RolesDet);
                    }
                    else
                    {
                        // After an update the saved record is fetched again by its code, so the
                        // form shows what the service stored.
                        string loOowncode = ctxtAccountsCode.Text;
                        FetchingRecord(0, true, loOowncode);
                        EnableDisableControls(true);
                        ctxtSearchAccountCode.IsReadOnly = false;
                        crud.CommitTransaction();
                    }
                }
            }
        }
        /// <summary>
        /// Lookup completion shared by startup, Add and Edit. It fills every combo from the
        /// container items: 0 account types, 1 destination banks, 2 countries, 3 states, 4 cities
        /// and 5 source banks. It then prepares the form for insert or update according to
        /// CurrCRUDState and OptName. Any exception is shown as a message.
        /// </summary>
        void mSetupDetails_GetSetupAccountsDetailsCompleted(object sender, FenraTo.MasterProxy.GetSetupAccountsDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.GetSetupAccountsDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.GetSetupAccountsDetailsCompletedEventArgs>(mSetupDetails_GetSetupAccountsDetailsCompleted);
                if (e.Error == null)
                {
                    List<ListContainer> loGetSetupAccounts = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loGetSetupAccounts, true))
                    {
                        // Roles are applied only on a standalone screen that is not editing; there
                        // the account code is disabled, and the insert check below enables it
                        // again.
                        if (string.IsNullOrWhiteSpace(OptName) && CurrCRUDState != "Updated")
                        {
                            RolesDet = e.RoleButton;
                            Helper.RoleButton(crud, RolesDet);
                            ctxtAccountsCode.IsEnabled = false;
                        }
                        if (CurrCRUDState == "Inserted")
                            ctxtAccountsCode.IsEnabled = true;


                        #region Combo BankAccountType

                        // The bank account type list is Savings, Current, Others, so SelectedIndex
                        // 1 elsewhere means "Current".
                        List<GetAccountType> loAccountTypesLoaded = new List<GetAccountType>();
                        loAccountTypesLoaded.Add(new GetAccountType { BANKACCOUNTTYPE = "Savings" });
                        loAccountTypesLoaded.Add(new GetAccountType { BANKACCOUNTTYPE = "Current" });
                        loAccountTypesLoaded.Add(new GetAccountType { BANKACCOUNTTYPE = "Others" });
                        cbBankAccountType.ItemsSource = loAccountTypesLoaded;
                        cbBankAccountType.ValueMember = "BANKACCOUNTTYPE";
                        cbBankAccountType.DisplayMember = "BANKACCOUNTTYPE";
                        
                        #endregion

                        #region Combo CMSBank

                        // The first CMS entry is two spaces, standing for no CMS bank.
                        List<GetCMSBank> loCMSBankLoaded = new List<GetCMSBank>();
                        loCMSBankLoaded.Add(new GetCMSBank { CMSBANK = "  " });
                        loCMSBankLoaded.Add(new GetCMSBank { CMSBANK = "HDFC" });
                        loCMSBankLoaded.Add(new GetCMSBank { CMSBANK = "UTI" });
                        loCMSBankLoaded.Add(new GetCMSBank { CMSBANK = "CITI" });
                        loCMSBankLoaded.Add(new GetCMSBank { CMSBANK = "ICICI" });
                        cbCMSBank.ItemsSource = loCMSBankLoaded;
                        cbCMSBank.ValueMember = "CMSBANK";
                        cbCMSBank.DisplayMember = "CMSBANK";

                        #endregion

                        #region Combo POA

                        // POA list Y, N; SelectedIndex 1 means "N".
                        List<GetPOA> loPOALoaded = new List<GetPOA>();
                        loPOALoaded.Add(new GetPOA { POWEROFATTORNEY = "Y" });
                        loPOALoaded.Add(new GetPOA { POWEROFATTORNEY = "N" });
                        cbPOA.ItemsSource = loPOALoaded;
                        cbPOA.ValueMember = "POWEROFATTORNEY";
                        cbPOA.DisplayMember = "POWEROFATTORNEY";

                        #endregion

                        lkpAccountsType.ItemsSource = DeCompressor.Execute<List<GetAcctlookup>>(loGetSetupAccounts[0].ListItem);
                        lkpAccountsType.ValueMember = "ACCTTYPE";
                        lkpAccountsType.DisplayMember = "ACCTTYPE";
                        lkpAccountsType.PopupWidth = 310;
                        lkpAccountsType.PopupHeight = 440;

                        List<GetAccountBank> loDestBank = DeCompressor.Execute<List<GetAccountBank>>(loGetSetupAccounts[1].ListItem);
                        loAccountBank = loDestBank;
                        lkpBankName.ItemsSource = DeCompressor.Execute<List<GetAccountBank>>(loGetSetupAccounts[1].ListItem);
                        lkpBankName.ValueMember = "BankName";
                        lkpBankName.DisplayMember = "BankName";
                        lkpBankName.PopupWidth = 410;
                        lkpBankName.PopupHeight = 440;

                        List<GetAccountBank> loSourceBank1 = DeCompressor.Execute<List<GetAccountBank>>(loGetSetupAccounts[5].ListItem);
                        loSourceBank = loSourceBank1;
                        lkpSourceBank.ItemsSource = loSourceBank1;
                        lkpSourceBank.ValueMember = "BankName";
                        lkpSourceBank.DisplayMember = "BankName";
                        lkpSourceBank.PopupWidth = 410;
                        lkpSourceBank.PopupHeight = 440;

                        // Country, state and city text are saved before the ItemsSource of their
                        // boxes is replaced. In update mode they are written back afterwards; in
                        // other modes the country is set to "INDIA".
                        string lcCountry = ctxtCountry.Text, lcState = cbcCorrState.Text, lcCity = cbcCorrCity.Text;
                        ctxtCountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(loGetSetupAccounts[2].ListItem);
                        ctxtCountry.DisplayMember = "Ccountry";
                        ctxtCountry.ValueMember = "Ccountry";
                        if (CurrCRUDState != "Updated")
                            ctxtCountry.Text = "INDIA";

                        _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(loGetSetupAccounts[3].ListItem);
                        cbcCorrState.ItemsSource = _citystate;
                        cbcCorrState.ValueMember = "Cstate";
                        cbcCorrState.DisplayMember = "Cstate";

                        _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(loGetSetupAccounts[4].ListItem);
                        cbcCorrCity.ItemsSource = _cityper;
                        cbcCorrCity.ValueMember = "Ccity";
                        cbcCorrCity.DisplayMember = "Ccity";
                        if (CurrCRUDState == "Updated")
                        {
                            ctxtCountry.Text = lcCountry;
                            cbcCorrState.Text = lcState;
                            cbcCorrCity.Text = lcCity;
                        }
                    }
                    // Insert, or any reply while opened in ADD mode, prepares a blank entry form.
                    if (CurrCRUDState == "Inserted" | OptName == "ADD")
                    {
                        // A standalone insert also clears the form and resets country and search
                        // code; ADD mode keeps what the caller supplied.
                        if (OptName != "ADD")
                        {
                            ClearControls();
                            ctxtCountry.Text = "INDIA";
                            ctxtSearchAccountCode.Text = string.Empty;
                        }
                        ctxtSearchAccountCode.IsReadOnly = false;
                        myPager.IsEnabled = false;
                        lkpAccountsType.Text = "Current Liabilities";
                        EnableDisableControls(false);
                        // On the standalone path the CRUD transaction is cancelled here.
                        if (OptName != "ADD")
                            crud.CancelTransaction();
                        lkpAccountsType.IsEnabled = true;
                        // Only a real insert drops the bank rows; ADD mode keeps the caller's list
                        // bound.
                        if (CurrCRUDState == "Inserted")
                            loBrowse22.Clear();
                        GrConSetupAccounts.ItemsSource = loBrowse22;
                        // With no bank rows, the bank lookups are blanked, type and POA default to
                        // "Current" and "N", and the pin code is set to "0".
                        if (loBrowse22 == null || loBrowse22.Count == 0)
                        {
                            lkpBankName.Text = "";
                            lkpSourceBank.Text = "";
                            cbBankAccountType.SelectedIndex = 1;
                            cbPOA.SelectedIndex = 1;
                            ntxtPinCode.Text = "0";
                        }
                        Dispatcher.BeginInvoke(() => { ctxtAccountsCode.Focus(); });
                    }
                    else if (CurrCRUDState == "Updated" | OptName == "EDIT")
                    {
                        // Update, or EDIT mode, opens the form (EDIT already did so in its
                        // constructor) and locks the quick search box.
                        if (OptName != "EDIT")
                            EnableDisableControls(false);
                        ctxtSearchAccountCode.IsReadOnly = true;
                        ctxtSearchAccountCode.Text = string.Empty;
                        if (!String.IsNullOrWhiteSpace(lkpAccountsType.Text))
                        {
                            // An account type whose first four letters are CASH or BANK in any
                            // case can no longer be changed; "Bank Accounts" gives "BANK" and
                            // disables the lookup. The text needs at least four characters for
                            // Substring.
                            if (lkpAccountsType.Text.ToString().Substring(0, 4).ToUpper() == "CASH" || lkpAccountsType.Text.ToString().Substring(0, 4).ToUpper() == "BANK")
                            {
                                lkpAccountsType.IsEnabled = false;
                            }
                            else
                            {
                                lkpAccountsType.IsEnabled = true;
                            }
                        }
                        else
                        {
                            if (OptName == "EDIT")
                                lkpAccountsType.Text = "Current Liabilities";
                        }
                        // Grid cells are locked in update mode; bank rows change through the form
                        // fields and the row menu.
                        GrConSetupAccounts.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        GrConSetupAccounts.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        GrConSetupAccounts.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        GrConSetupAccounts.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        GrConSetupAccounts.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        GrConSetupAccounts.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        if (GrConSetupAccounts.Columns.Count() > 6) GrConSetupAccounts.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        myPager.IsEnabled = false;
                        ctxtAccountName.Focus();

                        #region Combo BankAccountType

                        // Same three grid column editors as in the unique number completion, so
                        // the grid can show bank, type and POA choices when editing.
                        ComboBoxEditSettings repositoryComboAccType = new ComboBoxEditSettings();
                        repositoryComboAccType.DisplayMember = "BankName";
                        repositoryComboAccType.ValueMember = "BankName";
                        repositoryComboAccType.ImmediatePopup = true;
                        repositoryComboAccType.AutoComplete = true;
                        repositoryComboAccType.ItemsSource = loAccountBank;

                        #endregion

                        #region Combo Bank Account Type

                        ComboBoxEditSettings repositoryComboBankAccType = new ComboBoxEditSettings();
                        List<Model.tblld> loAccountTypesLoaded = new List<Model.tblld>();
                        loAccountTypesLoaded.Add(new Model.tblld { Str1 = "Current" });
                        loAccountTypesLoaded.Add(new Model.tblld { Str1 = "Savings" });
                        loAccountTypesLoaded.Add(new Model.tblld { Str1 = "Others" });

                        repositoryComboBankAccType.ImmediatePopup = true;
                        repositoryComboBankAccType.AutoComplete = true;
                        repositoryComboBankAccType.ItemsSource = loAccountTypesLoaded;
                        repositoryComboBankAccType.DisplayMember = "Str1";
                        repositoryComboBankAccType.ValueMember = "Str1";

                        #endregion

                        #region Combo POA

                        ComboBoxEditSettings CmbPOArepositorycombobox = new ComboBoxEditSettings();
                        List<Model.tblld> loPOAloaded = new List<Model.tblld>();
                        loPOAloaded.Add(new Model.tblld { Str1 = "Y" });
                        loPOAloaded.Add(new Model.tblld { Str1 = "N" });
                        CmbPOArepositorycombobox.ImmediatePopup = true;
                        CmbPOArepositorycombobox.AutoComplete = true;
                        CmbPOArepositorycombobox.ItemsSource = loPOAloaded;
                        CmbPOArepositorycombobox.DisplayMember = "Str1";
                        CmbPOArepositorycombobox.ValueMember = "Str1";

                        #endregion

                        GrConSetupAccounts.Columns[0].EditSettings = repositoryComboAccType;
                        GrConSetupAccounts.Columns[2].EditSettings = repositoryComboBankAccType;
                        GrConSetupAccounts.Columns[5].EditSettings = CmbPOArepositorycombobox;

                        // With no bank rows, POA and type default to "N" and "Current".
                        if (loBrowse22 != null && loBrowse22.Count() == 0 )
                        {
                            cbPOA.SelectedIndex = 1;
                            cbBankAccountType.SelectedIndex = 1;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Browse tab double-click: the chosen account code is fetched, its record number is kept,
        /// and the screen switches back to the first tab.
        /// </summary>
        void grVwBrowse_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            int nRowHandle = sRepWnd.grVwBrowse.FocusedRowHandle;
            GetSetupAccountsMaster loControl = sRepWnd.GrConBrowse.GetFocusedRow() as GetSetupAccountsMaster;
            if (loControl != null)
            {
                string loOowncode = loControl.OOWNCODE;
                CurrentRecordNumber = loControl.NRECORDNO;
                FetchingRecord(0, true, loOowncode);
                SelectedTabIndex = 0;
            }
        }

        /// <summary>
        /// Removing and adding again leaves one SearchDone subscription, because removing an absent
        /// delegate does nothing. Repeated closes therefore never stack handlers.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// When the Find dialog finishes, the chosen account code is fetched as a QuickSearch and
        /// the dialog is hidden.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                GetSetupAccountsSearch mySelection = mSearchBox.GridControl.SelectedItem as GetSetupAccountsSearch;
                if (mySelection != null)
                {
                    string loControl = mySelection.OOWNCODE.Trim();
                    FetchingRecord(0, true, loControl, true);
                }
                mSearchBox.Hide();
            }
        }

        /// <summary>
        /// Letter button handler of the Find dialog. "All" sends only the ordering. "0-9" keeps
        /// names whose first character code is below 65 or above 90, outside A to Z. Any other
        /// letter, say "M", sends "and Fibsacct like 'M%'" plus the ordering. "Refresh" and
        /// "Confirm" do nothing here.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string lcWhereCondition = string.Empty;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mSearchBox.Title = "Account Search";
            SearchColumnGenerator();
            string lcContent = ((ContentControl)sender).Content.ToString();
            if (lcContent != "Refresh" && lcContent != "Confirm")
            {
                if (lcContent == "All") lcWhereCondition = "  Order by Ldfibs.Fibsacct ";
                else if (lcContent == "0-9") lcWhereCondition = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) Order by Ldfibs.Fibsacct ";
                else lcWhereCondition = "and Fibsacct like '" + lcContent + "%'  Order by Ldfibs.Fibsacct ";
                // The completion is a lambda on the new client, so each request has its own
                // handler; it rebuilds the columns and binds the results.
                mClient.SearchSetupAccountMasterCompleted += new EventHandler<FenraTo.MasterProxy.SearchSetupAccountMasterCompletedEventArgs>((src, eE) =>
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    List<ListContainer> loSearchCompany = null;
                    if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute<List<ListContainer>>(eE.Result, out loSearchCompany, true))
                    {
                        List<GetSetupAccountsSearch> loSearchRecord = DeCompressor.Execute<List<GetSetupAccountsSearch>>(loSearchCompany[0].ListItem);
                        mSearchBox.Columns.Clear();
                        mSearchBox.Title = "Account Search";
                        SearchColumnGenerator();
                        if (loSearchRecord.Count == 0) MessageHelper.Show("No Data Found", "Data");
                        mSearchBox.ItemsSource = loSearchRecord;
                    }
                });
                mClient.SearchSetupAccountMasterAsync(string.Empty, lcWhereCondition, "Button");
            }
        }


        #endregion

        #region Button Events
        /// <summary>
        /// Add marks code and name as required, sets the pin code to "0", and requests the lookups
        /// again. With CurrCRUDState "Inserted", the completion prepares the blank form.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            MyControlManager.SetIsRequired(ctxtAccountsCode, true);
            MyControlManager.SetIsRequired(ctxtAccountName, true);
            ntxtPinCode.Text = "0";
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetSetupAccountsDetailsCompleted += new EventHandler<FenraTo.MasterProxy.GetSetupAccountsDetailsCompletedEventArgs>(mSetupDetails_GetSetupAccountsDetailsCompleted);
            mClient.GetSetupAccountsDetailsAsync(null);
        }

        /// <summary>
        /// Country change, only in add or edit mode. Picking "INDIA" fills the state combo with
        /// that country's states and the city combo with the cities of the first state. It shows
        /// the combo layouts and hides the text ones. Any other country clears the city and state
        /// text boxes and shows them instead. Assign reads the same visibility to choose where city
        /// and state come from.
        /// </summary>
        private void cbcCorCountry_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    var _objCorCountry = ctxtCountry.SelectedItem as getCityStateLookupSC;
                    if (_objCorCountry != null)
                    {
                        if (_objCorCountry.Ccountry == "INDIA")
                        {

                            var xcountry = _citystate.Where(i => i.Ccountry == _objCorCountry.Ccountry);


                            List<getCityStateLookupSC> _state = new List<getCityStateLookupSC>();
                            _state.AddRange(xcountry.ToList());

                            cbcCorrState.ItemsSource = _state;
                            cbcCorrState.SelectedIndex = 0;

                            cbcCorrState.Visibility = Visibility.Visible;
                            cbcCorrState.IsReadOnly = false;
                            ctxtState.Visibility = Visibility.Hidden;

                            _state = new List<getCityStateLookupSC>();
                            // The city filter uses the state combo's text just after SelectedIndex
                            // 0 was set, i.e. the first state listed.
                            var xCorState = _cityper.Where(i => i.Cstate == cbcCorrState.Text);
                            _state.AddRange(xCorState.ToList());

                            cbcCorrCity.ItemsSource = _state;
                            cbcCorrCity.SelectedIndex = 0;

                            lytCorCitycmb.Visibility = Visibility.Visible;
                            lytCorCitytxt.Visibility = Visibility.Collapsed;

                            lytCorStatecmb.Visibility = Visibility.Visible;
                            lytCorStatetxt.Visibility = Visibility.Collapsed;

                        }
                        else
                        {
                            ctxtCity.Text = string.Empty;
                            ctxtState.Text = string.Empty;

                            cbcCorrState.Visibility = Visibility.Collapsed;
                            ctxtState.Visibility = Visibility.Visible;

                            lytCorCitycmb.Visibility = Visibility.Collapsed;
                            lytCorCitytxt.Visibility = Visibility.Visible;

                            lytCorStatecmb.Visibility = Visibility.Collapsed;
                            lytCorStatetxt.Visibility = Visibility.Visible;
                        }
                    }

                }
            }
        }
        /// <summary>
        /// In add or edit mode, a state change limits the city combo to that state and selects its
        /// first city; in other modes the full city list is restored.
        /// </summary>
        private void cbcCorrState_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    var _objState = cbcCorrState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        var xCorState = _cityper.Where(i => i.Cstate == _objState.Cstate);
                        List<getCityStateLookupSC> _state = new List<getCityStateLookupSC>();
                        _state.AddRange(xCorState.ToList());

                        cbcCorrCity.ItemsSource = _state;
                        cbcCorrCity.SelectedIndex = 0;
                    }

                }
                else
                {
                    cbcCorrCity.ItemsSource = _cityper;
                    cbcCorrCity.SelectedIndex = 0;
                }
            }
        }

        private void ctxtGstNumber_LostFocus(object sender, RoutedEventArgs e)
        {

        }

        private void ntxtpincode_LostFocus(object sender, RoutedEventArgs e)
        {

        }
        /// <summary>
        /// Edit needs a loaded record, recognised by a non-empty account code. Without one it only
        /// shows a message and commits, which ends the CRUD transaction.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (!String.IsNullOrWhiteSpace(ctxtAccountsCode.Text))
            {
                MyControlManager.SetIsRequired(ctxtAccountsCode, true);
                MyControlManager.SetIsRequired(ctxtAccountName, true);
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupAccountsDetailsCompleted += new EventHandler<FenraTo.MasterProxy.GetSetupAccountsDetailsCompletedEventArgs>(mSetupDetails_GetSetupAccountsDetailsCompleted);
                mClient.GetSetupAccountsDetailsAsync(null);
            }
            else
            {
                MessageHelper.Show("No record selected for Edit");
                crud.CommitTransaction();
            }
        }

        /// <summary>
        /// Delete sends the whole form through Assign with state "Deleted"; it does nothing when no
        /// account code is loaded.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            myPager.IsEnabled = false;
            if (!String.IsNullOrWhiteSpace(ctxtAccountsCode.Text))
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupAccountMasterUpdateCompleted += new EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs>(mClient_GetSetupAccountMasterUpdateCompleted);
                mClient.GetSetupAccountMasterUpdateAsync(Assign(), CurrCRUDState, null);
            }
        }

        /// <summary>
        /// Opens the Find dialog with its columns set and no rows; rows load when the user picks a
        /// letter button.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Browse");
        }

        /// <summary>
        /// Save runs only after ValidateControls passes. Assign is built at call time, and
        /// CurrCRUDState tells the service whether to insert or update.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {

            if (ValidateControls())
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetSetupAccountMasterUpdateCompleted += new EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs>(mClient_GetSetupAccountMasterUpdateCompleted);
                mClient.GetSetupAccountMasterUpdateAsync(Assign(), CurrCRUDState, null);

            }
        }

        /// <summary>
        /// Builds the print options dialog. Once it has loaded, the output list drops the PDF and
        /// email entries. Output index 2 is preselected, the brokerage and company groups are
        /// hidden, and the client range boxes are read-only because the search picker fills them.
        /// The dialog is modal.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            usrReportSetupAccounts = new BillPrintOption(" ");
            usrReportSetupAccounts.Loaded += (Src, ex) =>
            {
                usrReportSetupAccounts.ccboOutput.ItemsSource = (from X in (from Y in (usrReportSetupAccounts.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                                                                            select Y)
                                                                 where (X.CValueMember != PrintOutputSC.ExportToPDF.ToString() &&
                                                                 X.CValueMember != PrintOutputSC.Email.ToString())
                                                                 select X).ToList();
            };
            usrReportSetupAccounts.UDSClickEvent += new EventHandler(usrReportSetupAccounts_UDSClickEvent);
            usrReportSetupAccounts.OkClickEvent += new EventHandler(usrReportSetupAccounts_OkClickEvent);
            dxWindow = new BaseDXWindow
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.FadeIn,
                Title = "Setup Accounts Master Report",
                Content = usrReportSetupAccounts,
                _CurrActionControl = usrReportSetupAccounts.navPrintOk,
            };
            usrReportSetupAccounts.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrReportSetupAccounts.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrReportSetupAccounts.ccboOutput.SelectedIndex = 2;
            usrReportSetupAccounts.ctxtClientFrom.IsReadOnly = true;
            usrReportSetupAccounts.ctxtClientTo.IsReadOnly = true;
            usrReportSetupAccounts.ctxtFilename.Text = "SETUP";
            dxWindow.Closed += dxBillPrint_Closed;
            usrReportSetupAccounts.lytGrpCompany.Visibility = Visibility.Collapsed;
            dxWindow.ShowDialog();
        }
        #endregion

        #region Report Events

        /// <summary>
        /// Moves focus to the output combo after a short delay, so the focus is set once the window
        /// has opened.
        /// </summary>
        void wndPrintWnd_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrReportSetupAccounts.ccboOutput.Focus();
            });
        }

        /// <summary>
        /// UDS or range picker for the print dialog. A new search window keyed on OOWNCODE with a
        /// selection dictionary is attached to the UDS handlers, and any earlier UDS text is
        /// cleared. The title follows the range radio button.
        /// </summary>
        void usrReportSetupAccounts_UDSClickEvent(object sender, EventArgs e)
        {
            OptionCalledFor = (string)sender;
            mSearchBox = new LDSearchWindow();
            usrReportSetupAccounts.ctxtUdsSel.Text = string.Empty;
            mSearchBox.msUniqueColumn = "OOWNCODE";
            mSearchBox.molSelectedItems = new Dictionary<string, object>();
            mSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);

            GridSearchColumnGenerator();
            mSearchBox.Title = (bool)usrReportSetupAccounts.rdRange.IsChecked ? "Range Search Window" : "Uds Search Window";
            mSearchBox.Show();
        }

        /// <summary>
        /// Detaches the UDS handlers and attaches the account SearchDone handler, so the same
        /// window serves Find afterwards.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);

            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Letter buttons in UDS/range mode. The filters match Find but carry no ordering, "All"
        /// sends an empty condition, and "Refresh" reloads everything. Each request uses its own
        /// client, and errors are only written to the error log.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcWhereCondition = "";
                mSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);

                GridSearchColumnGenerator();
                mSearchBox.DataContext = null;
                string lcContent = ((ContentControl)sender).Content.ToString();
                if (lcContent != "Refresh" && lcContent != "Confirm")
                {
                    if (lcContent == "All") lcWhereCondition = "";
                    else if (lcContent == "0-9") lcWhereCondition = " and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) ";
                    else lcWhereCondition = lcWhereCondition + " and Fibsacct like '" + lcContent + "%'";

                    FenraTo.MasterProxy.MasterServiceClient mMasterClient = ServiceFactory.CreateMasterClient();
                    mMasterClient.SearchSetupAccountMasterCompleted += new EventHandler<FenraTo.MasterProxy.SearchSetupAccountMasterCompletedEventArgs>((src, eE) =>
                    {
                        List<ListContainer> loSearchCompany = null;
                        if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute<List<ListContainer>>(eE.Result, out loSearchCompany, true))
                        {
                            List<GetSetupAccountsSearch> loSearchRecord = DeCompressor.Execute<List<GetSetupAccountsSearch>>(loSearchCompany[0].ListItem);
                            mSearchBox.Columns.Clear();
                            GridSearchColumnGenerator();
                            if (loSearchRecord.Count > 0)
                            {
                                mSearchBox.ItemsSource = loSearchRecord;
                            }
                            else
                            {
                                mSearchBox.ItemsSource = null;
                                MessageHelper.Show("No Data Found", "Data");
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        }
                    });
                    mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    mMasterClient.SearchSetupAccountMasterAsync("", lcWhereCondition, "Button");
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }
                if (lcContent == "Refresh")
                {

                    lcWhereCondition = "";
                    FenraTo.MasterProxy.MasterServiceClient mMasterClient = ServiceFactory.CreateMasterClient();
                    mMasterClient.SearchSetupAccountMasterCompleted += new EventHandler<FenraTo.MasterProxy.SearchSetupAccountMasterCompletedEventArgs>((src, eE) =>
                    {
                        List<ListContainer> loSearchCompany = null;
                        if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute<List<ListContainer>>(eE.Result, out loSearchCompany, true))
                        {
                            List<GetSetupAccountsSearch> loSearchRecord = DeCompressor.Execute<List<GetSetupAccountsSearch>>(loSearchCompany[0].ListItem);
                            mSearchBox.Columns.Clear();
                            GridSearchColumnGenerator();
                            if (loSearchRecord.Count > 0)
                            {
                                mSearchBox.ItemsSource = loSearchRecord;
                            }
                            else
                            {
                                mSearchBox.ItemsSource = null;
                                MessageHelper.Show("No Data Found", "Data");
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        }
                    });

                    mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    mMasterClient.SearchSetupAccountMasterAsync("", lcWhereCondition, "Button");
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies what was picked in the UDS/range window to the print dialog; errors are only
        /// logged.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {

                    // Range mode: the first pick fills From. A later pick fills To only if From
                    // does not sort after it. For example, From "MANGO" with a pick of "APPLE"
                    // compares greater than zero, so To is cleared and a message shown.
                    if ((bool)usrReportSetupAccounts.rdRange.IsChecked)
                    {
                        var loSelectedSearchItemSAL = mSearchBox.GridControl.CurrentItem as GetSetupAccountsSearch;
                        if (loSelectedSearchItemSAL != null)
                        {
                            if ((bool)usrReportSetupAccounts.rdRange.IsChecked)
                            {
                                if (usrReportSetupAccounts.ctxtClientFrom.Text == string.Empty)
                                {
                                    usrReportSetupAccounts.ctxtClientFrom.Text = loSelectedSearchItemSAL.FIBSACCT;
                                }

                                else if (usrReportSetupAccounts.ctxtClientFrom.Text != string.Empty)
                                {
                                    if (string.Compare(usrReportSetupAccounts.ctxtClientFrom.Text, loSelectedSearchItemSAL.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        usrReportSetupAccounts.ctxtClientTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        usrReportSetupAccounts.ctxtClientTo.Text = loSelectedSearchItemSAL.FIBSACCT;
                                    }
                                }
                            }
                        }
                    }

                    // UDS mode: the checked rows are collected from all selection lists and their
                    // codes appended to the existing text with commas, then the trailing comma is
                    // removed. For example, "A1" plus picks B2 and C3 becomes "A1,B2,C3".
                    if ((bool)usrReportSetupAccounts.rdUds.IsChecked)
                    {
                        string lcUdsSelTxt = usrReportSetupAccounts.ctxtUdsSel.Text + (usrReportSetupAccounts.ctxtUdsSel.Text.Trim() == string.Empty ? "" : ",");
                        IList<GetSetupAccountsSearch> loSelectedSearchItemSAL = new List<GetSetupAccountsSearch>();


                        for (Int16 I = 0; I < mSearchBox.molSelectedItems.Count; I++)
                        {
                            var keyvaluepair = mSearchBox.molSelectedItems.ElementAt(I);
                            foreach (var item in (keyvaluepair.Value as IList<object>))
                            {
                                loSelectedSearchItemSAL.Add(item as GetSetupAccountsSearch);
                            }
                        }

                        foreach (var item in loSelectedSearchItemSAL)
                        {
                            if (item.NSelect)
                            {
                                lcUdsSelTxt = lcUdsSelTxt + item.OOWNCODE + ",";
                            }
                        }

                        if (lcUdsSelTxt.Length > 0)
                            usrReportSetupAccounts.ctxtUdsSel.Text = lcUdsSelTxt.Substring(0, lcUdsSelTxt.Length - 1);
                    }
                }
                mSearchBox.Hide();
                completedWork = false;
                mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the UDS/range window's columns. UDS gets an extra first "Select" column bound to
        /// NSelect with alignment "K"; range shows four plain columns.
        /// </summary>
        private void GridSearchColumnGenerator()
        {
            try
            {
                string lcHeader = string.Empty;
                string lcColumn = string.Empty;
                string lcVisibleColumn = string.Empty;
                string lcSetFixedColumn = string.Empty;
                string lcColumnWidth = string.Empty;
                string lcAlignment = string.Empty;
                string lcVisible = string.Empty;
                string lcSortOrder = string.Empty;

                if ((bool)usrReportSetupAccounts.rdUds.IsChecked)
                {
                    mSearchBox.Columns.Clear();
                    SearchBox searchBox = new SearchBox();
                    mSearchBox.Title = (bool)usrReportSetupAccounts.rdRange.IsChecked ? "Range Search Window" : "Uds Search Window";

                    lcHeader = "Select|Account Code|Account Name|Terminal Code|Branch Code";
                    lcColumn = "NSelect|OOWNCODE|FIBSACCT|TERMINALCODE|BRANCHCODE";
                    lcVisible = "Y|Y|Y|Y|Y";
                    lcColumnWidth = "60|100|250|120|100";
                    lcAlignment = "K|C|C|C|C";
                    lcSortOrder = "N|N|N|N|N";
                    searchBox.Generate(lcHeader, lcColumn, lcVisible, lcColumnWidth, lcAlignment, lcSortOrder, mSearchBox.GridControl, "");
                }

                if ((bool)usrReportSetupAccounts.rdRange.IsChecked)
                {
                    mSearchBox.Columns.Clear();
                    SearchBox searchBox = new SearchBox();
                    mSearchBox.Title = (bool)usrReportSetupAccounts.rdRange.IsChecked ? "Range Search Window" : "Uds Search Window";

                    lcHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                    lcColumn = "OOWNCODE|FIBSACCT|TERMINALCODE|BRANCHCODE";
                    lcVisible = "Y|Y|Y|Y";
                    lcColumnWidth = "100|250|120|100";
                    lcAlignment = "C|C|C|C";
                    lcSortOrder = "N|N|N|N|N";
                    searchBox.Generate(lcHeader, lcColumn, lcVisible, lcColumnWidth, lcAlignment, lcSortOrder, mSearchBox.GridControl, "");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// OK in the print dialog. Without "entire accounts" or "alpha selection", both alpha
        /// bounds are required. Alpha selection with range needs both names, and with UDS needs UDS
        /// codes; a failed check shows a message and leaves the dialog open.
        /// </summary>
        void usrReportSetupAccounts_OkClickEvent(object sender, EventArgs e)
        {
            string lcWhereStatement = string.Empty;
            string lcWhereOrder = string.Empty;
            string lcOowncode = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;



            bool loContinue = !(usrReportSetupAccounts.chkEntAcc.IsChecked == false && usrReportSetupAccounts.chkAlphaSel.IsChecked == false && (usrReportSetupAccounts.ctxtAlphaSelFrom.Text.ToString().Trim() == string.Empty | usrReportSetupAccounts.ctxtAlphaSelTo.Text.ToString().Trim() == string.Empty));
            if (!loContinue)
            {
                MessageHelper.Show("Start or End Account Code cannot be Left Empty", "Account Code Problem");
                IsLoading = false;
                return;
            }

            loContinue = !(usrReportSetupAccounts.chkEntAcc.IsChecked == false && usrReportSetupAccounts.chkAlphaSel.IsChecked == true && usrReportSetupAccounts.rdRange.IsChecked == true);
            if (!loContinue)
            {
                if (usrReportSetupAccounts.ctxtClientFrom.Text.ToString().Trim() == string.Empty | usrReportSetupAccounts.ctxtClientTo.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("Start or End Account Names cannot be Left Empty", "Account Name Problem");
                    IsLoading = false;
                    return;
                }
            }

            loContinue = !(usrReportSetupAccounts.chkEntAcc.IsChecked == false && usrReportSetupAccounts.chkAlphaSel.IsChecked == true && usrReportSetupAccounts.rdUds.IsChecked == true);
            if (!loContinue)
            {
                if (usrReportSetupAccounts.ctxtUdsSel.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("Uds Codes cannot be Left Empty", "Uds Problem");
                    IsLoading = false;
                    return;
                }
            }

            ((ContentControl)dxWindow).Content = null;
            // Only after validation passes is the dialog closed and the loading overlay shown.
            dxWindow.Close();
            IsLoading = true;

            // Output index 0 to 3 maps to "Printer", "File", "Window Preview" and "Dos Preview";
            // that string becomes the UserState read by the report completion.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

            if (_PrintOptionsSC.PrintOption != null)
            {
                if (_PrintOptionsSC.IsReportOrderAlpha)
                {
                    lcWhereOrder = " Order by FIBSACCT ";
                }
                else
                {
                    lcWhereOrder = " Order by OOWNCODE ";
                }
                // A code range becomes an OOWNCODE between-clause, with single quotes doubled,
                // followed by the chosen order (by name when alphabetical, by code otherwise).
                if (_PrintOptionsSC.AlphaSelFrom.Trim() != string.Empty & _PrintOptionsSC.AlphaSelTo.Trim() != string.Empty)
                {
                    lcWhereStatement = " and OOWNCODE >= '" + _PrintOptionsSC.AlphaSelFrom.Replace("'", "''") + "' and OOWNCODE <= '" + _PrintOptionsSC.AlphaSelTo.Replace("'", "''") + "'" + lcWhereOrder;
                }

                // A UDS list replaces any range. "A1,B'2" becomes "('A1','B''2')" after the quotes
                // are doubled and each comma turned into "','".
                if (_PrintOptionsSC.UdsSelTxt.Trim() != string.Empty)
                {
                    string _arry = _PrintOptionsSC.UdsSelTxt.Replace("'", "''").Replace(",", "','");
                    _arry = "('" + _arry + "')";
                    lcWhereStatement = " and OOWNCODE IN " + _arry + " " + lcWhereOrder;
                }

                mDos = ServiceFactory.CreateMyReportsClient();
                // Only printer and file output use the requested number of copies; previews always
                // ask for one.
                int nNoOfCopies = ((_PrintOptionsSC.OutputIndex == 0) || (_PrintOptionsSC.OutputIndex == 1)) ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
                mDos.GetDosSetupAccountsMasterCompleted += new EventHandler<FenraTo.ReportDataProxy.GetDosSetupAccountsMasterCompletedEventArgs>(mDos_GetDosSetupAccountsCompleted);
                mDos.GetDosSetupAccountsMasterAsync(lcWhereStatement, _PrintOptionsSC.cFileName, nNoOfCopies, _PrintOptionsSC.OutputIndex, FenraTo.CurrentCompany.Telnofen, _PrintOptionsSC.PrintOption);
            }
            else MessageHelper.Show("Output Type not Selected");
        }
        /// <summary>
        /// Builds a document preview from the model and opens it in a new tab numbered by the
        /// current tab count.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            DevExpress.Xpf.Printing.DocumentPreview documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            AddTabItem(documentPreview, string.Format("Setup Accounts Report {0}", TabControl.Items.Count));
        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        #endregion

        #region exce Export and Print
        /// <summary>
        /// Exports whatever the browse tab's grid is bound to, using the Excel column layout.
        /// sRepWnd must already exist, and an empty result shows a message instead of a file path.
        /// </summary>
        private void BasicButtons_ExcelClick()
        {
            try
            {
                string lcBrProgram = "Excel";

                GenerateBrowseWindow(lcBrProgram);

                mBrowseBox.Open(true);
                mBrowseBox.GridControl.ItemsSource = sRepWnd.GrConBrowse.ItemsSource;

                if (mBrowseBox.GridControl.VisibleRowCount > 0)
                {
                    this.Cursor = System.Windows.Input.Cursors.Wait;
                    string lcTitle = "Setup Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string lcHiddenColumns = "FIBSACCT|ADDRESS1|";
                    string lcColor = "Cyan|Yellow|";
                    string filePath = TalteTra.ExportToExcel.ExportDataGrid(mBrowseBox.GridControl, "SetupAccounts", "SetupAccounts", lcTitle, CurrentCompany.Telnofen, lcHiddenColumns, lcColor, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(filePath))
                    {
                        MessageHelper.Show(filePath, "Excel");
                    }
                    this.Cursor = System.Windows.Input.Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                mBrowseBox.Close();
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Excel hides the helper, rebuilds it with the Excel column layout, and fetches with
        /// "Excel"; the master completion then does the export.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                mBrowseBox.Hide();
                string lcBrProgram = "Excel";

                GenerateBrowseWindow(lcBrProgram);
                FillRecords("Excel");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion

        /// <summary>
        /// Space opens the popup only while the combo is editable; the same rule holds for the
        /// other bank combos below.
        /// </summary>
        private void cbBankAccountType_KeyDown(object sender, KeyEventArgs e)
        {
            if (!cbBankAccountType.IsReadOnly)
            {
                if (e.Key == Key.Space)
                {
                    (sender as ComboBoxEdit).ShowPopup();
                }
            }
        }

        private void lkpBankName_KeyDown(object sender, KeyEventArgs e)
        {
            if (!lkpBankName.IsReadOnly)
            {
                if (e.Key == Key.Space)
                {
                    (sender as ComboBoxEdit).ShowPopup();
                }
            }
        }
        private void cbCMSBank_KeyDown(object sender, KeyEventArgs e)
        {
            if (!cbCMSBank.IsReadOnly)
            {
                if (e.Key == Key.Space)
                {
                    (sender as ComboBoxEdit).ShowPopup();
                }
            }
        }

        private void cbPOA_KeyDown(object sender, KeyEventArgs e)
        {
            if (!cbPOA.IsReadOnly)
            {
                if (e.Key == Key.Space)
                {
                    (sender as ComboBoxEdit).ShowPopup();
                }
            }
        }

        /// <summary>
        /// Forces a popup closed when its combo is read-only.
        /// </summary>
        private void Control_PopupOpened(object sender, RoutedEventArgs e)
        {
            if ((sender as ComboBoxEdit).IsReadOnly)
                (sender as ComboBoxEdit).IsPopupOpen = false;
            else
                (sender as ComboBoxEdit).IsPopupOpen = true;
        }
        private void lkpAccountsType_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (lkpAccountsType.IsReadOnly)
                lkpAccountsType.IsPopupOpen = false;
            else
                lkpAccountsType.IsPopupOpen = true;
        }

        private void lkpBankName_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (lkpBankName.IsReadOnly)
                lkpBankName.IsPopupOpen = false;
            else
                lkpBankName.IsPopupOpen = true;
        }
        /// <summary>
        /// When a bank is picked, its code becomes lcBankCode, which Assign sends as icbankcode and
        /// which the unique number completion writes into row 0.
        /// </summary>
        private void lkpBankName_PopupClosed(object sender, RoutedEventArgs e)
        {
            if (lkpBankName.SelectedItem != null && lkpBankName.Text.Trim() != string.Empty)
                lcBankCode = ((GetAccountBank)lkpBankName.SelectedItem).Bankcode.ToString();
        }

        /// <summary>
        /// Leaving the source bank box blank drops its selection, so Assign sends a space as the
        /// source bank code.
        /// </summary>
        private void lkpSourceBank_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (string.IsNullOrWhiteSpace(lkpSourceBank.DisplayText))
                {
                    lkpSourceBank.SelectedItem = null;
                }
            }
        }
        private void lkpSourceBankName_KeyDown(object sender, KeyEventArgs e)
        {
            if (!lkpSourceBank.IsReadOnly)
            {
                if (e.Key == Key.Space)
                {
                    (sender as ComboBoxEdit).ShowPopup();
                }
            }
        }

        /// <summary>
        /// Opening the source bank list in add or edit mode filters the full list to banks whose
        /// trimmed Country equals the country box. It starts from the full list each time, so a
        /// changed country widens it again.
        /// </summary>
        private void lkpSourceName_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (lkpSourceBank.IsReadOnly)
                lkpSourceBank.IsPopupOpen = false;
            else
                lkpSourceBank.IsPopupOpen = true;
            if (loSourceBank != null && (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated"))
            {
                string lcCountry = ctxtCountry.Text.Trim();
                lkpSourceBank.ItemsSource = loSourceBank.Where(x => x.Country.Trim() == lcCountry).ToList();
            }
        }

        /// <summary>
        /// Helper grid double-click fetches by record number, and only for a positive number.
        /// </summary>
        private void mBrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            GetSetupAccountsMaster loComp = mBrowseBox.GridControl.SelectedItem as GetSetupAccountsMaster;
            int lnRecordNumb = loComp.NRECORDNO;
            CurrentRecordNumber = loComp.NRECORDNO;
            if (lnRecordNumb > 0)
                FetchingRecord(lnRecordNumb, false, string.Empty);
        }

        private void txtEmailID_LostFocus(object sender, RoutedEventArgs e)
        {

        }

        private void ctxtEmailId_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {

        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {

        }

        /// <summary>
        /// The search box button fetches the typed account code as a QuickSearch.
        /// </summary>
        private void csSearchAccountCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtSearchAccountCode.Text.Trim()))
            {
                var lcOowncode = ctxtSearchAccountCode.Text;
                FetchingRecord(0, true, lcOowncode, true);

            }
        }

        /// <summary>
        /// Once a code is typed, leaving the search box moves focus to the OK control, which
        /// fetches it on click.
        /// </summary>
        private void csSearchAccountCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtSearchAccountCode.Text)) navCrudOK.Focus();
        }

        private void navCrudOK_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtSearchAccountCode.Text))
            {
                var lcOowncode = ctxtSearchAccountCode.Text;
                FetchingRecord(0, true, lcOowncode, true);
            }

        }

        #region IBaseControl Members
        public string GetTitle()
        {
            return "Setup Accounts";
        }

        /// <summary>
        /// Control that receives focus first when the screen is shown.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ctxtAccountsCode;
            }
        }

        /// <summary>
        /// Aborts every service client still held, detaches all handlers added in code or markup,
        /// and drops references and item sources. Calling any other method afterwards would meet
        /// null fields.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetSetupAccountsDetailsCompleted -= new EventHandler<GetSetupAccountsDetailsCompletedEventArgs>(mSetupDetails_GetSetupAccountsDetailsCompleted);
                mClient.GetSetupAccountMasterUpdateCompleted -= new EventHandler<GetSetupAccountMasterUpdateCompletedEventArgs>(mClient_GetSetupAccountMasterUpdateCompleted);
                mClient.GetSetupBankUniqueNoCompleted -= new EventHandler<GetSetupBankUniqueNoCompletedEventArgs>(mClient_GetSetupBankUniqueNoCompleted);
                mClient.GetSetupAccountsMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetSetupAccountsMasterCompletedEventArgs>(mClient_GetSetupAccountsMasterCompleted);
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosSetupAccountsMasterCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosSetupAccountsMasterCompletedEventArgs>(mDos_GetDosSetupAccountsCompleted);
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
            }

            if (usrReportSetupAccounts != null)
            {
                usrReportSetupAccounts.UDSClickEvent -= usrReportSetupAccounts_UDSClickEvent;
                usrReportSetupAccounts.OkClickEvent -= usrReportSetupAccounts_OkClickEvent;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= dxBillPrint_Closed;
            }
            mBrowseBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
            mSearchBox.Closed -= mSearchBox_Closed;
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);


            mSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpAccountsType.PopupOpened -= new RoutedEventHandler(lkpAccountsType_PopupOpened);
            ctxtAddress1.LostFocus -= new RoutedEventHandler(ctxtAddress1_LostFocus);
            lkpBankName.KeyDown -= new KeyEventHandler(lkpBankName_KeyDown);
            lkpBankName.PopupOpened -= new RoutedEventHandler(lkpBankName_PopupOpened);
            lkpBankName.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lkpBankName_PopupClosed);
            lkpBankName.LostFocus -= new RoutedEventHandler(lkpBankName_LostFocus);
            lkpSourceBank.KeyDown -= new KeyEventHandler(lkpSourceBankName_KeyDown);
            lkpSourceBank.PopupOpened -= new RoutedEventHandler(lkpSourceName_PopupOpened);
            cbBankAccountType.LostFocus -= new RoutedEventHandler(cbBankAccountType_LostFocus);
            cbBankAccountType.KeyDown -= new KeyEventHandler(cbBankAccountType_KeyDown);
            cbBankAccountType.PopupOpened -= new RoutedEventHandler(Control_PopupOpened);
            cbCMSBank.KeyDown -= new KeyEventHandler(cbCMSBank_KeyDown);
            cbCMSBank.PopupOpened -= new RoutedEventHandler(Control_PopupOpened);
            ctxtBankBranchCode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtBankBranchCode_LostFocus);
            cbPOA.LostFocus -= new RoutedEventHandler(cbPOA_LostFocus);
            cbPOA.KeyDown -= new KeyEventHandler(cbPOA_KeyDown);
            cbPOA.PopupOpened -= new RoutedEventHandler(Control_PopupOpened);

            ctxtIFSCCode.LostFocus -= new RoutedEventHandler(ctxtIFSCCode_LostFocus);
            grVwSetupAccounts.PreviewKeyPressed -= new EventHandler<AppControls.PreviewKeyPressedArgs>(GrConSetupAccounts_PreviewKeyDown);
            grVwSetupAccounts.HiddenEditor -= grVwSetupAccounts_HiddenEditor;
            grVwSetupAccounts.ShowingEditor -= grVwSetupAccounts_ShowingEditor;

            dxWindow = null;
            _PrintOptionsSC = null;
            mDos = null;
            mBrowseBox = null;
            mSearchBox = null;
            ln_RecNo = 0;
            CurrentRecordNumber = 0;
            ln_MaxRecNo = 0;
            lc_AcctType = null;
            lcInternalCode = null;
            lcAccountGroupCode = null;
            lcBankCode = null;
            lcBranchCode = null;
            OptionCalledFor = null;
            loBrowse22 = null;
            loAccountBank = null;
            loSetupHeader = null;
            CurrCRUDState = null;
            usrReportSetupAccounts = null;
            CSVFileName = string.Empty;
            sRepWnd = null;


            cbBankAccountType.ItemsSource = null;
            cbCMSBank.ItemsSource = null;
            cbPOA.ItemsSource = null;
            lkpAccountsType.ItemsSource = null;
            lkpBankName.ItemsSource = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;

            DataContext = null;
            this.Content = null;
        }
        #endregion
        /// <summary>
        /// Fills the shortcut help grid. Each entry gives action, key, description and, for Add,
        /// Edit and Delete, a fourth code value.
        /// </summary>
        private void ShortCutBind()
        {


            List<tbllds> loCreditNote = new List<tbllds>();

            loCreditNote.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "SETUPACCOUNTADD" });
            loCreditNote.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SETUPACCOUNTEDT" });
            loCreditNote.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "SETUPACCOUNTDEL" });
            loCreditNote.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            loCreditNote.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            loCreditNote.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            loCreditNote.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            loCreditNote.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            loCreditNote.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            ShortcutKeyInfo.FillGrid(loCreditNote);

        }
    }




}
