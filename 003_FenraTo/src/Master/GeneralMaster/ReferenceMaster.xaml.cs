/*
 * Runs a DevExpress WPF editor screen for reference master records. It loads records and lookup
 * lists from the master service asynchronously, shows one record at a time through a pager, and
 * sends inserts, updates and deletes back through the same service. The crud toolbar callbacks set
 * CurrCRUDState and then call the button handlers, and that state later decides what the save
 * completion and the tax-reason handlers do. Every record load goes through FillData, whose
 * user-state string (Normal, GetRecord, Search, Browse, Excel) tells
 * mClient_GetReferenceMasterCompleted whether to show one record, fill the code lookup, fill the
 * browse tab or export to Excel. The current record is the DataContext of LayoutRoot, exposed as
 * RefMaster, so bound controls work on it directly.
 */
using System;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Printing;
using DevExpress.Mvvm.Native;
using TalteTra;
using System.Windows;
using FenraTo;
using FenraTo.MasterProxy;
using System.Linq;
using DevExpress.Xpf.Editors.Validation;
using System.Collections.Generic;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Editors;
using AppControls;
using Model;
using DevExpress.Xpf.Grid;

namespace FenraTo.Master.GeneralMaster
{
    public partial class ReferenceMaster : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// One-based position of the shown record. The pager, the browse grid and the code lookup
        /// set it, and a delete resets it to 0. In Search and Browse mode it picks which row of the
        /// returned list to show.
        /// </summary>
        private Nullable<Int32> CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count, set from the service's vCount only on a Normal load. btnExcel_Click
        /// refuses to export while it is still 0.
        /// </summary>
        private Int32 MaxRecordNumber = 0;

        private String lcFirmumber = String.Empty;
        private String lcFinancialYear = String.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the crud Add, Edit and Delete callbacks
        /// before their handlers run. Save passes it to the service, and the save completion uses
        /// it to choose between starting a new blank record and reloading the edited one.
        /// </summary>
        private String CurrCRUDState = String.Empty;
        private String sRepHdr = String.Empty;
        private String lcStr = String.Empty;
        private String lo_MsgStr = String.Empty; 

        /// <summary>
        /// Reads lcLicVal, whose value switches the UID mask in the constructor and the
        /// proof-document handling in btnSave_Click.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Recreated by every request method. Dispose aborts whichever instance it refers to last
        /// and detaches the named handlers from it.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Browse tab grid. CrudCall creates a first instance, btnBrws_Click replaces it when no
        /// browse tab is open, and btnExcel_Click also exports through it.
        /// </summary>
        MyBrowseWindow lo_BrwsGrid = null;

        List<modGender> GenderCode = null;

        List<modMaritialstatus> MaritialStatus = null;

        List<modNationality> Nationality = null;

        /// <summary>
        /// State list, typed as modNationality and filled by the GenerateRefStateList reply for
        /// both state combos.
        /// </summary>
        List<modNationality> State = null;

        List<modResidentialStatus> ResidentialStatus = null;

        /// <summary>
        /// Fixed list of five address types built in FillDetails; only the code and description
        /// fields of each entry are set.
        /// </summary>
        List<getReferenceMaster> lstAddressType = null;

        List<modUBOMaster> lstUBOMaster = null;
        List<modCountryMaster> lstCountryMaster = null;
        /// <summary>
        /// Country list without the entry named India, used only for the other-nationality combo.
        /// </summary>
        List<modCountryMaster> lstOtherCountry = null;

        List<tbllds> lstShortcutInfo = null;

        List<getReasonMaster> lstReasonMaster = null;
        
        /// <summary>
        /// Record being edited. btnEdit_Click points it at the current RefMaster object.
        /// </summary>
        private getReferenceMaster _Temp = null;

        /// <summary>
        /// Firm number, financial year and code gathered in btnDelete_Click, used to fill those
        /// fields on RefMaster when they are blank.
        /// </summary>
        private getReferenceMaster vIntroducerParam = null;

        /// <summary>
        /// Row taken from the browse grid when a row is opened.
        /// </summary>
        private getReferenceMaster Temp = null;


        /// <summary>
        /// Latest list returned by GetReferenceMaster. The code lookup and the browse grid are
        /// bound to this same list.
        /// </summary>
        List<getReferenceMaster> lo_ReferenceList = null;
        /// <summary>
        /// Blank read-only record shown while a reply is processed. It stays on screen if the reply
        /// fails or is empty.
        /// </summary>
        getReferenceMaster _loReferenceList = null;

        /// <summary>
        /// Containers unpacked from the GetReferenceMaster reply, in the order record list, gender,
        /// marital status, nationality and residential status.
        /// </summary>
        List<ListContainer> lo = null; 

        public getReferenceMaster RefMaster
        {
            // The record lives in LayoutRoot's DataContext. Reading it before anything is
            // assigned, or after a non-getReferenceMaster value is set, returns null.
            get { return (LayoutRoot as FrameworkElement).DataContext as getReferenceMaster; }
            // The setter clears DataContext before assigning. This way bindings refresh even when
            // the same object is set again, as btnEdit_Click does after changing its fields.
            set
            {
                (LayoutRoot as FrameworkElement).DataContext = null;
                (LayoutRoot as FrameworkElement).DataContext = value;
            }
        }

        #endregion Declaration

        #region Initialization

        /// <summary>
        /// The order matters here. CrudCall wires the toolbar and starts the first Normal load, the
        /// shortcut grid is filled, the UID mask is chosen, and then FillDetails requests the other
        /// lookup lists.
        /// </summary>
        public ReferenceMaster()
        {
            // Only one instance of this screen is allowed open.
            AllowMultipleInstance = false;
            InitializeComponent();
            CrudCall();
            ShortCutBind();

            // For every license value except the one in this literal, the UID box takes at most 12
            // digits through a regex mask.
            if (app.lcLicVal != "DRAMENO-000001")
            {
                txtUID.MaskType = MaskType.RegEx;

                txtUID.Mask = @"\d{0,12}";
                txtUID.DisplayFormatString = "n";
            }

            FillDetails();

        }
        #endregion Initialization

        #region Crud Functionality

        /// <summary>
        /// Connects each crud toolbar action to a handler. Every callback returns true, so the
        /// toolbar never sees a failure from them; failures are handled inside the handlers through
        /// CancelTransaction.
        /// </summary>
        private void CrudCall()
        {
            _CurrCRUDControl = crud;

            lo_BrwsGrid = new MyBrowseWindow(); 

            // The state is set before the handler runs, because the save path and the tax-reason
            // popups read it later.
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

            // Save does not change CurrCRUDState, so the insert or update state set by Add or Edit
            // carries through to the save completion.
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

            // Required-field check run by the toolbar. It is separate from the Validation method
            // that btnSave_Click calls.
            crud.ValidateFunc = Validate;

            // Cancel throws away the edit by reloading from the service in Normal mode.
            crud.CancelFunc = () =>
            {
                FillData(null, false, "", "Normal", true);
                return true;
            };

            // The busy flag is set and the first Normal load is started here, so the pager count
            // and role buttons come from this first reply.
            this.IsLoading = true;
            FillData(null, false, "", "Normal", true);
        }

