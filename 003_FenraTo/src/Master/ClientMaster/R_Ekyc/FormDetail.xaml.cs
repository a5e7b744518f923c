/*
 * Shows an eKYC change request next to the client's current data. Each requested section gets its
 * own tab, and any field whose requested value differs from the current one is painted yellow. The
 * constructor stores the request, and PageLoad opens the tabs named in its comma-separated request
 * type and then starts three service calls. The mobile and email reply becomes the layout's data
 * context, and the bank and demat reply fills two grids. The master-details reply fills the lookup
 * lists and then requests the old and new address, FATCA and basic KYC values, which changedvalue
 * turns field by field into the text to show.
 */
using AppControls;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
    /// <summary>
    /// Interaction logic for FormDetail.xaml
    /// </summary>
    public partial class FormDetail : BaseControl, IBaseControl
    {
        #region Initialization
        /// <summary>
        /// Supplies the fixed gender, marital status and father/spouse lists that the
        /// master-details handler binds to the basic KYC combos.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// The three tab controls stay null until AddTab creates them for a matching request token.
        /// The handlers reach them only after checking CREQUESTTYPE for the same section name.
        /// </summary>
        usrEkycbasickyc _BasciKYCDetails = null;
        usrEkycFatca _EKYCFatca = null;
        public usrEkycAddress _EKYCAddress = null;
        /// <summary>
        /// Holds the request being shown. The handlers read CREQUESTTYPE from it to decide which
        /// sections to fill, and it is passed to every service call and sub-control.
        /// </summary>
        public REkycSC _EkycSC = new REkycSC();


        /// <summary>
        /// Only _listOldMobEmail is filled, from the mobile and email reply. Its first entry
        /// becomes the layout's data context.
        /// </summary>
        List<FormDetails> _listOldMobEmail = new List<FormDetails>();
        List<FormDetails> _listNewMobEmail = new List<FormDetails>();
        /// <summary>
        /// Old and new rows from the address/FATCA/basic KYC reply. Only element 0 of each list is
        /// compared.
        /// </summary>
        List<FormDetails> _OldDetails = new List<FormDetails>();
        List<EkycAddressFatcaDetails> _NewDetails = new List<EkycAddressFatcaDetails>();
        /// <summary>
        /// Current (old) and requested (new) bank rows. getGridData matches them by bank code and
        /// account number to build _ListBankGridDEtails, the rows bound to the bank grid.
        /// </summary>
        List<REKYCBankDetails> _listoldBankDetails = new List<REKYCBankDetails>();
        List<REKYCBankDetails> _listnewBankDetails = new List<REKYCBankDetails>();
        List<REkycBankGridDetails> _ListBankGridDEtails = new List<REkycBankGridDetails>();
        List<REkycDematDetails> _listnewdematdetails = new List<REkycDematDetails>();
        /// <summary>
        /// Lookup lists kept from the master-details reply so changedvalue can turn codes into
        /// descriptions. They are empty until that reply arrives, and until then changedvalue shows
        /// the raw code.
        /// </summary>
        List<getKraCorAddressProofSC> _lisrleCorrAddressProof = new List<getKraCorAddressProofSC>();
        List<getResidenceStatusSC> _listresidentialstatus = new List<getResidenceStatusSC>();
        List<getNationilitylookupSC> _listNationalitylookup = new List<getNationilitylookupSC>();

        /// <summary>
        /// Wraps the layout's DataContext. It reads as null while the context is not a FormDetails,
        /// which is the case before the mobile and email reply sets it.
        /// </summary>
        public FormDetails FormDetailContext
        {
            get { return (LayoutFormDetails.DataContext as FormDetails); }
            set { LayoutFormDetails.DataContext = value; }
        }
        /// <summary>
        /// Wraps the bank grid's ItemsSource. It is null unless the source is exactly a
        /// List&lt;REkycBankGridDetails&gt;.
        /// </summary>
        public List<REkycBankGridDetails> BankDetailContext
        {
            get { return (gridBankDetails.ItemsSource as List<REkycBankGridDetails>); }
            set { gridBankDetails.ItemsSource = value; }
        }
        #endregion

        #region Constructor
        /// <summary>
        /// The request must be given here. PageLoad runs at once, so construction starts all the
        /// service calls.
        /// </summary>
        public FormDetail(REkycSC _EkycSCdetails)
        {
            InitializeComponent();

            _EkycSC = _EkycSCdetails;
            PageLoad(_EkycSC);
        }
        #endregion
        #region Default Function
        /// <summary>
        /// Each comma-separated token must match an AddTab case exactly, including case and spaces,
        /// and unmatched tokens are skipped. The three calls that follow do not wait for one
        /// another, and their handlers run whenever each reply arrives.
        /// </summary>
        public void PageLoad(REkycSC _EkycSC)
        {
            //Assign Tab Request
            string[] _RequestType = _EkycSC.CREQUESTTYPE.Split(',');
            for (int i = 0; i < _RequestType.Length; i++)
            {
                AddTab(_RequestType[i], _EkycSC);
            }
            //Fill Old Details
            FillMobileEmailDetails(_EkycSC);
            getEkycBankandDematDetails(_EkycSC);
            FillDetails();
        }
        /// <summary>
        /// Sections with their own control (basic KYC, FATCA, address) get a fresh control built
        /// from the request, placed as the tab content. Mobile, email, bank and demat tabs only
        /// become visible, because their content comes from the layout and the grids. Tabs that are
        /// not named keep the visibility the markup gives them.
        /// </summary>
        private void AddTab(string _RequestType, REkycSC _EkycSC)
        {
            switch (_RequestType)
            {
                case "Mobile":
                    tabMobileDetails.Visibility = Visibility.Visible;
                    break;
                case "Email":
                    tabEmailDetails.Visibility = Visibility.Visible;
                    break;
                case "Basic Kyc":
                    _BasciKYCDetails = new usrEkycbasickyc(_EkycSC);
                    tabKYCBasic.Visibility = Visibility.Visible;
                    tabKYCBasic.Content = _BasciKYCDetails;
                    break;
                case "FATCA":
                    _EKYCFatca = new usrEkycFatca(_EkycSC);
                    tabFATCADetail.Visibility = Visibility.Visible;
                    tabFATCADetail.Content = _EKYCFatca;
                    break;
                case "Address":
                    _EKYCAddress = new usrEkycAddress(_EkycSC);
                    tabAddressDetail.Visibility = Visibility.Visible;
                    tabAddressDetail.Content = _EKYCAddress;
                    break;
                case "Bank":
                    tabBankDetails.Visibility = Visibility.Visible;
                    break;
                case "Demat":
                    tabDematDetails.Visibility = Visibility.Visible;
                    break;
            }
        }
        #endregion
        #region Function
        /// <summary>
        /// Each call creates a new client and keeps it in _MasterProxy, replacing the reference
        /// held there before. The handler is subscribed before the async call starts so the reply
        /// cannot arrive unhandled.
        /// </summary>
        public void FillMobileEmailDetails(REkycSC _EkycSC)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMobileEmailDetailsCompleted += new EventHandler<getMobileEmailDetailsCompletedEventArgs>(_MasterProxy_getMobileEmailDetailsCompleted);
            _MasterProxy.getMobileEmailDetailsAsync(_EkycSC);
        }

        public void getEkycBankandDematDetails(REkycSC _EkycSC)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getEkycBankandDematDetailsCompleted += new EventHandler<getEkycBankandDematDetailsCompletedEventArgs>(_MasterProxy_getEkycBankandDematDetailsCompleted);
            _MasterProxy.getEkycBankandDematDetailsAsync(_EkycSC);
        }

        /// <summary>
        /// For "BankGrid" it builds one display row per requested bank entry and adds the
        /// conditional formats that colour new rows and changed cells. Any other argument binds the
        /// demat list as it stands.
        /// </summary>
        private void getGridData(string tcGridData)
        {
            if (tcGridData == "BankGrid")
            {
                foreach (var item in _listnewBankDetails)
                {
                    // Entries marked NEW have no current counterpart, so the row carries only
                    // requested values and the whole row is coloured.
                    if (item.CINDICATION == "NEW")
                    {
                        _ListBankGridDEtails.Add(
new REkycBankGridDetails()
{
    CBANKCODE = item.CNEWBANKCODE,
    CBANKNAME = item.CNEWBANKNAME,
    CBANKACC = item.CNEWBANKACC,
    CBANKACCTYPE = item.CNEWBANKACCTYPE,
    CBRANCHCODE = item.CNEWBRANCHCODE,
    CBRANCHMICRCODE = item.CNEWBRANCHMICRCODE,
    CIFSCCODE = item.CNEWIFSCCODE,
    CCHEQUENAME = item.CNEWCHEQUENAME,
    CNAMEASPERRESPONCE = item.CNEWNAMEASPERRESPONCE,
    CDEFAULTBANK = item.CDEFAULTBANK,
    INDICATION = item.CINDICATION
});

                        // The row-level condition tests INDICATION on each row, so it colours only
                        // the NEW rows, whichever entry added it.
                        FormatCondition fc = new FormatCondition();
                        fc.FieldName = "INDICATION";
                        fc.Expression = "[INDICATION] = 'NEW' ";
                        fc.ApplyToRow = true;
                        fc.Format = new Format { Background = Brushes.Yellow };
                        dgvBankDetails.FormatConditions.Add(fc);
                    }
                    else if (item.CINDICATION == "OLD")
                    {
                        foreach (var Oldbank in _listoldBankDetails)
                        {
                            if (item.CNEWBANKCODE == Oldbank.COLDBANKCODE && item.CNEWBANKACC == Oldbank.COLDBANKACC)
                            {
                                // Each ternary yields the requested value: it takes it when the
                                // two differ, and when they are equal the old value is the same
                                // string. The CTEMP fields keep the current values on the row so
                                // the cell conditions below can compare against them.
                                _ListBankGridDEtails.Add(
        new REkycBankGridDetails()
        {
            CBANKCODE = item.CNEWBANKCODE,
            CBANKNAME = item.CNEWBANKNAME != Oldbank.COLDBANKNAME ? item.CNEWBANKNAME : Oldbank.COLDBANKNAME,
            CBANKACC = item.CNEWBANKACC,
            CBANKACCTYPE = item.CNEWBANKACCTYPE != Oldbank.COLDBANKACCTYPE ? item.CNEWBANKACCTYPE : Oldbank.COLDBANKACCTYPE,
            CBRANCHCODE = item.CNEWBRANCHCODE != Oldbank.COldBRANCHCODE ? item.CNEWBRANCHCODE : Oldbank.COldBRANCHCODE,
            CBRANCHMICRCODE = item.CNEWBRANCHMICRCODE != Oldbank.COLDBRANCHMICRCODE ? item.CNEWBRANCHMICRCODE : Oldbank.COLDBRANCHMICRCODE,
            CIFSCCODE = item.CNEWIFSCCODE != Oldbank.COLDIFSCCODE ? item.CNEWIFSCCODE : Oldbank.COLDIFSCCODE,
            CCHEQUENAME = item.CNEWCHEQUENAME != Oldbank.COLDCHEQUENAME ? item.CNEWCHEQUENAME : Oldbank.COLDCHEQUENAME,
            CNAMEASPERRESPONCE = item.CNEWNAMEASPERRESPONCE != Oldbank.COLDNAMEASPERRESPONCE ? item.CNEWNAMEASPERRESPONCE : Oldbank.COLDNAMEASPERRESPONCE,
            INDICATION = item.CINDICATION,
            CTEMPBANKCODE = Oldbank.COLDBANKCODE,
            CTEMPBANKNAME = Oldbank.COLDBANKNAME,
            CTEMPBANKACC = Oldbank.COLDBANKACC,
            CTEMPBANKACCTYPE = Oldbank.COLDBANKACCTYPE,
            CTEMPBRANCHCODE = Oldbank.COldBRANCHCODE,
            CTEMPBRANCHMICRCODE = Oldbank.COLDBRANCHMICRCODE,
            CTEMPIFSCCODE = Oldbank.COLDIFSCCODE,
            CTEMPCHEQUENAME = Oldbank.COLDCHEQUENAME,
            CTEMPNAMEASPERRESPONCE = Oldbank.COLDNAMEASPERRESPONCE,
            ITEMPNDICATION = Oldbank.INDICATION,
            CDEFAULTBANK = item.CDEFAULTBANK,



        });
                                // One condition per editable bank field colours a cell only where
                                // the shown value differs from its CTEMP counterpart. For example,
                                // a requested IFSC code that matches the current one leaves that
                                // cell plain.
                                FormatCondition fc = new FormatCondition();
                                fc.FieldName = "CBANKNAME";
                                fc.Expression = "[CBANKNAME] != [CTEMPBANKNAME] ";
                                fc.Format = new Format { Background = Brushes.Yellow };
                                dgvBankDetails.FormatConditions.Add(fc);

                                FormatCondition fc1 = new FormatCondition();
                                fc1.FieldName = "CBANKACCTYPE";
                                fc1.Expression = "[CBANKACCTYPE] != [CTEMPBANKACCTYPE] ";
                                fc1.Format = new Format { Background = Brushes.Yellow };
                                dgvBankDetails.FormatConditions.Add(fc1);

                                FormatCondition fc2 = new FormatCondition();
                                fc2.FieldName = "CBRANCHCODE";
                                fc2.Expression = "[CBRANCHCODE] != [CTEMPBRANCHCODE] ";
                                fc2.Format = new Format { Background = Brushes.Yellow };
                                dgvBankDetails.FormatConditions.Add(fc2);

                                FormatCondition fc3 = new FormatCondition();
                                fc3.FieldName = "CBRANCHMICRCODE";
                                fc3.Expression = "[CBRANCHMICRCODE] != [CTEMPBRANCHMICRCODE] ";
                                fc3.Format = new Format { Background = Brushes.Yellow };
                                dgvBankDetails.FormatConditions.Add(fc3);

                                FormatCondition fc4 = new FormatCondition();
                                fc4.FieldName = "CIFSCCODE";
                                fc4.Expression = "[CIFSCCODE] != [CTEMPIFSCCODE] ";
                                fc4.Format = new Format { Background = Brushes.Yellow };
                                dgvBankDetails.FormatConditions.Add(fc4);

                                FormatCondition fc5 = new FormatCondition();
                                fc5.FieldName = "CCHEQUENAME";
                                fc5.Expression = "[CCHEQUENAME] != [CTEMPCHEQUENAME] ";
                                fc5.Format = new Format { Background = Brushes.Yellow };
                                dgvBankDetails.FormatConditions.Add(fc5);

                                FormatCondition fc6 = new FormatCondition();
                                fc6.FieldName = "CNAMEASPERRESPONCE";
                                fc6.Expression = "[CNAMEASPERRESPONCE] != [CTEMPNAMEASPERRESPONCE] ";
                                fc6.Format = new Format { Background = Brushes.Yellow };
                                dgvBankDetails.FormatConditions.Add(fc6);

                            }
                        }
                    }
                }
                // The grid is bound once, to a new copy of the filled list. With no requested
                // rows the grid source is left as it was.
                if (_listnewBankDetails.Count > 0) BankDetailContext = _ListBankGridDEtails.ToList();
            }
            else
            {
                // The demat list is bound directly, with no copy and no comparison against current
                // demat data.
                gridDematDetails.ItemsSource = _listnewdematdetails;
            }
        }

        /// <summary>
        /// Columns are cleared first so repeated calls do not stack duplicates. The column layout
        /// is written as pipe-separated strings that SearchBox.Generate reads position by position,
        /// for example the third header "Acc Number" pairs with field CBANKACC. An unknown grid
        /// name passes empty strings.
        /// </summary>
        private void GridColumnGenerator(string GridDetails, GridControl vGridControl)
        {
            vGridControl.Columns.Clear();
            GridColumn gc = new GridColumn();

            string vHeader = string.Empty;
            string vFieldName = string.Empty;
            string vWidth = string.Empty;
            string vType = string.Empty;
            string vAllowEdit = string.Empty;
            string vVisible = string.Empty;

            SearchBox sb = new SearchBox();

            switch (GridDetails)
            {
                case "BankGrid":
                    vHeader = "Bank Code|Bank Name|Acc Number|Bank Acc Type|Branch Name|MICR Code|IFSC Code|Cheque Print Name|Name as per response|Default Bank|Indication";
                    vFieldName = "CBANKCODE|CBANKNAME|CBANKACC|CBANKACCTYPE|CBRANCHCODE|CBRANCHMICRCODE|CIFSCCODE|CCHEQUENAME|CNAMEASPERRESPONCE|CDEFAULTBANK|INDICATION";
                    vWidth = "90|120|100|100|120|200|80|120|100|100|100|50";
                    vType = "C|C|C|C|C|C|C|C|C|C|C";
                    vAllowEdit = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    vVisible = "N|N|N|N|N|N|N|N|N|N|N";
                    break;

                case "DematGrid":
                    vHeader = "Dp Code|Dp ID|Name as per Demat|Default DP";
                    vFieldName = "CNewDpCode|CNewDpId|CNewNameAsPerDp|CDefaultDp";
                    vWidth = "90|120|280|100";
                    vType = "C|C|C|C";
                    vAllowEdit = "Y|Y|Y|Y";
                    vVisible = "N|N|N|N";
                    break;
            }

            using (sb = new SearchBox())
            {
                sb.Generate(vHeader, vFieldName, vAllowEdit, vWidth, vType, vVisible, vGridControl);
            }
        }


        /// <summary>
        /// Requests the master lookup data with arguments 32 and an empty string. Its handler reads
        /// fixed positions from the returned container list and then calls FillEkycFatca, so the
        /// lookups exist before the old/new values are resolved.
        /// </summary>
        public void FillDetails()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            _MasterProxy.getMasterDetailsAsync(32, "");
        }

        /// <summary>
        /// Despite its name it fetches the address, FATCA and basic KYC old/new values together. It
        /// is called only from the master-details handler.
        /// </summary>
        public void FillEkycFatca(REkycSC _EkycSC)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getEkycAddressDetailsCompleted += new EventHandler<getEkycAddressDetailsCompletedEventArgs>(_MasterProxy_getEkycAddressDetailsCompleted);
            _MasterProxy.getEkycAddressDetailsAsync(_EkycSC, "");
        }

        #region ReadOnly
        /// <summary>
        /// Needs FormDetailContext to hold a FormDetails already, which the mobile and email reply
        /// provides.
        /// </summary>
        public void IsReadOnly()
        {
            FormDetailContext.IsReadOnly = true;
        }
        #endregion

        //Mobile And Email Details
        private void _MasterProxy_getMobileEmailDetailsCompleted(object sender, getMobileEmailDetailsCompletedEventArgs e)
        {
            // The reply is used only when DeCompressor.ErrorHandle accepts the error and Execute
            // unpacks the result. Position 0 holds the mobile and email rows, and an empty list
            // leaves the current data context in place.
            List<ListContainer> _tmpResult = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _tmpResult))
            {
                if (_tmpResult != null)
                {
                    _listOldMobEmail = DeCompressor.Execute<List<FormDetails>>(_tmpResult[0].ListItem);
                    if (_listOldMobEmail != null && _listOldMobEmail.Count > 0)
                        FormDetailContext = _listOldMobEmail[0];
                }
            }
        }

        /// <summary>
        /// The lists are reset and both grids' columns rebuilt before the error check, so a failed
        /// call still gets fresh columns. The reply holds old bank rows at position 0, new bank
        /// rows at position 1 and demat rows at position 2.
        /// </summary>
        private void _MasterProxy_getEkycBankandDematDetailsCompleted(object sender, getEkycBankandDematDetailsCompletedEventArgs e)
        {
            List<ListContainer> _tmpResult = null;
            IsLoading = false;
            _ListBankGridDEtails = new List<REkycBankGridDetails>();
            _listnewdematdetails = new List<REkycDematDetails>();
            GridColumnGenerator("BankGrid", gridBankDetails);
            GridColumnGenerator("DematGrid", gridDematDetails);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _tmpResult))
            {
                if (_tmpResult != null)
                {
                    // The old list must be set before getGridData runs, because OLD entries are
                    // matched against it.
                    _listoldBankDetails = DeCompressor.Execute<List<REKYCBankDetails>>(_tmpResult[0].ListItem);
                    _listnewBankDetails = DeCompressor.Execute<List<REKYCBankDetails>>(_tmpResult[1].ListItem);
                    _listnewdematdetails = DeCompressor.Execute<List<REkycDematDetails>>(_tmpResult[2].ListItem);

                    //Fill Bank Grid
                    getGridData("BankGrid");
                    getGridData("DematGrid");
                }
            }

        }

        /// <summary>
        /// Unsubscribes first so later replies on the same client do not run this handler again.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            List<ListContainer> _tmpResult = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _tmpResult))
            {
                // These substring checks mirror the sections AddTab creates, and they guard access
                // to controls that would otherwise be null.
                if (_EkycSC.CREQUESTTYPE.Contains("FATCA"))
                {
                    // Country of birth reads the lookup at position 25, showing and storing the
                    // country text itself.
                    _EKYCFatca.cbcCountryBirth.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_tmpResult[25].ListItem); ;
                    _EKYCFatca.cbcCountryBirth.DisplayMember = "Ccountry";
                    _EKYCFatca.cbcCountryBirth.ValueMember = "Ccountry";
                }
                if (_EkycSC.CREQUESTTYPE.Contains("Address"))
                {
                    //Correspondance Address
                    _EKYCAddress.cbcCorrState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_tmpResult[26].ListItem); ;
                    _EKYCAddress.cbcCorrState.ValueMember = "Cstate";
                    _EKYCAddress.cbcCorrState.DisplayMember = "Cstate";

                    _lisrleCorrAddressProof = DeCompressor.Execute<List<getKraCorAddressProofSC>>(_tmpResult[29].ListItem);
                    _EKYCAddress.leCorrAddressProof.ItemsSource = _lisrleCorrAddressProof;
                    _EKYCAddress.leCorrAddressProof.DisplayMember = "CCoraddressproofdesc";
                    _EKYCAddress.leCorrAddressProof.ValueMember = "CCoraddressproofcode";

                    //Permanent Address
                    _EKYCAddress.cbcPerState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(_tmpResult[26].ListItem); ;
                    _EKYCAddress.cbcPerState.ValueMember = "Cstate";
                    _EKYCAddress.cbcPerState.DisplayMember = "Cstate";

                    _lisrleCorrAddressProof = DeCompressor.Execute<List<getKraCorAddressProofSC>>(_tmpResult[29].ListItem);
                    _EKYCAddress.lePerAddressProof.ItemsSource = _lisrleCorrAddressProof;
                    _EKYCAddress.lePerAddressProof.DisplayMember = "CCoraddressproofdesc";
                    _EKYCAddress.lePerAddressProof.ValueMember = "CCoraddressproofcode";
                }
                if (_EkycSC.CREQUESTTYPE.Contains("Basic Kyc"))
                {
                    // Gender and marital status come from the static lists. The father/spouse
                    // combo gets only its items, with no display or value member set here.
                    _BasciKYCDetails.cbcGender.ItemsSource = _static.CGender;
                    _BasciKYCDetails.cbcGender.DisplayMember = "DisplayMember";
                    _BasciKYCDetails.cbcGender.ValueMember = "CValueMember";

                    _BasciKYCDetails.cbcMarital.ItemsSource = _static.MaritalStatus;
                    _BasciKYCDetails.cbcMarital.DisplayMember = "DisplayMember";
                    _BasciKYCDetails.cbcMarital.ValueMember = "CValueMember";

                    _BasciKYCDetails.cbcFatherSpouse.ItemsSource = _static.FatherSpouseFlag;

                    List<getKraOccupationSC> _lstgetKyclookupSC = DeCompressor.Execute<List<getKraOccupationSC>>(_tmpResult[18].ListItem);

                    // Occupations are sorted by description for display, and the code is the
                    // stored value.
                    _BasciKYCDetails.leOccupation.ItemsSource = _lstgetKyclookupSC.OrderBy<getKraOccupationSC, string>((i) => i.Coccupationdesc).ToList();
                    _BasciKYCDetails.leOccupation.DisplayMember = "Coccupationdesc";
                    _BasciKYCDetails.leOccupation.ValueMember = "Coccupationcode";


                    // Residence status (position 14) and nationality (position 15) are also kept
                    // in fields so changedvalue can resolve their codes.
                    _listresidentialstatus = DeCompressor.Execute<List<getResidenceStatusSC>>(_tmpResult[14].ListItem);

                    _BasciKYCDetails.leResiStatus.ItemsSource = _listresidentialstatus;
                    _BasciKYCDetails.leResiStatus.DisplayMember = "Cresdstatusdesc";
                    _BasciKYCDetails.leResiStatus.ValueMember = "Cresdstatuscode";

                    _listNationalitylookup = DeCompressor.Execute<List<getNationilitylookupSC>>(_tmpResult[15].ListItem);

                    _BasciKYCDetails.leNationality.ItemsSource = _listNationalitylookup;
                    _BasciKYCDetails.leNationality.DisplayMember = "Cnationalitydesc";
                    _BasciKYCDetails.leNationality.ValueMember = "Cnationalitycode";
                }

            }
            // Runs even when the master-details reply failed, so the old/new values are still
            // requested, though without lookups codes are then shown raw.
            FillEkycFatca(_EkycSC);
        }

        private void _MasterProxy_getEkycAddressDetailsCompleted(object sender, getEkycAddressDetailsCompletedEventArgs e)
        {
            List<ListContainer> _tmpResult = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _tmpResult))
            {
                // Position 0 holds the current values and position 1 the requested ones. Each
                // section below compares only element 0 of each list and does nothing if either
                // list is null or empty.
                _OldDetails = DeCompressor.Execute<List<FormDetails>>(_tmpResult[0].ListItem);
                _NewDetails = DeCompressor.Execute<List<EkycAddressFatcaDetails>>(_tmpResult[1].ListItem);

                if (_EkycSC.CREQUESTTYPE.Contains("FATCA"))
                {
                    if (_OldDetails != null && _OldDetails.Count > 0 && _NewDetails != null && _NewDetails.Count > 0)
                    {
                        // Numeric and date values are turned into strings for the comparison, and
                        // the chosen string is parsed back for date editors.
                        string _TxtConvetedNetworth = changedvalue("txtNetworth", Convert.ToString(_OldDetails[0].OLDNETWORTH), Convert.ToString(_NewDetails[0].NEWNETWORTH));
                        _EKYCFatca.txtNetworth.Text = _TxtConvetedNetworth;

                        // The FATCA date editor dtdob is filled from the net worth date fields.
                        string _TxtConvetedDob = changedvalue("dtdob", Convert.ToString(_OldDetails[0].OLDNETWORTHDATE), Convert.ToString(_NewDetails[0].NEWNETWORTHDATE));
                        _EKYCFatca.dtdob.DateTime = Convert.ToDateTime(_TxtConvetedDob);

                        // These FATCA text fields are compared only when both sides are non-null.
                        // If either side is null the control keeps its previous text.
                        if (_OldDetails[0].OLDTAXIDNO != null && _NewDetails[0].NEWTAXIDNO != null)
                            _EKYCFatca.txtIdentificationNumber.Text = changedvalue("txtIdentificationNumber", _OldDetails[0].OLDTAXIDNO, _NewDetails[0].NEWTAXIDNO);

                        if (_OldDetails[0].OLDBITRTHCOUNTRY != null && _NewDetails[0].NEWBITRTHCOUNTRY != null)
                            _EKYCFatca.cbcCountryBirth.Text = changedvalue("cbcCountryBirth", _OldDetails[0].OLDBITRTHCOUNTRY, _NewDetails[0].NEWBITRTHCOUNTRY);

                        if (_OldDetails[0].OLDBIETHSTATE != null && _NewDetails[0].NEWBIETHSTATE != null)
                            _EKYCFatca.txtCityOfBirth.Text = changedvalue("txtCityOfBirth", _OldDetails[0].OLDBIETHSTATE, _NewDetails[0].NEWBIETHSTATE);

                        if (_OldDetails[0].OLDBIETHPLACE != null && _NewDetails[0].NEWBIETHPLACE != null)
                            _EKYCFatca.txtPlaceofBirth.Text = changedvalue("txtPlaceofBirth", _OldDetails[0].OLDBIETHPLACE, _NewDetails[0].NEWBIETHPLACE);
                    }
                }

                if (_EkycSC.CREQUESTTYPE.Contains("Address"))
                {
                    if (_OldDetails != null && _OldDetails.Count > 0 && _NewDetails != null && _NewDetails.Count > 0)
                    {
                        // Address fields are compared without null guards, and the control names
                        // passed match the field names so changedvalue can find and colour them.
                        _EKYCAddress.txtCorrAdd1.Text = changedvalue("txtCorrAdd1", _OldDetails[0].OldCCORRADDLINE1, _NewDetails[0].NewCCORRADDLINE1);

                        _EKYCAddress.txtCorrAdd2.Text = changedvalue("txtCorrAdd2", _OldDetails[0].OldCCORRADDLINE2, _NewDetails[0].NewCCORRADDLINE2);

                        _EKYCAddress.txtCorrAdd3.Text = changedvalue("txtCorrAdd3", _OldDetails[0].OldCCORRADDLINE3, _NewDetails[0].NewCCORRADDLINE3);

                        _EKYCAddress.txtCorrCountry.Text = changedvalue("txtCorrCountry", _OldDetails[0].OldCORRCOUNTRY, _NewDetails[0].NewCORRCOUNTRY);

                        _EKYCAddress.cbcCorrState.Text = changedvalue("cbcCorrState", _OldDetails[0].OldCORRSTATE, _NewDetails[0].NewCORRSTATE);

                        _EKYCAddress.txtCorrCity.Text = changedvalue("txtCorrCity", _OldDetails[0].OldCORRCITY, _NewDetails[0].NewCORRCITY);

                        _EKYCAddress.txtCorrPin.Text = changedvalue("txtCorrPin", Convert.ToString(_OldDetails[0].OldCORRPIN), Convert.ToString(_NewDetails[0].NewCORRPIN));

                        // For the proof lookups changedvalue returns the description for a changed
                        // code, while an unchanged code is shown as the code itself.
                        _EKYCAddress.leCorrAddressProof.Text = changedvalue("leCorrAddressProof", _OldDetails[0].OldCORRADDPROOFCODE, _NewDetails[0].NewCORRADDPROOFCODE);

                        _EKYCAddress.txtCorrAddProofId.Text = changedvalue("txtCorrAddProofId", _OldDetails[0].OldCORRADDPROOFID, _NewDetails[0].NewCORRADDPROOFID);

                        // Issue and expiry dates follow the same round trip: convert to string,
                        // compare, then Convert.ToDateTime on the chosen text.
                        string tConvetedtxtdtpro = changedvalue("dtCorrProofIssue", Convert.ToString(_OldDetails[0].OldCORRADDPROOFISSUEDT), Convert.ToString(_NewDetails[0].NewCORRADDPROOFISSUEDT));
                        _EKYCAddress.dtCorrProofIssue.DateTime = Convert.ToDateTime(tConvetedtxtdtpro);

                        string _TxtConvetedtxtcorrproexp = changedvalue("dtCorrProofExpiry", Convert.ToString(_OldDetails[0].OldCORRADDPROOFEXPDT), Convert.ToString(_NewDetails[0].NewCORRADDPROOFEXPDT));
                        _EKYCAddress.dtCorrProofExpiry.DateTime = Convert.ToDateTime(_TxtConvetedtxtcorrproexp);

                        _EKYCAddress.txtPerAdd1.Text = changedvalue("txtPerAdd1", _OldDetails[0].OldPERADDLINE1, _NewDetails[0].NewPERADDLINE1);

                        _EKYCAddress.txtPerAdd2.Text = changedvalue("txtPerAdd2", _OldDetails[0].OldPERADDLINE2, _NewDetails[0].NewPERADDLINE2);

                        _EKYCAddress.txtPerAdd3.Text = changedvalue("txtPerAdd3", _OldDetails[0].OldPERADDLINE3, _NewDetails[0].NewPERADDLINE3);

                        _EKYCAddress.txtPerCountry.Text = changedvalue("txtPerCountry", _OldDetails[0].OldPERCOUNTRY, _NewDetails[0].NewPERCOUNTRY);

                        _EKYCAddress.cbcPerState.Text = changedvalue("cbcPerState", _OldDetails[0].OldPERSTATE, _NewDetails[0].NewPERSTATE);

                        _EKYCAddress.txtPerCity.Text = changedvalue("txtPerCity", _OldDetails[0].OldPERCITY, _NewDetails[0].NewPERCITY);

                        _EKYCAddress.txtPerPin.Text = changedvalue("txtPerPin", Convert.ToString(_OldDetails[0].OldPERPIN), Convert.ToString(_NewDetails[0].NewPERPIN));

                        _EKYCAddress.lePerAddressProof.Text = changedvalue("lePerAddressProof", _OldDetails[0].OldPERADDPROOFCODE, _NewDetails[0].NewPERADDPROOFCODE);

                        _EKYCAddress.txtPerAddProofId.Text = changedvalue("txtPerAddProofId", _OldDetails[0].OldPERADDPROOFID, _NewDetails[0].NewPERADDPROOFID);

                        string _TxtConvetedtxtperprodt = changedvalue("dtPerProofIssue", Convert.ToString(_OldDetails[0].OldPERADDPROOFISSUEDT), Convert.ToString(_NewDetails[0].NewPERADDPROOFISSUEDT));
                        _EKYCAddress.dtPerProofIssue.DateTime = Convert.ToDateTime(_TxtConvetedtxtperprodt);

                        string _TxtConvetedtxtperproexp = changedvalue("dtPerProofExpiry", _OldDetails[0].OldPERADDPROOFEXPDT.ToString(), _NewDetails[0].NewPERADDPROOFEXPDT.ToString());
                        _EKYCAddress.dtPerProofExpiry.DateTime = Convert.ToDateTime(_TxtConvetedtxtperproexp);
                    }
                }

                //BasicDetails

                if (_EkycSC.CREQUESTTYPE.Contains("Basic Kyc"))
                {
                    if (_OldDetails != null && _OldDetails.Count > 0 && _NewDetails != null && _NewDetails.Count > 0)
                    {
                        // The name box is filled from the client code fields as they stand.
                        _BasciKYCDetails.txtName.Text = changedvalue("txtName", _OldDetails[0].CCLIENTCODE, _NewDetails[0].NEWCCLIENTCODE);

                        _BasciKYCDetails.leOccupation.Text = changedvalue("leOccupation", _OldDetails[0].OLDOCCUPATION, _NewDetails[0].NEWOCCUPATION);

                        _BasciKYCDetails.txtOccupation.Text = changedvalue("txtOccupation", _OldDetails[0].OLDOTHEROCCUPATION, _NewDetails[0].NEWOTHEROCCUPATION);

                        _BasciKYCDetails.leResiStatus.Text = changedvalue("leResiStatus", _OldDetails[0].OLDRESIDENTIALSTATUS, _NewDetails[0].NEWRESIDENTIALSTATUS);

                        string _TxtConvetedanIncome = changedvalue("txtAnnualIncome", Convert.ToString(_OldDetails[0].OLDANNUALINCOME), Convert.ToString(_NewDetails[0].NEWANNUALINCOME));
                        _BasciKYCDetails.txtAnnualIncome.Text = _TxtConvetedanIncome;

                        _BasciKYCDetails.cbcFatherSpouse.Text = changedvalue("cbcFatherSpouse", _OldDetails[0].OLDFATHERSPOUSE, _NewDetails[0].NEWFATHERSPOUSE);

                        _BasciKYCDetails.cbcPreFix.Text = changedvalue("cbcPreFix", _OldDetails[0].OLDFATHERSPOUSEPREFIX, _NewDetails[0].NEWFATHERSPOUSEPREFIX);

                        _BasciKYCDetails.txtfathername.Text = changedvalue("txtfathername", _OldDetails[0].OLDFATHERSPOUSENAME, _NewDetails[0].NEWFATHERSPOUSENAME);

                        _BasciKYCDetails.cboPreFix.Text = changedvalue("cboPreFix", _OldDetails[0].OLDMOTHERPREFIX, _NewDetails[0].NEWMOTHERPREFIX);

                        _BasciKYCDetails.txtmothername.Text = changedvalue("txtmothername", _OldDetails[0].OLDMOEHTERNAME, _NewDetails[0].NEWMOEHTERNAME);

                        // Nationality is the only lookup resolved to a description in both the
                        // changed and the unchanged case.
                        _BasciKYCDetails.leNationality.Text = changedvalue("leNationality", _OldDetails[0].OLDNATIONALITY, _NewDetails[0].NEWNATIONALITY);

                        _BasciKYCDetails.txtOtherNationality.Text = changedvalue("txtOtherNationality", _OldDetails[0].OLDOTHERNATIONALITY, _NewDetails[0].NEWOTHERNATIONALITY);

                        _BasciKYCDetails.cbcGender.Text = changedvalue("cbcGender", _OldDetails[0].OLDOTHERGENDER, _NewDetails[0].NEWOTHERGENDER);

                        _BasciKYCDetails.cbcMarital.Text = changedvalue("cbcMarital", _OldDetails[0].OLDMARITALSTATUS, _NewDetails[0].NEWMARITALSTATUS);
                    }
                }
            }
        }

        #endregion


        #region IBaseControl Implementation
        /// <summary>
        /// Returns the text a control should show. When old and new differ it takes the requested
        /// value, resolves lookup codes to descriptions and paints every matching named control
        /// yellow. When they are equal it returns the old value, resolving only nationality. For
        /// example, txtCorrCity with old "A" and new "B" returns "B" and colours txtCorrCity, while
        /// old "A" and new "A" returns "A" and leaves it alone.
        /// </summary>
        public string changedvalue(string controlname, string Oldadd, string Newadd)
        {
            string Currentadd = string.Empty;

            // The comparison is ordinal string equality, so values that differ only in case or
            // spacing count as changed. A null on one side and text on the other also counts as a
            // change.
            if (Oldadd != Newadd)
            {
                // Lookup fields hold codes but show descriptions. A requested code that is not
                // present in the matching list is shown as it is.
                if (controlname == "leCorrAddressProof" || controlname == "lePerAddressProof")
                {
                    // Both proof lookups resolve against the single stored proof list, and the
                    // first matching description wins.
                    List<string> Selectedadd = _lisrleCorrAddressProof.Where(c => c.CCoraddressproofcode == Newadd).Select(c => c.CCoraddressproofdesc).ToList();
                    Currentadd = Selectedadd.Count > 0 ? Selectedadd[0] : Newadd;
                }
                else if (controlname == "leNationality")
                {
                    List<string> Selectedadd = _listNationalitylookup.Where(c => c.Cnationalitycode == Newadd).Select(c => c.Cnationalitydesc).ToList();
                    Currentadd = Selectedadd.Count > 0 ? Selectedadd[0] : Newadd;
                }
                else if (controlname == "leResiStatus")
                {
                    List<string> Selectedadd = _listresidentialstatus.Where(c => c.Cresdstatuscode == Newadd).Select(c => c.Cresdstatusdesc).ToList();
                    Currentadd = Selectedadd.Count > 0 ? Selectedadd[0] : Newadd;
                }
                else
                {
                    Currentadd = Newadd;
                }

                // Each of the three control types is searched from this form down, and any control
                // whose Name equals controlname is painted. Controls of other types with that name
                // stay plain.
                foreach (TextEdit myControl1 in FindVisualChildren<TextEdit>(this))
                {
                    if (myControl1.Name == controlname)
                        myControl1.Background = new SolidColorBrush(Colors.Yellow);
                }
                foreach (MyComboBoxEdit myControl1 in FindVisualChildren<MyComboBoxEdit>(this))
                {
                    if (myControl1.Name == controlname)
                        myControl1.Background = new SolidColorBrush(Colors.Yellow);
                }

                foreach (MyLookUpEdit myControl1 in FindVisualChildren<MyLookUpEdit>(this))
                {
                    if (myControl1.Name == controlname)
                    {
                        myControl1.Background = new SolidColorBrush(Colors.Yellow);
                    }
                }
            }
            else
            {
                if (controlname == "leNationality")
                {
                    List<string> Selectedadd = _listNationalitylookup.Where(c => c.Cnationalitycode == Oldadd).Select(c => c.Cnationalitydesc).ToList();
                    Currentadd = Selectedadd.Count > 0 ? Selectedadd[0] : Oldadd;
                }
                else
                    Currentadd = Oldadd;
            }
            return Currentadd;
        }

        public string GetTitle()
        {
            return "Form Detail";
        }

        public void Dispose()
        {
        }

        /// <summary>
        /// Returns null, so no control gets default focus from this form.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        /// <summary>
        /// Walks the logical tree, not the visual tree, depth-first with a parent before its
        /// children, and yields the root itself if it matches. A null root yields nothing.
        /// Template-generated parts that are not logical children are never reached.
        /// </summary>
        public static IEnumerable<T> FindVisualChildren<T>(DependencyObject depObj) where T : DependencyObject
        {
            if (depObj != null)
            {
                if (depObj is T) { yield return (depObj as T); }

                foreach (DependencyObject childObject in LogicalTreeHelper.GetChildren(depObj).OfType<DependencyObject>())
                {
                    foreach (T child in FindVisualChildren<T>(childObject))
                    {
                        yield return child;
                    }
                }
            }
        }
    }
}