        /// <summary>
        /// Shows the shortcut key information
        /// </summary>
        private void InfoClick()
        {
            // Turns on the shortcut-key panel filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        #endregion Crud Functionality

        #region ShortCut

        /// <summary>
        /// Builds the rows of the shortcut-key help grid from fixed text.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            // Only the Add, Edit and Delete rows carry a fourth string; the other rows leave STr4
            // unset.
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "REFERENCEMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "REFERENCEMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "REFERENCEMASTERDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #endregion ShortCut

        #region Functions

        List<getReferenceMaster> lstDesignation = null; 

        /// <summary>
        /// Starts four lookup requests on one fresh client. Their replies can come back in any
        /// order, and each completion handler detaches itself after it runs. The address-type and
        /// tax-reason lists are built locally and need no service call.
        /// </summary>
        private void FillDetails()
        {
            // Reusing one client for four calls means mClient points at this instance until the
            // next request method replaces it.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetOccupationCompleted += new EventHandler<FenraTo.MasterProxy.GetOccupationCompletedEventArgs>(mClient_GetOccupationCompleted);
            mClient.GetOccupationAsync();

            mClient.GetAddProofCompleted += new EventHandler<GetAddProofCompletedEventArgs>(mClient_GetAddProofCompleted);
            mClient.GetAddProofAsync();

            mClient.GetFatcaMastersCompleted += new EventHandler<GetFatcaMastersCompletedEventArgs>(mClient_GetFatcaMastersCompleted);
            mClient.GetFatcaMastersAsync();

            mClient.GetDesignationCompleted += new EventHandler<GetDesignationCompletedEventArgs>(mClient_GetDesignationCompleted);
            mClient.GetDesignationAsync();

            lstAddressType = new List<getReferenceMaster>();

            lstAddressType.Add(new getReferenceMaster { cAddressType = "1", cAddresstypedesc = "Residential Or Business" });
            lstAddressType.Add(new getReferenceMaster { cAddressType = "2", cAddresstypedesc = "Residential" });
            lstAddressType.Add(new getReferenceMaster { cAddressType = "3", cAddresstypedesc = "Business" });
            lstAddressType.Add(new getReferenceMaster { cAddressType = "4", cAddresstypedesc = "Registered Office" });
            lstAddressType.Add(new getReferenceMaster { cAddressType = "5", cAddresstypedesc = "Unspecified" });

            cboAddressType.ItemsSource = lstAddressType;

            lstReasonMaster = new List<getReasonMaster>();

            // Reason codes A, B and C. Choosing "B" makes the matching remark box editable and, in
            // Validation, required.
            lstReasonMaster.Add(new getReasonMaster { cReasonCode = "A", cReasonName = "The country where the controlling person is liable to pay tax does not issue TINs to its residents" });
            lstReasonMaster.Add(new getReasonMaster { cReasonCode = "B", cReasonName = "The Account Holder is otherwise unable to obtain a TIN or equivalent number (Please explain why you are unable to obtain a TIN in the below table if you have selected this reason)" });
            lstReasonMaster.Add(new getReasonMaster { cReasonCode = "C", cReasonName = "No TIN is required. (Note: Only select this reason if the authorities of the country of residence for tax purposes entered below do not require the TIN to be disclosed)" });

            // All five reason lookups share one list instance.
            lePayReason1.ItemsSource = lstReasonMaster;
            lePayReason2.ItemsSource = lstReasonMaster;
            lePayReason3.ItemsSource = lstReasonMaster;
            lePayReason4.ItemsSource = lstReasonMaster;
            lePayReason5.ItemsSource = lstReasonMaster; 
        }

        #endregion Functions

        #region Validations

        /// <summary>
        /// Other nationality and tax pay remark validation
        /// </summary>
        /// <returns>true if data is ok</returns>
        private Boolean Validation()
        {
            // The other-nationality combo must have a value when the nationality text is exactly
            // "Other".
            if (cboNationality.Text == "Other" && cboOtherNationality.Text == string.Empty)
            {
                MessageHelper.Show("Select the country for other nationality", "Reference Master");
                return false;
            }
            else if (lePayReason1.Text == "B" && string.IsNullOrWhiteSpace(ctxtpayremark1.Text))
            {
                // The message helper also gets the remark box, presumably so focus can go to it.
                // The same pattern repeats for reasons 2 to 5.
                MessageHelper.Show("Please specify Remark in Tax Pay Remark 1", "Reference Master", ctxtpayremark1);
                return false;
            }
            else if (lePayReason2.Text == "B" && string.IsNullOrWhiteSpace(ctxtpayremark2.Text))
            {
                MessageHelper.Show("Please specify Remark in Tax Pay Remark 2", "Reference Master", ctxtpayremark2);
                return false;
            }
            else if (lePayReason3.Text == "B" && string.IsNullOrWhiteSpace(ctxtpayremark3.Text))
            {
                MessageHelper.Show("Please specify Remark in Tax Pay Remark 3", "Reference Master", ctxtpayremark3);
                return false;
            }
            else if (lePayReason4.Text == "B" && string.IsNullOrWhiteSpace(ctxtpayremark4.Text))
            {
                MessageHelper.Show("Please specify Remark in Tax Pay Remark 4", "Reference Master", ctxtpayremark4);
                return false;
            }
            else if (lePayReason5.Text == "B" && string.IsNullOrWhiteSpace(ctxtpayremark5.Text))
            {
                MessageHelper.Show("Please specify Remark in Tax Pay Remark 5", "Reference Master", ctxtpayremark5);
                return false;
            }
            else
                return true;
        }


        #endregion Validations

        #region UserDefinedFunctions

        /// <summary>
        /// Focus is moved through the dispatcher, so it runs after the current layout and input
        /// work has finished.
        /// </summary>
        public void AddRecord()
        {
            Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }

        /// <summary>
        /// Description :Generate BrowsSetup
        /// </summary>
        private void GenerateBrowseWindow()
        {
            // Sets up the browse grid from five parallel arrays of 26 entries each. Entry n of
            // every array describes the same column, so adding or moving a column means changing
            // all five arrays at the same position.
            lo_BrwsGrid.SearchTitle = "Browse Reference Master";
            lo_BrwsGrid.GridView.ShowGroupPanel = false;

            // Header captions, matched by position to the field names passed to SetFieldName
            // below.
            lo_BrwsGrid.SetFieldHeader("Reference Code", "Reference Name", "Name as Per Pan", "Designation", "Address Line (1)", "Address Line (2)",
                                        "Address Line (3)", "Occupation", "Other Occupation", "Address Proof", "Address Proof Doc", "City",
                                        "Pincode", "Country", "State", "Pan No.", "Telephone (1)", "Telephone (2)", "Email ID", "Unique ID",
                                        "Director ID", "UID Enrolment No.", "Sr.No.", "Rel ID", "Reference ID", "ISD/STD");

            lo_BrwsGrid.SetColumnWidth("120", "300", "120", "120", "300", "300",
                                        "300", "200", "200", "200", "300", "200",
                                        "100", "150", "120", "120", "120", "120",
                                        "300", "80", "80", "100", "70", "80", "70", "80");

            // Column 23 is NROWNUMBER. Its value goes back into CurrentRecordNumber when a grid
            // row is opened.
            lo_BrwsGrid.SetFieldName("CCODE", "CNAME", "CNAMEASPERPAN", "CDESIGNATION", "CADDRESS1", "CADDRESS2",
                                      "CADDRESS3", "COCCUPATIONDESC", "COTHEROCCUPATION", "CMAINADDPROOFDESC", "CAGEPROOF", "CCITY",
                                      "NPINCODE", "CCOUNTRY", "CSTATE", "CPANNO", "CTELEPHONE1", "CTELEPHONE2", "CEMAILID", "CUNIQUEID",
                                      "CDIRECTORID", "CUNIENROLID", "NROWNUMBER", "crelid", "CREFERENCEID", "CSTDISDCODE");

            // Only the 23rd column, Sr.No. (NROWNUMBER), is hidden; all other columns are visible.
            lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y",
                                        "Y", "Y", "Y", "Y", "Y", "Y",
                                        "Y", "Y", "Y", "Y", "Y", "Y",
                                        "Y", "Y", "Y", "Y", "N", "Y", "Y", "Y");

            // No column shows a summary.
            lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N",
                                        "N", "N", "N", "N", "N", "N",
                                        "N", "N", "N", "N", "N", "N",
                                        "N", "N", "N", "N", "N", "N", "N", "N");

            // Every column is typed "C" except pincode and both telephone columns ("NF") and the
            // row number ("NR").
            lo_BrwsGrid.SetDataType("C", "C", "C", "C", "C", "C",
                                    "C", "C", "C", "C", "C", "C",
                                    "NF", "C", "C", "C", "NF", "NF",
                                    "C", "C", "C", "C", "NR", "C", "C", "C");
        }

        /// <summary>
        /// Generates Brows and Printable Excel file
        /// </summary>
        public void GenerateExcelFile()
        {
            // Exports whatever the browse grid currently shows. The Excel path of
            // mClient_GetReferenceMasterCompleted calls it after filling the grid with all
            // records.
            if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;

                sRepHdr = "Reference Master For Financial Year : " + CurrentCompany.FinancialYear;

                // The export helper returns a message string. Only a non-blank result is shown to
                // the user.
                lcStr = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "ReferenceMaster", "ReferenceMaster",
                                                        sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion, 0, null);

                if (!String.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export to Excel", MsgBoxBtnType.Ok);
                }

                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }

        }

        /// <summary>
        /// Generate Form Display Data
        /// </summary>
        public void FillData(Nullable<Int32> cRecordNumber, Boolean cAllRecords,
                                             String cFamilyCode, String cUserState, Boolean IsLoadCountry=false)
        {
            // Search mode swaps the code text box for the code lookup. Every other mode shows the
            // text box and hides the lookup.
            if (cUserState == "Search")
            {
                txtCode.Visibility = Visibility.Collapsed;
                lkpCode.Visibility = Visibility.Visible;
            }
            else 
            {
                txtCode.Visibility = Visibility.Visible;
                lkpCode.Visibility = Visibility.Collapsed;
            }

            this.IsLoading = true;
            // The pager is switched back on because btnAddClick and btnEdit_Click turn it off.
            myPager.IsEnabled = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetReferenceMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetReferenceMasterCompletedEventArgs>(mClient_GetReferenceMasterCompleted);
            // cAllRecords is true for Search, Browse and Excel, and false for Normal and
            // GetRecord. The user-state string is echoed back in e.UserState, which tells the
            // completion handler what to do with the rows.
            mClient.GetReferenceMasterAsync(cRecordNumber, cAllRecords, cFamilyCode, cUserState);
        }

        /// <summary>
        /// Handles every GetReferenceMaster reply. It first resets the form to a blank read-only
        /// record, then unpacks the container list and binds the four lookup lists. Only if at
        /// least one record came back does it show a record and carry out the mode-specific step.
        /// </summary>
        void mClient_GetReferenceMasterCompleted(object sender, GetReferenceMasterCompletedEventArgs e)
        {
            this.IsLoading = false;

            lo_ReferenceList = null;

            // The placeholder is set before error checks, so a failed reply leaves an empty
            // read-only form on screen.
            _loReferenceList = new getReferenceMaster();
            _loReferenceList.ReadOnly = true;
            RefMaster = _loReferenceList;

            GenderCode = new List<modGender>();
            MaritialStatus = new List<modMaritialstatus>();
            Nationality = new List<modNationality>();
            ResidentialStatus = new List<modResidentialStatus>();
            lo = new List<ListContainer>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // The container indexes 0 to 4 must match the order in which the service packs
                // them.
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lo))
                {
                    lo_ReferenceList = DeCompressor.Execute<List<getReferenceMaster>>(lo[0].ListItem);
                    GenderCode = DeCompressor.Execute<List<modGender>>(lo[1].ListItem);
                    MaritialStatus = DeCompressor.Execute<List<modMaritialstatus>>(lo[2].ListItem);
                    Nationality = DeCompressor.Execute<List<modNationality>>(lo[3].ListItem);
                    ResidentialStatus = DeCompressor.Execute<List<modResidentialStatus>>(lo[4].ListItem);

                    cboGender.ItemsSource = GenderCode;
                    cboMarriedUnMarried.ItemsSource = MaritialStatus;
                    cboNationality.ItemsSource = Nationality;
                    cboResidentialstatus.ItemsSource = ResidentialStatus;

                    if (lo_ReferenceList.Count > 0)
                    {
                        // Enables or disables toolbar buttons according to the role information
                        // sent with the reply.
                        Helper.RoleButton(crud, e.RoleButton);

                        Int32 i;

                        // Search and Browse return all records, so the shown row is
                        // CurrentRecordNumber minus one. For example, record 5 gives index 4, and
                        // a reset value of 0 gives index 0. Normal and GetRecord show the first
                        // returned row.
                        if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                            i = CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1;
                        else
                            i = 0;


                        // For proof id "31", a masked copy of the proof document is built for
                        // display. A 12-character value "123456789012" becomes "12" padded to
                        // "12******" plus its characters 9 to 12 "9012", giving "12******9012". A
                        // null or empty value gives a single space, and any other length is shown
                        // unmasked. This is applied to the first returned row only.
                        if (lo_ReferenceList[0].CMAINADDPROOFID == "31")
                        {
                            lo_ReferenceList[0].cMaskedproofdoc = string.IsNullOrEmpty(lo_ReferenceList[0].CAGEPROOF) ? " " : lo_ReferenceList[0].CAGEPROOF.Trim().Length == 12 ? lo_ReferenceList[0].CAGEPROOF.Substring(0, 2).PadRight(8, '*') + lo_ReferenceList[0].CAGEPROOF.Substring(8, 4) : lo_ReferenceList[0].CAGEPROOF;
                        }

                        // The three check boxes are not bound to the record; they are set here
                        // from the "Y"/"N" flags and written back in btnSave_Click.
                        RefMaster = lo_ReferenceList[i];
                        cchkisdirector.IsChecked = (RefMaster.cDirector == "Y") ? true : false;
                        cchkAuthorised.IsChecked = (RefMaster.cAuthorizesign == "Y") ? true : false;
                        cchkUBO.IsChecked = (RefMaster.cIsUBO == "Y") ? true : false;
                        Dispatcher.BeginInvoke(() =>
                        {
                            txtCode.Focus();
                        });

                        // Only a Normal load resets the pager range, so GetRecord, Search and
                        // Browse replies keep the existing record count.
                        if (e.UserState.Equals("Normal"))
                        {
                            MaxRecordNumber = e.vCount;
                            myPager.InitializePager(MaxRecordNumber);
                        }

                        // The lookup is bound to the full list and preselects the same row index i
                        // shown in the form.
                        if (e.UserState.Equals("Search"))
                        {
                            lkpCode.IsReadOnly = false;
                            lkpCode.ItemsSource = lo_ReferenceList;
                            lkpCode.SelectedIndex = i;

                            Dispatcher.BeginInvoke(() =>
                            {
                                lkpCode.Focus();
                            });
                        }

                        // Browse and Excel both fill the grid and focus row i. Excel then exports
                        // right away, while Browse opens the grid in a new tab.
                        if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                        {
                            lo_BrwsGrid.ItemsSource = lo_ReferenceList;

                            lo_BrwsGrid.GridControl.View.FocusedRowHandle = i;

                            Dispatcher.BeginInvoke(() =>
                            {
                                lo_BrwsGrid.GridControl.Focus();
                            });

                            if (e.UserState.Equals("Excel"))
                            {
                                GenerateExcelFile();
                            }
                            else
                                AddTabItem(lo_BrwsGrid, string.Format("{0}-Browse Window", TitleHint));
                        }

                    }
                    else
                    {
                        // When no records come back, the form returns to text-box mode and the
                        // occupation, address-proof and designation combos are disabled.
                        MessageHelper.Show("No data found for selected criteria");
                        txtCode.Visibility = Visibility.Visible;
                        lkpCode.Visibility = Visibility.Collapsed;
                        cbopOccupation.IsEnabled = false;
                        cboAddproof.IsEnabled = false;
                        cboDesignation.IsEnabled = false;

                        // An empty Browse reply closes the grid window that btnBrws_Click
                        // prepared.
                        if (e.UserState.Equals("Browse"))
                            lo_BrwsGrid.Close();

                    }


                }
            }
        }

        /// <summary>
        /// Fills both state combos from the state list reply, then detaches itself so the next
        /// GenerateStateList does not run it twice on this client.
        /// </summary>
        void mClient_GenerateRefStateListCompleted(object sender, GenerateRefStateListCompletedEventArgs e)
        {
            this.IsLoading = false;

            mClient.GenerateRefStateListCompleted -= new EventHandler<GenerateRefStateListCompletedEventArgs>(mClient_GenerateRefStateListCompleted);

            State = new List<modNationality>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<modNationality>>(e.Result, out State))
                {
                    cboState.ItemsSource = State;
                    cboPerState.ItemsSource = State;
                }
            }
        }



        /// <summary>
        /// Called from Add and Edit, so the state lists are fetched again each time a record
        /// becomes editable.
        /// </summary>
        private void GenerateStateList()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GenerateRefStateListCompleted += new EventHandler<GenerateRefStateListCompletedEventArgs>(mClient_GenerateRefStateListCompleted);
            mClient.GenerateRefStateListAsync();
        }

        /// <summary>
        /// Completion for Save. Insert and update both need a successful reply; any error cancels
        /// the open crud transaction.
        /// </summary>
        void mClient_SetReferenceMasterCompleted(object sender, SetReferenceMasterCompletedEventArgs s)
        {
            this.IsLoading = false;
            mClient.SetReferenceMasterCompleted -= new EventHandler<SetReferenceMasterCompletedEventArgs>(mClient_SetReferenceMasterCompleted);

            if (DeCompressor.ErrorHandle(s.Error, "", null, ""))
            {
                // The dialog title depends on the state: "Update" for an update, and "Insert" for
                // every other state.
                ErrorWindow.Result dialog = MessageHelper.Show(s.Result, CurrCRUDState == "Updated" ? "Update" : "Insert", MsgBoxBtnType.Ok);

                if (dialog == ErrorWindow.Result.Ok && CurrCRUDState == "Inserted")
                {
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtCode.Focus();
                    });
                }

                // After an insert, the transaction is cancelled rather than committed, and a fresh
                // blank record is started so the next entry can be typed straight away.
                if (CurrCRUDState == "Inserted")
                {
                    crud.CancelTransaction();
                    btnAddClick();
                }

                else if (CurrCRUDState == "Updated")
                {
                    // After an update, the transaction is committed, the form is locked again and
                    // the same record is fetched in GetRecord mode to show what the server saved.
                    crud.CommitTransaction();
                    myPager.IsEnabled = true;
                    RefMaster.ReadOnly = true;
                    FillData(CurrentRecordNumber, false, "", "GetRecord", true);
                }
            }
            else
            {
                crud.CancelTransaction();
            }

        }

        /// <summary>
        /// Binds the designation list and puts the first designation's text into the combo. An
        /// empty list leaves the combo unbound.
        /// </summary>
        void mClient_GetDesignationCompleted(object sender, GetDesignationCompletedEventArgs e)
        {
            this.IsLoading = false;

            mClient.GetDesignationCompleted -= new EventHandler<GetDesignationCompletedEventArgs>(mClient_GetDesignationCompleted);

            lstDesignation = new List<getReferenceMaster>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<getReferenceMaster>>(e.Result, out lstDesignation))
                {
                    if (lstDesignation.Count > 0)
                    {
                        cboDesignation.ItemsSource = lstDesignation;
                        cboDesignation.Text = lstDesignation.FirstOrDefault().CDESIGNATION;
                    }
                }
            }
        }

        /// <summary>
        /// Container 0 holds UBO codes and container 1 holds countries. The country container is
        /// unpacked twice, once in full for birth, tax and the five tax-residence combos, and once
        /// without India for the other-nationality combo.
        /// </summary>
        void mClient_GetFatcaMastersCompleted(object sender, GetFatcaMastersCompletedEventArgs e)
        {
            mClient.GetFatcaMastersCompleted -= new EventHandler<GetFatcaMastersCompletedEventArgs>(mClient_GetFatcaMastersCompleted);
            lstFatcaMasters = null;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out lstFatcaMasters))
                {
                    lstUBOMaster = DeCompressor.Execute<List<modUBOMaster>>(lstFatcaMasters[0].ListItem);
                    lstCountryMaster = DeCompressor.Execute<List<modCountryMaster>>(lstFatcaMasters[1].ListItem);
                    // The filter compares names in upper case, so "india" or "INDIA" is removed as
                    // well.
                    lstOtherCountry = DeCompressor.Execute<List<modCountryMaster>>(lstFatcaMasters[1].ListItem).Where(x => x.cCountryName.ToUpper() != "India".ToUpper()).ToList();
                  
                    cboUBOCode.ItemsSource = lstUBOMaster;
                    cboCntryOfBirth.ItemsSource = lstCountryMaster;
                    cboCntryOfTax.ItemsSource = lstCountryMaster;

                    cboOtherNationality.ItemsSource = lstOtherCountry;
                    cboTaxResi1.ItemsSource = lstCountryMaster;
                    cboTaxResi2.ItemsSource = lstCountryMaster;
                    cboTaxResi3.ItemsSource = lstCountryMaster;
                    cboTaxResi4.ItemsSource = lstCountryMaster;
                    cboTaxResi5.ItemsSource = lstCountryMaster;
                }
            }
        }


        List<getAddProof> lstAddProof = null;

        /// <summary>
        /// The same proof list feeds the address-proof, ID-type and KYC-document combos. The
        /// address-proof text is set to the first entry's id.
        /// </summary>
        void mClient_GetAddProofCompleted(object sender, GetAddProofCompletedEventArgs e)
        {
            this.IsLoading = false;

            mClient.GetAddProofCompleted -= new EventHandler<GetAddProofCompletedEventArgs>(mClient_GetAddProofCompleted);

            lstAddProof = new List<getAddProof>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<getAddProof>>(e.Result, out lstAddProof))
                {
                    if (lstAddProof.Count > 0)
                    {
                        cboAddproof.ItemsSource = lstAddProof;
                        cboIDType.ItemsSource = lstAddProof;
                        cboKYCDocument.ItemsSource = lstAddProof;
                        cboAddproof.Text = lstAddProof.FirstOrDefault().CMAINADDPROOFID;
                    }
                }
            }
        }



        List<OccupationDetailsSC> Occupation = null;

        /// <summary>
        /// Binds occupations and puts the first entry's code into the combo text. An empty reply
        /// leaves the combo unbound.
        /// </summary>
        void mClient_GetOccupationCompleted(object sender, FenraTo.MasterProxy.GetOccupationCompletedEventArgs e)
        {
            this.IsLoading = false;

            mClient.GetOccupationCompleted -= new EventHandler<FenraTo.MasterProxy.GetOccupationCompletedEventArgs>(mClient_GetOccupationCompleted);

            Occupation = new List<OccupationDetailsSC>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<OccupationDetailsSC>>(e.Result, out Occupation))
                {
                    if (Occupation.Count > 0)
                    {
                        cbopOccupation.ItemsSource = Occupation;
                        cbopOccupation.Text = Occupation.FirstOrDefault().COCCUPATIONCODE;
                    }
                }
            }
        }



        List<ListContainer> lstFatcaMasters = null;

        #endregion UserDefinedFunctions

        #region All Crud

        /// <summary>
        /// Starts a new record. A fresh object is made editable and padded by BlankValues, and the
        /// entry controls are enabled. The proof document, issue date and DIN fields stay disabled
        /// until the address-proof and designation focus handlers enable them. The pager is
        /// disabled so moving to another record cannot replace the one being entered.
        /// </summary>
        void btnAddClick()
        {
            RefMaster = new getReferenceMaster();
            RefMaster.ReadOnly = false;
            GenerateStateList();
            BlankValues(RefMaster);
            cbopOccupation.IsEnabled = true;
            cboAddproof.IsEnabled = true;
            txtCode.IsEnabled = true;
            cboDesignation.IsEnabled = true;
            txtUID.IsEnabled = true;
            txtDIN.IsEnabled = false;
            txtrelid.IsEnabled = true;
            txtAgeproof.IsEnabled = false;
            ctxtProofdocno.IsEnabled = false;
            cchkisdirector.IsEnabled = true;
            cchkAuthorised.IsEnabled = true;
            cchkUBO.IsEnabled = true;
            dtofissue.IsEnabled = false;
            myPager.IsEnabled = false;
            Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }

        /// <summary>
        /// Description : To Check For Blank Values
        /// </summary>
        /// <param name="RefMaster">Reference Master Collection</param>
        private void BlankValues(getReferenceMaster RefMaster)
        {
            // Replaces null or empty text fields with one space. Most fields use IsNullOrEmpty, so
            // a value of spaces is kept, while CREFERENCEID and CSTDISDCODE use IsNullOrWhiteSpace
            // and so collapse all-whitespace text to " ".
            RefMaster.CADDRESS1 = !string.IsNullOrEmpty(RefMaster.CADDRESS1) ? RefMaster.CADDRESS1 : " ";
            RefMaster.CADDRESS2 = !string.IsNullOrEmpty(RefMaster.CADDRESS2) ? RefMaster.CADDRESS2 : " ";
            RefMaster.CADDRESS3 = !string.IsNullOrEmpty(RefMaster.CADDRESS3) ? RefMaster.CADDRESS3 : " ";
            RefMaster.CCITY = !string.IsNullOrEmpty(RefMaster.CCITY) ? RefMaster.CCITY : " ";
            RefMaster.CTELEPHONE1 = !string.IsNullOrEmpty(RefMaster.CTELEPHONE1) ? RefMaster.CTELEPHONE1 : " ";
            RefMaster.CTELEPHONE2 = !string.IsNullOrEmpty(RefMaster.CTELEPHONE2) ? RefMaster.CTELEPHONE2 : " ";
            RefMaster.CDESIGNATION = !string.IsNullOrEmpty(RefMaster.CDESIGNATION) ? RefMaster.CDESIGNATION : " ";
            RefMaster.CUNIQUEID = !string.IsNullOrEmpty(RefMaster.CUNIQUEID) ? RefMaster.CUNIQUEID : " ";
            RefMaster.CUNIENROLID = !string.IsNullOrEmpty(RefMaster.CUNIENROLID) ? RefMaster.CUNIENROLID : " ";
            RefMaster.CDIRECTORID = !string.IsNullOrEmpty(RefMaster.CDIRECTORID) ? RefMaster.CDIRECTORID : " ";
            RefMaster.CEMAILID = !string.IsNullOrEmpty(RefMaster.CEMAILID) ? RefMaster.CEMAILID : " ";
            RefMaster.NPINCODE = RefMaster.NPINCODE != 0 ? RefMaster.NPINCODE : 0;
            RefMaster.CSTATE = !string.IsNullOrEmpty(RefMaster.CSTATE) ? RefMaster.CSTATE : " ";
            RefMaster.COCCUPATIONCODE = !string.IsNullOrEmpty(RefMaster.COCCUPATIONCODE) ? RefMaster.COCCUPATIONCODE : " ";
            RefMaster.COTHEROCCUPATION = !string.IsNullOrEmpty(RefMaster.COTHEROCCUPATION) ? RefMaster.COTHEROCCUPATION : " ";
            RefMaster.CAGEPROOF = !string.IsNullOrEmpty(RefMaster.CAGEPROOF) ? RefMaster.CAGEPROOF : " ";
            RefMaster.CMAINADDPROOFID = !string.IsNullOrEmpty(RefMaster.CMAINADDPROOFID) ? RefMaster.CMAINADDPROOFID : " ";
            // Unlike the other fields, the country is overwritten every time with the company's
            // country, including when an existing record is edited.
            RefMaster.CCOUNTRY = CurrentCompany.Countryname;
            RefMaster.CFATHERSPOUSEPREFIX = !string.IsNullOrEmpty(RefMaster.CFATHERSPOUSEPREFIX) ? RefMaster.CFATHERSPOUSEPREFIX : " ";
            RefMaster.CFATHERSPOUSEFLAG = !string.IsNullOrEmpty(RefMaster.CFATHERSPOUSEFLAG) ? RefMaster.CFATHERSPOUSEFLAG : " ";
            RefMaster.CFATCAPLACEOFBIRTH = !string.IsNullOrEmpty(RefMaster.CFATCAPLACEOFBIRTH) ? RefMaster.CFATCAPLACEOFBIRTH : " ";
            RefMaster.COTHERKYCDOCUMENT = !string.IsNullOrEmpty(RefMaster.COTHERKYCDOCUMENT) ? RefMaster.COTHERKYCDOCUMENT : " ";
            RefMaster.crelid = !string.IsNullOrEmpty(RefMaster.crelid) ? RefMaster.crelid : " ";
            RefMaster.CREFERENCEID = !string.IsNullOrWhiteSpace(RefMaster.CREFERENCEID) ? RefMaster.CREFERENCEID : " ";
            RefMaster.CSTDISDCODE = !string.IsNullOrWhiteSpace(RefMaster.CSTDISDCODE) ? RefMaster.CSTDISDCODE : " ";

        }

        /// <summary>
        /// Description : Calling Of Add Button 
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            // Toolbar Add; the state was already set to "Inserted" by the crud callback.
            btnAddClick();
        }

        /// <summary>
        /// Description : Calling Of Edit Button 
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // A blank code means no record is loaded, so there is nothing to edit.
            if (String.IsNullOrWhiteSpace(RefMaster.CCODE))
            {
                MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Ok);
            }
            else
            {
                // The lookup popup is closed first so a pending selection does not replace the
                // record during editing.
                if (lkpCode.IsPopupOpen)
                {
                    lkpCode.ClosePopup();
                }
                GenerateStateList();
                _Temp = new getReferenceMaster();
                // _Temp ends up as the same object as RefMaster; the new instance made just before
                // is discarded.
                _Temp = RefMaster;
                _Temp.ReadOnly = false;
                BlankValues(_Temp);

                // Reassigning RefMaster sends the padded values through the DataContext reset in
                // its setter.
                RefMaster = new getReferenceMaster();
                RefMaster = _Temp;

                // The code cannot be changed while editing, because it identifies the record being
                // updated.
                txtCode.IsEnabled = false;
                cbopOccupation.IsEnabled = true;
                cboDesignation.IsEnabled = true;
                cboAddproof.IsEnabled = true;
                cchkisdirector.IsEnabled = true;
                cchkUBO.IsEnabled = true;
                cchkAuthorised.IsEnabled = true;
                txtDIN.IsEnabled = false;
                txtrelid.IsEnabled = true;
                txtUID.IsEnabled = true;
                myPager.IsEnabled = false;

                Dispatcher.BeginInvoke(() => { txtName.Focus(); });

                // Remark boxes are unlocked only for reasons already set to "B" on the loaded
                // record.
                CheckReasonValidation();
            }
        }
        private void CheckReasonValidation()
        {
            // Each remark box is editable exactly when its reason code is "B", and read-only for
            // any other value, including null.
            if (RefMaster.cTaxPayReason1 == "B")
                ctxtpayremark1.IsReadOnly = false;
            else
                ctxtpayremark1.IsReadOnly = true;

            if (RefMaster.cTaxPayReason2 == "B")
                ctxtpayremark2.IsReadOnly = false;
            else
                ctxtpayremark2.IsReadOnly = true;

            if (RefMaster.cTaxPayReason3 == "B")
                ctxtpayremark3.IsReadOnly = false;
            else
                ctxtpayremark3.IsReadOnly = true;

            if (RefMaster.cTaxPayReason4 == "B")
                ctxtpayremark4.IsReadOnly = false;
            else
                ctxtpayremark4.IsReadOnly = true;

            if (RefMaster.cTaxPayReason5 == "B")
                ctxtpayremark5.IsReadOnly = false;
            else
                ctxtpayremark5.IsReadOnly = true;
        }

        /// <summary>
        /// Description : Calling Of Delete Button 
        /// </summary>
        void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            // The check uses the on-screen code, not RefMaster, to decide whether there is
            // anything to delete.
            if (String.IsNullOrWhiteSpace(txtCode.Text))
            {
                MessageHelper.Show("Reference Master Does Not Contain Any Records For Deletion..", "Delete Record", MsgBoxBtnType.Ok);
            }
            else
            {
                this.IsLoading = true;
                vIntroducerParam = new getReferenceMaster
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    CCODE = txtCode.Text
                };

                // Firm number and financial year are filled from the current company only when the
                // record lacks them.
                if (String.IsNullOrWhiteSpace(RefMaster.CFIRMNUMBER))
                    RefMaster.CFIRMNUMBER = vIntroducerParam.CFIRMNUMBER;
                if (String.IsNullOrWhiteSpace(RefMaster.CFINANCIALYEAR))
                    RefMaster.CFINANCIALYEAR = vIntroducerParam.CFINANCIALYEAR;


                mClient = ServiceFactory.CreateMasterClient();
                // A lambda handler is used for delete. It commits the crud transaction before
                // checking the error, and it stays attached to this client instance.
                mClient.SetReferenceMasterCompleted += (src, s) =>
                {
                    this.IsLoading = false;
                    crud.CommitTransaction();

                    if (DeCompressor.ErrorHandle(s.Error, "", null, ""))
                    {
                        // On success the lookup is cleared, the position goes back to 0 and a
                        // Normal load refreshes the pager count and shows the first record.
                        MessageHelper.Show(s.Result, CurrCRUDState);

                        lkpCode.ItemsSource = null;

                        CurrentRecordNumber = 0;

                        FillData(null, false, "", "Normal", true);
                    }
                };

                // The third argument "Delete" tells the service which action to perform; Save
                // passes "Save".
                mClient.SetReferenceMasterAsync(RefMaster, CurrCRUDState, "Delete");
            }
        }

        /// <summary>
        /// Description : Calling Of Search Button 
        /// </summary>
        void btnFind_Click(object sender, BasicButtonArgs e)
        {
            // Starts an all-records Search load. The lookup is emptied until the reply binds the
            // new list and selects the current row.
            FillData(null, true, "", "Search");
            lkpCode.ItemsSource = null;

            Dispatcher.BeginInvoke(() =>
            {
                lkpCode.Focus();
            });
        }

        /// <summary>
        /// Description : Calling Of Browse Button 
        /// </summary>
        void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            // If the browse tab already exists it is reused by selecting tab 1. Otherwise a new
            // grid gets its row handlers and columns before the Browse load, whose reply opens the
            // tab.
            if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
            {
                lo_BrwsGrid = new MyBrowseWindow();

                lo_BrwsGrid.GridRowDoubleClicked += lo_BrwsGrid_GridRowDoubleClicked;

                lo_BrwsGrid.GridEnterClicked += lo_BrwsGrid_GridEnterClicked;

                GenerateBrowseWindow();
                lo_BrwsGrid.GenerateGridColumns();

                FillData(null, true, "", "Browse");
            }
            else
                SelectedTabIndex = 1;
        }

        /// <summary>
        /// Description : Calling Of Refresh Button 
        /// </summary>
        void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            // Reloads in Normal mode without changing CurrentRecordNumber.
            FillData(null, false, "", "Normal");
        }

        /// <summary>
        /// Description : Calling Of Save Button 
        /// </summary>
        void btnSave_Click(object sender, BasicButtonArgs e)
        {

            // Runs the nationality and tax-reason checks from Validation; the toolbar's Validate
            // has already run separately.
            if (Validation())
            {
                this.IsLoading = true;

                RefMaster.CFINANCIALYEAR = CurrentCompany.FinancialYear;
                RefMaster.CFIRMNUMBER = CurrentCompany.Firmnumber;
                // A check box set to true gives "Y". Unchecked or indeterminate (null) gives "N".
                RefMaster.cDirector = cchkisdirector.IsChecked.GetValueOrDefault() && cchkisdirector.IsChecked.HasValue ? "Y" : "N";
                RefMaster.cIsUBO = cchkUBO.IsChecked.GetValueOrDefault() && cchkUBO.IsChecked.HasValue ? "Y" : "N";
                RefMaster.cAuthorizesign = cchkAuthorised.IsChecked.GetValueOrDefault() && cchkAuthorised.IsChecked.HasValue ? "Y" : "N";
                // Under this license value, a display string containing "***" after its first
                // character is taken as masked, so the stored CAGEPROOF is kept. For example,
                // "12******9012" has IndexOf("***") = 2, which keeps the original. Otherwise the
                // display text is saved as the proof document. Under any other license the display
                // text is always saved.
                if (app.lcLicVal == "DRAMENO-000001")
                    RefMaster.CAGEPROOF = RefMaster.cMaskedproofdoc.IndexOf("***") > 0 ? RefMaster.CAGEPROOF : RefMaster.cMaskedproofdoc;
                else
                    RefMaster.CAGEPROOF = RefMaster.cMaskedproofdoc;

                // A new client is used for the save, and the named handler detaches itself in
                // mClient_SetReferenceMasterCompleted.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetReferenceMasterCompleted += new EventHandler<SetReferenceMasterCompletedEventArgs>(mClient_SetReferenceMasterCompleted);
                mClient.SetReferenceMasterAsync(RefMaster, CurrCRUDState, "Save");
            }
            else
            {
                // When validation fails, the toolbar is put back into the form state for the
                // current action and the transaction is cancelled, so the user can correct the
                // record and save again.
                this.IsLoading = false;

                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Add;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edit;
                else if (CurrCRUDState == "Deleted")
                    crud.CurrFormState = FormStates.Delete;

                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Description : Calling Of Excel Button 
        /// </summary>
        void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            // MaxRecordNumber is set only by a Normal load, so export is refused until at least
            // one record is known.
            if (MaxRecordNumber > 0)
            {
                sRepHdr = "Reference Master For Financial Year : " + CurrentCompany.FinancialYear;

                // A null ColumnWidth means the browse grid has not been set up yet. It is
                // configured and filled in Excel mode, and the reply calls GenerateExcelFile.
                // Otherwise the grid's current rows are exported directly.
                if (lo_BrwsGrid.ColumnWidth == null)
                {
                    GenerateBrowseWindow();
                    lo_BrwsGrid.GenerateGridColumns();

                    FillData(null, true, "", "Excel");
                }
                else
                {
                    this.Cursor = Cursors.Wait;

                    lcStr = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "ReferenceMaster", "ReferenceMaster",
                                                            sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion ,0, null);

                    if (!String.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Export Done", "");
                    }
                    this.Cursor = Cursors.Arrow;
                }
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
        }

        /// <summary>
        /// Description : Calling Of Page Index Change Button 
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager's new position becomes the current record, and that single record is
            // fetched in GetRecord mode.
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "", "GetRecord");
        }

        #endregion All Crud

        #region Other Events

        /// <summary>
        /// Description : Calling Of Enter Button 
        /// </summary>
        private void lo_BrwsGrid_GridEnterClicked(object sender, KeyEventArgs e)
        {
            // Enter and double-click both pass the focused row's NROWNUMBER to the shared handler.
            lo_BrwsGrid_GridDoubleClickHandler(((getReferenceMaster)this.lo_BrwsGrid.GridControl.CurrentItem).NROWNUMBER);
        }

        /// <summary>
        /// Description : Calling Of Grid Double Row
        /// </summary>
        private void lo_BrwsGrid_GridRowDoubleClicked(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            lo_BrwsGrid_GridDoubleClickHandler(((getReferenceMaster)this.lo_BrwsGrid.GridControl.CurrentItem).NROWNUMBER);
        }

        /// <summary>
        /// Description : Calling Of Data Double Coulmn
        /// </summary>
        /// <param name="SelectedRecordNo">Record Number</param>
        private void lo_BrwsGrid_GridDoubleClickHandler(Int32 SelectedRecordNo)
        {
            // The grid must be bound and the cell lookup must return a non-blank code. Column
            // filters are cleared before the focused row is read.
            if (lo_BrwsGrid.GridControl.ItemsSource != null && !String.IsNullOrWhiteSpace(Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCODE"))))
            {
                foreach (GridColumn col in lo_BrwsGrid.GridControl.Columns)
                {
                    lo_BrwsGrid.GridControl.ClearColumnFilter(col.FieldName.ToString());
                }

                Temp = (getReferenceMaster)this.lo_BrwsGrid.GridControl.GetFocusedRow();
                RefMaster = Temp;
                // Convert.ToInt16 limits the row number to 32767; larger values throw an
                // OverflowException.
                CurrentRecordNumber = Convert.ToInt16(Temp.NROWNUMBER);
                // The pager's internal position and its displayed text are both synced to the
                // opened record.
                myPager._CurrRec = CurrentRecordNumber.Value;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                // Switching to the editor tab is deferred through the dispatcher so it runs after
                // the grid finishes handling the click or key.
                Dispatcher.BeginInvoke(() => { this.TabControl.SelectedIndex = 0; });
            }

            // Filters are cleared again whether or not a row was opened, so the grid always
            // returns unfiltered.
            foreach (GridColumn col in lo_BrwsGrid.GridControl.Columns)
            {
                lo_BrwsGrid.GridControl.ClearColumnFilter(col.FieldName.ToString());
            }

            Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }

        /// <summary>
        /// Description : Calling Of Code Lookup Popup Close
        /// </summary>
        private void lkpCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // A selected lookup item becomes the shown record, and the pager text shows its row
            // number. In either case the form goes back to showing the code text box.
            if (lkpCode.ItemsSource != null && lkpCode.SelectedItem != null)
            {
                RefMaster = lkpCode.SelectedItem as getReferenceMaster;
                myPager.TxtTop.Text = Convert.ToString(((getReferenceMaster)lkpCode.SelectedItemValue).NROWNUMBER);
            }

            txtCode.Visibility = Visibility.Visible;
            lkpCode.Visibility = Visibility.Collapsed;

            Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }

        /// <summary>
        /// To fill Firm Number and Financial Year
        /// </summary>
        void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            // Captures the company's firm number and financial year when the control is loaded.
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        private void cbopOccupation_LostFocus(object sender, ValidationEventArgs e)
        {
            // Runs from the Validate event, so it acts only when validation was triggered by
            // losing focus.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {

                // Occupation code "99" unlocks the other-occupation box. Any other code clears and
                // locks it.
                if (cbopOccupation.Text == "99")
                {
                    txtOtherOcc.IsReadOnly = false;
                    txtOtherOcc.IsEnabled = true;
                }
                else
                {
                    txtOtherOcc.IsReadOnly = true;
                    txtOtherOcc.Text = String.Empty;
                    txtOtherOcc.IsEnabled = false;

                }
            }
        }

        private void cboDesignation_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // A read-only combo is also disabled. Otherwise the chosen value is copied straight
            // into the record; a null EditValue leaves the field unchanged.
            if (cboDesignation.IsReadOnly)
            {
                cboDesignation.IsEnabled = false;
            }
            else
            {
                if (e != null && e.EditValue != null)
                    RefMaster.CDESIGNATION = Convert.ToString(e.EditValue);
            }
        }

        /// <summary>
        /// Same pattern as the designation combo, writing the occupation code.
        /// </summary>
        private void cbopOccupation_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cbopOccupation.IsReadOnly)
            {
                cbopOccupation.IsEnabled = false;
            }
            else
            {
                if (e != null && e.EditValue != null)
                    RefMaster.COCCUPATIONCODE = Convert.ToString(e.EditValue);
            }
        }

        /// <summary>
        /// Same pattern, writing the main address-proof id.
        /// </summary>
        private void cboAddproof_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboAddproof.IsReadOnly)
            {
                cboAddproof.IsEnabled = false;
            }
            else
            {
                if (e != null && e.EditValue != null)
                    RefMaster.CMAINADDPROOFID = Convert.ToString(e.EditValue);
            }
        }

        private void cboNationality_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Does nothing until a record is loaded. "Other" enables the other-nationality combo;
            // any other text clears its selection by assigning -1 and disables it.
            if ((RefMaster != null))
            {
                if (cboNationality.Text == "Other")
                {
                    cboOtherNationality.IsEnabled = true;
                }
                else
                {
                    cboOtherNationality.SelectedItem = -1;
                    cboOtherNationality.IsEnabled = false;
                }
            }
        }

        /// <summary>
        /// These PopupOpened handlers keep read-only editors from showing their drop-down by
        /// forcing the popup closed.
        /// </summary>
        void cbopOccupation_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbopOccupation.IsReadOnly)
                cbopOccupation.IsPopupOpen = false;
            else
                cbopOccupation.IsPopupOpen = true;
        }

        void Combo_PopupOpened(object sender, RoutedEventArgs e)
        {
            // Shared version for combos; the sender must be a ComboBoxEdit, or the cast throws.
            ComboBoxEdit cbx = (ComboBoxEdit)sender;
            if (cbx.IsReadOnly)
                cbx.IsPopupOpen = false;
            else
                cbx.IsPopupOpen = true;
        }

        void cboAddproof_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cboAddproof.IsReadOnly)
                cboAddproof.IsPopupOpen = false;
            else
                cboAddproof.IsPopupOpen = true;
        }

        void deDOB_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (deDOB.IsReadOnly)
                deDOB.IsPopupOpen = false;
            else
                deDOB.IsPopupOpen = true;
        }

        void dtofissue_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtofissue.IsReadOnly)
                dtofissue.IsPopupOpen = false;
            else
                dtofissue.IsPopupOpen = true;
        }

        private void cboDesignation_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                // The match is case-sensitive, so only designations containing upper-case
                // "DIRECTOR" unlock the DIN box. Any other designation locks it and sets it to one
                // space.
                if (cboDesignation.Text.Contains("DIRECTOR"))
                {
                    txtDIN.IsEnabled = true;
                    txtDIN.IsReadOnly = false;
                }
                else
                {
                    txtDIN.IsEnabled = false;
                    txtDIN.IsReadOnly = true;
                    txtDIN.Text = " ";
                }
            }
        }

        private void cboAddproof_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                // A chosen proof on an enabled combo unlocks the proof number, age-proof and
                // issue-date fields and focuses the proof number. An empty or disabled combo locks
                // all three.
                if (!string.IsNullOrEmpty(cboAddproof.Text) && cboAddproof.IsEnabled)
                {
                    ctxtProofdocno.IsEnabled = true;
                    txtAgeproof.IsEnabled = true;
                    dtofissue.IsEnabled = true;
                    ctxtProofdocno.IsReadOnly = false;
                    txtAgeproof.IsReadOnly = false;
                    dtofissue.IsReadOnly = false;
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtProofdocno.Focus();
                    });
                }
                else
                {
                    ctxtProofdocno.IsEnabled = false;
                    txtAgeproof.IsEnabled = false;
                    dtofissue.IsEnabled = false;
                    ctxtProofdocno.IsReadOnly = true;
                    txtAgeproof.IsReadOnly = true;
                    dtofissue.IsReadOnly = true;
                }
            }
        }
        private void cboIDType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Same pattern as the other PopupClosed handlers, writing the ID type.
            if (cboIDType.IsReadOnly)
            {
                cboIDType.IsEnabled = false;
            }
            else
            {
                if (e != null && e.EditValue != null)
                    RefMaster.cIDType = e.EditValue.ToString();
            }
        }

        private void cboIDType_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cboIDType.IsReadOnly)
                cboIDType.IsPopupOpen = false;
            else
                cboIDType.IsPopupOpen = true;
        }

        private void cboKYCDocument_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Same pattern, writing the KYC document code.
            if (cboKYCDocument.IsReadOnly)
            {
                cboKYCDocument.IsEnabled = false;
            }
            else
            {
                if (e != null && e.EditValue != null)
                    RefMaster.cKycDocuments = e.EditValue.ToString();
            }
        }

        private void cboKYCDocument_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cboKYCDocument.IsReadOnly)
                cboKYCDocument.IsPopupOpen = false;
            else
                cboKYCDocument.IsPopupOpen = true;
        }

        private void lePayReason1_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Only during insert or update, reason "B" unlocks remark 1 and any other reason locks
            // it. This matches CheckReasonValidation and the checks in Validation.
            if ((CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated") && e.EditValue != null)
            {
                if (e.EditValue.ToString() == "B")
                    ctxtpayremark1.IsReadOnly = false;
                else
                    ctxtpayremark1.IsReadOnly = true;
            }
        }

        private void lePayReason2_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Same rule for remark 2.
            if ((CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated") && e.EditValue != null)
            {
                if (e.EditValue.ToString() == "B")
                    ctxtpayremark2.IsReadOnly = false;
                else
                    ctxtpayremark2.IsReadOnly = true;
            }
        }

        private void lePayReason3_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Same rule for remark 3.
            if ((CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated") && e.EditValue != null)
            {
                if (e.EditValue.ToString() == "B")
                    ctxtpayremark3.IsReadOnly = false;
                else
                    ctxtpayremark3.IsReadOnly = true;
            }
        }

        private void lePayReason4_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Same rule for remark 4.
            if ((CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated") && e.EditValue != null)
            {
                if (e.EditValue.ToString() == "B")
                    ctxtpayremark4.IsReadOnly = false;
                else
                    ctxtpayremark4.IsReadOnly = true;
            }
        }

        private void lePayReason5_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Same rule for remark 5.
            if ((CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated") && e.EditValue != null)
            {
                if (e.EditValue.ToString() == "B")
                    ctxtpayremark5.IsReadOnly = false;
                else
                    ctxtpayremark5.IsReadOnly = true;
            }
        }


        #endregion Other Events

        #region Control Functions
        /// <summary>
        /// Clears all the screen controls
        /// </summary>
        public void ClearControls()
        {
            // Empties the main text fields and the lookup selection. The country box is reset to
            // the company's country instead of being left empty.
            lkpCode.SelectedIndex = -1;
            txtCode.Text = String.Empty;
            txtName.Text = String.Empty;
            txtAdd1.Text = String.Empty;
            txtAdd2.Text = String.Empty;
            txtAdd3.Text = String.Empty;
            txtCity.Text = String.Empty;
            txtPinCode.Text = String.Empty;
            txtCountry.Text = CurrentCompany.Countryname;
            txtPanNo.Text = String.Empty;
            txtEmailID.Text = String.Empty;
            txtTelephone1.Text = String.Empty;
            txtTelephone2.Text = String.Empty;
            txtUID.Text = String.Empty;
            txtDIN.Text = String.Empty;
            txtrelid.Text = String.Empty;
            cboDesignation.Text = String.Empty;
            txtisdstd.Text = string.Empty;
            txtReference.Text = string.Empty;
        }
        #endregion

        #region Validate Events

        /// <summary>
        /// To check for required fields
        /// </summary>
        private bool Validate()
        {
            // Toolbar validation. It fails if the validation helper finds any invalid control on
            // this screen, and then shows the collected errors.
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        /// <summary>
        /// Builds one message from every failing required or format check. Optional empty fields
        /// are padded with a space, or "0" for the pincode, so they are not sent empty. Focus goes
        /// to the last failing field that sets btnLocFocus.
        /// </summary>
        public Boolean ValidateControls()
        {
            Boolean lcRet = false;

            lo_MsgStr = String.Empty;
            TextEdit btnLocFocus = new TextEdit();

            lcRet = true;
            // A code is required and may be at most 10 characters. The length error does not move
            // focus.
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                lo_MsgStr = "Reference Code cannot be Left Empty..." + Environment.NewLine;
                btnLocFocus = txtCode;
            }
            else if (txtCode.Text.Length > 10)
            {
                lo_MsgStr = lo_MsgStr + "Reference Code cannot be more than 10 Charater..." + Environment.NewLine;
            }

            if (txtName.Text == null | txtName.Text == "")
            {
                lo_MsgStr = lo_MsgStr + "Reference Name cannot be Left Empty..." + Environment.NewLine;
                btnLocFocus = txtName;
            }

            if (txtAdd1.Text == null | txtAdd1.Text == "")
            {
                txtAdd1.Text = " ";
            }
            if (txtAdd2.Text == null | txtAdd2.Text == "")
            {
                txtAdd2.Text = " ";
            }
            if (txtAdd3.Text == null | txtAdd3.Text == "")
            {
                txtAdd3.Text = " ";
            }
            if (txtCity.Text == null | txtCity.Text == "")
            {
                txtCity.Text = " ";
            }
            if (txtPinCode.Text == null | txtPinCode.Text == "")
            {
                txtPinCode.Text = "0";
            }
            if (txtCountry.Text == null | txtCountry.Text == "")
            {
                txtCountry.Text = " ";
            }

            // The PAN box's own validation error takes priority over the empty check.
            if (txtPanNo.HasValidationError)
            {
                lo_MsgStr = lo_MsgStr + "Invalid PAN No. !!!" + Environment.NewLine;
                btnLocFocus = txtPanNo;
            }
            else if (txtPanNo.Text == null | txtPanNo.Text == "")
            {
                lo_MsgStr = "PAN No. Should Not be Empty.";
                btnLocFocus = txtPanNo;
            }

            if (txtTelephone1.Text == null | txtTelephone1.Text == "")
            {
                txtTelephone1.Text = " ";
            }
            if (txtisdstd.Text == null | txtisdstd.Text == "")
            {
                txtisdstd.Text = " ";
            }
            if (txtTelephone2.Text == null | txtTelephone2.Text == "")
            {
                txtTelephone2.Text = " ";
            }
            if (txtReference.Text == null | txtReference.Text == "")
            {
                txtReference.Text = " ";
            }

            // The email may be empty (padded to a space) but may not be longer than 50 characters.
            if (txtEmailID.HasValidationError)
            {
                lo_MsgStr = lo_MsgStr + "Invalid Email ID !!!" + Environment.NewLine;
                btnLocFocus = txtEmailID;
            }
            else if (txtEmailID.Text == null | txtEmailID.Text == "")
            {
                txtEmailID.Text = " ";
            }
            else if (txtEmailID.Text.Length > 50)
            {
                lo_MsgStr = lo_MsgStr + "Email ID Max Length Limit Is Exceed." + Environment.NewLine;
                btnLocFocus = txtEmailID;
            }

            if (txtUID.Text == null | txtUID.Text == "")
            {
                txtUID.Text = " ";
            }

            if (txtDIN.Text == null | txtDIN.Text == "")
            {
                txtDIN.Text = " ";
            }

            // Any collected message means failure. The helper shows it and focuses the chosen
            // field.
            if (lo_MsgStr != "")
            {
                MessageHelper.Show(lo_MsgStr, "Validation Error", btnLocFocus);
                return lcRet = false;
            }
            else
            {
                lcRet = true;
            }

            return lcRet;
        }

        /// <summary>
        /// Text Box Control Validation
        /// </summary>
        void Text_Validate(object sender, ValidationEventArgs e)
        {
            // Acts only while an add, edit or delete state is set, on focus loss, and only for
            // txtUID.
            if (CurrCRUDState != null && CurrCRUDState != "")
            {
                Control currentControl = (sender as Control);
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus
                    && e.UpdateSource.ToString() == "LostFocus")
                {
                    if (e.Value != null)
                    {
                        if (currentControl is TextEdit)
                        {
                            TextEdit selectedTextEdit = (TextEdit)currentControl;
                            if (selectedTextEdit.Name == "txtUID")
                            {
                                // The UID must be all digits and exactly 12 long. "12345" passes
                                // the digit test but fails the length test and is cleared. An
                                // empty value passes the digit test too, since All is true on an
                                // empty sequence, but fails at length 0.
                                if (!e.Value.ToString().All(Char.IsDigit))
                                {
                                    MessageHelper.Show("Enter Valid UID", "Error", txtUID);
                                    txtUID.Text = "";
                                }
                                else
                                {
                                    if (e.Value.ToString().Length == 12)
                                    {
                                        // A valid 12-digit UID is copied to CUNIQUEID as text.
                                        if (RefMaster.CUNIQUEID != e.Value)
                                        {
                                            RefMaster.CUNIQUEID = e.Value.ToString();
                                        }
                                    }
                                    else
                                    {
                                        MessageHelper.Show("UID must be 12 digit", "Error", txtUID);
                                        txtUID.Text = "";
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion Validate Events

        #region IBaseControl Members

        public String GetTitle()
        {
            return "Reference Master";
        }

        /// <summary>
        /// Control that receives focus by default when the screen is activated.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtCode; }
        }

        public void Dispose()
        {
            // Aborts the last client and detaches the named completion handlers from it. The
            // delete lambda cannot be detached this way.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetReferenceMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetReferenceMasterCompletedEventArgs>(mClient_GetReferenceMasterCompleted);
                mClient.GenerateRefStateListCompleted -= new EventHandler<GenerateRefStateListCompletedEventArgs>(mClient_GenerateRefStateListCompleted);
                mClient.SetReferenceMasterCompleted -= new EventHandler<SetReferenceMasterCompletedEventArgs>(mClient_SetReferenceMasterCompleted);
                mClient.GetDesignationCompleted -= new EventHandler<GetDesignationCompletedEventArgs>(mClient_GetDesignationCompleted);
                mClient.GetFatcaMastersCompleted -= new EventHandler<GetFatcaMastersCompletedEventArgs>(mClient_GetFatcaMastersCompleted);
                mClient.GetAddProofCompleted -= new EventHandler<GetAddProofCompletedEventArgs>(mClient_GetAddProofCompleted);
                mClient.GetOccupationCompleted -= new EventHandler<FenraTo.MasterProxy.GetOccupationCompletedEventArgs>(mClient_GetOccupationCompleted);
                mClient = null;
            }

            // Detaches UI events, including those on the browse grid, which is expected to exist
            // because CrudCall always creates one.
            lkpCode.PopupClosed -= lkpCode_PopupClosed;
            lo_BrwsGrid.GridRowDoubleClicked -= lo_BrwsGrid_GridRowDoubleClicked;
            lo_BrwsGrid.GridEnterClicked -= lo_BrwsGrid_GridEnterClicked;
            lo_BrwsGrid = null;
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            this.Loaded -= UserControl_Loaded;
            cbopOccupation.Validate -= cbopOccupation_LostFocus;
            cboDesignation.PopupClosed -= cboDesignation_PopupClosed;
            cboDesignation.Validate -= cboDesignation_LostFocus;
            cbopOccupation.PopupClosed -= cbopOccupation_PopupClosed;
            cboAddproof.PopupClosed -= cboAddproof_PopupClosed;
            cboAddproof.PopupOpened -= cboAddproof_PopupOpened;
            cboAddproof.Validate -= cboAddproof_LostFocus;
            cboNationality.SelectedIndexChanged -= cboNationality_SelectedIndexChanged;
            cbopOccupation.PopupOpened -= cbopOccupation_PopupOpened;
            deDOB.PopupOpened -= deDOB_PopupOpened;
            dtofissue.PopupOpened -= dtofissue_PopupOpened;
            cboIDType.PopupClosed -= cboIDType_PopupClosed;
            cboIDType.PopupOpened -= cboIDType_PopupOpened;
            cboKYCDocument.PopupOpened -= cboKYCDocument_PopupOpened;
            cboKYCDocument.PopupClosed -= cboKYCDocument_PopupClosed;
            lePayReason1.PopupClosed -= lePayReason1_PopupClosed;
            lePayReason2.PopupClosed -= lePayReason2_PopupClosed;
            lePayReason3.PopupClosed -= lePayReason3_PopupClosed;
            lePayReason4.PopupClosed -= lePayReason4_PopupClosed;
            lePayReason5.PopupClosed -= lePayReason5_PopupClosed;

            // Drops references to cached lists and records so they can be collected once the
            // screen closes.
            lcFirmumber = null;
            lcFinancialYear = null;
            CurrCRUDState = null;
            sRepHdr = null;
            lcStr = null;
            lo_MsgStr = null;
            GenderCode = null;
            MaritialStatus = null;
            Nationality = null;
            ResidentialStatus = null;
            lstAddressType = null;
            lstUBOMaster = null;
            lstCountryMaster = null;
            lstOtherCountry = null;
            lstShortcutInfo = null;
            lstReasonMaster = null;
            _Temp = null;
            vIntroducerParam = null;
            Temp = null;
            lo_ReferenceList = null;
            _loReferenceList = null;
            lo = null;
            lstDesignation = null;
            lstFatcaMasters = null;
            lstAddProof = null;
            Occupation = null;
        }

        #endregion IBaseControl Members
    }
}
