/*
 * Lets a checker load journal vouchers for a date range and a set of filters, mark them, and send
 * the marked vouchers back as cleared. The constructor fills the filter and shortcut lists and
 * starts the product-code call. That call's completion sets whether Save is allowed and then
 * starts the exchange-list call; the branch list is fetched only when the user first unchecks the
 * entire-branch box. Refresh validates the filters held in the view model, which lives in
 * LayoutRoot.DataContext, and then requests the voucher data. The result fills the voucher grid
 * and a full detail list, from which the details grid shows the current voucher's rows. Space
 * toggles a row's RowState, and Save sends every row marked "G". Each completion handler
 * unsubscribes itself, and Dispose aborts any proxy still held.
 */
#region NameSpaces
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using FenraTo.UtilityServiceProxy;
using Model;

#endregion NameSpaces




namespace FenraTo.DayToDay.JVEntry
{
    /// <summary>
    /// Interaction logic for MakerCheckerClearance.xaml
    /// </summary>
    public partial class MakerCheckerClearance : BaseControl, IBaseControl
    {
        #region VariableDeclaration

        /// <summary>
        /// Service Proxy
        /// </summary>
        private UtilityServiceClient _proxyUtility = null;            
        /// <summary>
        /// Proxies are kept in fields so their completion handlers can unsubscribe and Dispose can
        /// abort them; _proxyday is recreated on every Refresh and Save, so it holds only the
        /// latest call's client.
        /// </summary>
        private MISReportsServiceClient _proxymis = null;
        private DayToDayServiceClient _proxyday = null;
        private MasterServiceClient _proxymaster = null;
        /// <summary>
        /// Holds the ten filter-criteria entries bound to cmbfltercritra; the entry at index 0,
        /// "All Entries", is selected on Loaded.
        /// </summary>
        private ComboBoxSource fillcombo = new ComboBoxSource();

        /// <summary>
        /// List of Data Source which is to be displayed on the grid
        /// </summary>
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Every detail row returned by the last refresh; the details grid shows only the rows
        /// whose CJVNUMBER matches the current voucher.
        /// </summary>
        private List<modJVJournaldetails> listjournaldetailsall = new List<modJVJournaldetails>();
        /// <summary>
        /// Shared unpacking target for the refresh result and the exchange-list result; whichever
        /// completes last overwrites it.
        /// </summary>
        private List<ListContainer> mList = new List<ListContainer>();
        private List<Productdesc> listproduct = new List<Productdesc>();
        /// <summary>
        /// Branch cache; an empty list makes unchecking the entire-branch box fetch branches, so an
        /// empty server reply causes another fetch on the next uncheck.
        /// </summary>
        List<PrePrintedBillSetupSC> _Branchcode = new List<PrePrintedBillSetupSC>();
        private List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// Captured from each check box's first Loaded event and null until then; their
        /// EditValueChanged handlers are attached only at that point.
        /// </summary>
        CheckEdit chkentirebranch, chkentireExch, chkentireProcCd, chkentireJVseries;
        /// <summary>
        /// Results of the Save and Clear confirmation dialogs.
        /// </summary>
        ErrorWindow.Result msg, msg2;
        /// <summary>
        /// Save permission, set from the first role-button value of the product-code reply;
        /// EnableActionControls can enable Save only while this is true.
        /// </summary>
        bool lOptionEnable = false;
        #endregion VariableDeclaration

        #region CONSTRUCTOR
        /// <summary>
        /// Sets up the view model and empty voucher and detail lists, then wires the toolbar and
        /// fills the static lists. Only Refresh starts enabled. Giving listjournal an empty list
        /// means Saveclick's Where runs on an empty sequence before any refresh instead of on a
        /// null ItemsSource.
        /// </summary>
        public MakerCheckerClearance()
        {
            InitializeComponent();
            // Assigning param writes LayoutRoot.DataContext, so the default dates of today reach
            // the bound date editors.
            param = new modMakerCheckerClearanceparam();
            param.tdStartdate = DateTime.Today;
            param.tdEnddate = DateTime.Today;

            listjournal = new List<modJVJournal>();
            listjournaldetails = new List<modJVJournaldetails>();

            _CurrActionControl = btnbasic;
            CrudNavigation();
            ShortCutBind();
            FillFilterCriteria();
            // Starts the asynchronous chain of product-code and then exchange-list loading;
            // IsLoading stays set until the replies arrive.
            getProductCode();
           
            viwgrdJournal.KeyDown += viwgrdJournal_KeyDown;
            viwgrdJournal.RowDoubleClick += viwgrdJournal_RowDoubleClick;
           EnableActionControls(true, false, false);
           // The first filter entry is selected when the control loads, not during construction.
           Loaded += MakerCheckerClearance_Loaded;
        }
        #endregion CONSTRUCTOR

        #region Property
        /// <summary>
        /// View Model
        /// </summary>
        private modMakerCheckerClearanceparam param
        {
            // Returns null when the DataContext holds any other type, so param is usable only
            // after the constructor assigns it.
            get
            {
                return LayoutRoot.DataContext as modMakerCheckerClearanceparam;
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }
        /// <summary>
        /// Backed directly by the voucher grid's ItemsSource: assigning replaces the grid rows, and
        /// reading returns null unless the source is a List&lt;modJVJournal&gt;.
        /// </summary>
        private List<modJVJournal> listjournal
        {
            get
            {
                return grdJournal.ItemsSource as List<modJVJournal>;
            }
            set
            {
                grdJournal.ItemsSource = value;
            }
        }
        /// <summary>
        /// Backed by the details grid's ItemsSource in the same way as listjournal.
        /// </summary>
        private List<modJVJournaldetails> listjournaldetails
        {
            get
            {
                return grdJournaldetails.ItemsSource as List<modJVJournaldetails>;
            }
            set
            {
                grdJournaldetails.ItemsSource = value;
            }

        }
        #endregion Property

        #region Events

      
        void MakerCheckerClearance_Loaded(object sender, RoutedEventArgs e)
        {
            cmbfltercritra.SelectedIndex = 0;
        }
      

        /// <summary>
        /// Runs once: it keeps the check box, attaches the change handler and detaches itself, so a
        /// later reload does not attach a second handler.
        /// </summary>
        private void chkEntireBrch_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirebranch = ((CheckEdit)sender);
            chkentirebranch.EditValueChanged += chkentirebranch_EditValueChanged;

            chkentirebranch.Loaded -= chkEntireBrch_Loaded;
        }

        /// <summary>
        /// Checked means all branches (tnEntirebranch = 1) and locks the branch picker. Unchecked
        /// unlocks and focuses it, and loads the branch list the first time, while _Branchcode is
        /// still empty.
        /// </summary>
        private void chkentirebranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.tnEntirebranch = 1;
                leBranch.IsEnabled = false;
            }
            else
            {
                param.tnEntirebranch = 0;
                leBranch.IsEnabled = true;
                leBranch.Focus();
                if (_Branchcode.Count == 0)
                {
                    IsLoading = true;
                    _proxyUtility = ServiceFactory.CreateUtilityServiceClient();
                    _proxyUtility.getBranchCodeCompleted += _proxyUtility_getBranchCodeCompleted;
                    _proxyUtility.getBranchCodeAsync(null);
                }
            }
        }

        private void chkexchange_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireExch = ((CheckEdit)sender);
            chkentireExch.EditValueChanged += chkentireExch_EditValueChanged;

            chkentireExch.Loaded -= chkexchange_Loaded;
        }

        /// <summary>
        /// Checked sends tnParticularexchange = 1 and locks the exchange combo; unchecked sets 0,
        /// which makes myValidation require an exchange code. The exchange list is loaded at
        /// startup, so nothing is fetched here.
        /// </summary>
        private void chkentireExch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.tnParticularexchange = 1;
                cmbExchange.IsEnabled = false;
            }
            else
            {
                param.tnParticularexchange = 0;
                cmbExchange.IsEnabled = true;
                cmbExchange.Focus();
            }
        }

        /// <summary>
        /// Rebuilds tcBranchcode from the ticked rows each time the popup closes; with branches
        /// "01" and "05" ticked it becomes "01,05", and with none ticked it becomes an empty
        /// string.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leBranch.ItemsSource == null) return;
            List<PrePrintedBillSetupSC> grdSource = leBranch.ItemsSource as List<PrePrintedBillSetupSC>;
            param.tcBranchcode = string.Join(",", (from x in grdSource where x.NSelect
                                                         select x.BRANCHCODE));
        }

        private void chkProdcd_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireProcCd = ((CheckEdit)sender);
            chkentireProcCd.EditValueChanged += chkentireProcCd_EditValueChanged;

            chkentireProcCd.Loaded -= chkProdcd_Loaded;
        }

        /// <summary>
        /// Checked sends tnProductcode = 1 and locks the product combo; unchecked sets 0, which
        /// makes myValidation require a product filter.
        /// </summary>
        private void chkentireProcCd_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.tnProductcode = 1;
                cmbProdCd.IsEnabled = false;
            }
            else
            {
                param.tnProductcode = 0;
                cmbProdCd.IsEnabled = true;
                cmbProdCd.Focus();
            }
        }

        private void chkJVSeries_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireJVseries = ((CheckEdit)sender);
            chkentireJVseries.EditValueChanged += chkentireJVseries_EditValueChanged;

            chkentireJVseries.Loaded -= chkJVSeries_Loaded;
        }

        /// <summary>
        /// Works the other way round from the other boxes: checked clears tnVoucherfilter to 0 and
        /// locks the JV range, while unchecked sets 1, which makes myValidation require both the
        /// start and end JV numbers.
        /// </summary>
        private void chkentireJVseries_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                param.tnVoucherfilter = 0;
                txtStrtJV.IsEnabled = txtEndJV.IsEnabled =false;
            }
            else
            {
                param.tnVoucherfilter = 1;
                txtStrtJV.IsEnabled = txtEndJV.IsEnabled = true;
                txtStrtJV.Focus();
            }
        }

        

        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
        }
        /// <summary>
        /// Sends tnOnlySpecialjv as 1 when checked and 0 otherwise.
        /// </summary>
        private void chkSpclJV_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
               param.tnOnlySpecialjv = 1;
            else
               param.tnOnlySpecialjv = 0;
        }

        /// <summary>
        /// Narrows the full detail list to the new current voucher; for voucher "JV12", only detail
        /// rows with CJVNUMBER "JV12" are shown. A null new item leaves the previous details in
        /// place.
        /// </summary>
        private void grdJournal_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (e.NewItem != null)
            {
                modJVJournal obj = e.NewItem as modJVJournal;
                listjournaldetails = (from x in listjournaldetailsall where x.CJVNUMBER == obj.CJVNUMBER select x).ToList();

            }
        }

        /// <summary>
        /// Space marks or unmarks the selected voucher. It needs a focused data row (handle 0 or
        /// more), a loaded grid and a user without OleClass; group rows are not toggled.
        /// </summary>
        private void viwgrdJournal_KeyDown(object sender, KeyEventArgs e)
        {
            int hndl = viwgrdJournal.FocusedRowHandle;
            if (hndl < 0)
                return;

            if (e.Key == Key.Space)
                if (grdJournal.ItemsSource != null)
                {
                    if (!CurrentUser.OleClass)
                    {
                        var Grdsource = grdJournal.ItemsSource as List<modJVJournal>;
                        if (!grdJournal.IsGroupRowHandle(hndl))
                        {


                            modJVJournal objtransflist = grdJournal.SelectedItem as modJVJournal;
                            // The maker is compared with the logged-in user after trimming and
                            // upper-casing, so "abc " and "ABC" count as the same operator and the
                            // row is left unchanged.
                            if (((App)System.Windows.Application.Current).gcUserid.ToUpper().Trim() == objtransflist.cEntrycreatedby.ToUpper().Trim())
                            {
                                MessageHelper.Show("Maker & Checker cannot be same Operator");
                                return;
                            }
                            else
                            {
                                // "A" becomes "G", and any other state becomes "A"; Saveclick
                                // sends only the "G" rows.
                                if (objtransflist.RowState == "A")
                                    objtransflist.RowState = "G";
                                else
                                    objtransflist.RowState = "A";

                            }
                        }
                        // The edit is committed before the grid's own list is read back and
                        // reassigned to ItemsSource.
                        viwgrdJournal.CommitEditing();
                        Grdsource = grdJournal.ItemsSource as List<modJVJournal>;
                        grdJournal.ItemsSource = Grdsource;

                    }
                }
        }

        private void viwgrdJournal_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            modJVJournal objBillSum = (modJVJournal)grdJournal.SelectedItem;
            if (objBillSum != null)
                if (objBillSum.CJVNUMBER.StartsWith("JV"))
                {
                    // Only numbers starting with "JV" open the manual entry screen. The settlement
                    // passed is taken from the first detail row that carries the same JV number,
                    // or 0 when no detail row carries it.
                    modJVJournaldetails objDetail = (from x in listjournaldetailsall where x.CJVNUMBER == objBillSum.CJVNUMBER select x).FirstOrDefault();
                    JVManualEntry auto = new JVManualEntry(objBillSum.CJVNUMBER, objDetail == null ? 0 : objDetail.NSETTLEMENT, "");
                    // Stretches the entry screen's grid so it fills the new tab.
                    auto.grAutoCashBank.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                    auto.grAutoCashBank.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                    AddTabItem(auto, "JV Manual Entry");
                }
        }
        #endregion Events

        #region Methods
        /// <summary>
        /// Save is enabled only if both the caller and lOptionEnable allow it; for example, Save
        /// true with lOptionEnable false leaves the button disabled.
        /// </summary>
        private void EnableActionControls(bool Refresh, bool Save, bool Excel)
        {
            btnbasic.EnableButton(ButtonType.Refresh, Refresh);
            if (Save)
                Save = lOptionEnable;
            btnbasic.EnableButton(ButtonType.Save, Save);
            btnbasic.EnableButton(ButtonType.ExportToExcel, Excel);
        }
        /// <summary>
        /// To fill the combo 
        /// </summary>
        private void FillFilterCriteria()
        {
            fillcombo.Add(new ComboBoxData { DisplayMember = "All Entries" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Cdsl Transfer" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Demat Charges" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Dividend Entries" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Interest Charges" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Mannual Entries" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Nsdl Transfer" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Offsetting Entries" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Subbrokerage Entries" });
            fillcombo.Add(new ComboBoxData { DisplayMember = "Subscription Charges" });
            cmbfltercritra.DisplayMember = "DisplayMember";
            cmbfltercritra.ItemsSource = fillcombo;
        }

        /// <summary>
        /// Fill the keyboard shortcut information
        /// </summary>
        private void ShortCutBind()
        {
            #region KeyBoard ShotCut
            // Rows shown in the shortcut-key help; the last row has no key and carries the role
            // name in STr4.
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            lstShortcutInfo.Add(new tbllds { STr3 = "Add/Mod./Del./View Role", STr4 = "JOURNALMAKERCHECKER" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
            #endregion
        }

        /// <summary>
        /// Connects toolbar actions to this screen; each delegate returns true whatever the action
        /// did.
        /// </summary>
        private void CrudNavigation()
        {
             btnbasic.RefreshFunc = () => { Refreshclick(); return true; };
             btnbasic.InfoFunc = () => { Infoclick(); return true; };
             btnbasic.SaveFunc = () => { Saveclick(); return true; };
             btnbasic.ExportToExcelFunc = () => { Excelclick(); return true; };
             btnbasic.ClearDataFunc = () => { Clearclick(); return true; };
        }

        /// <summary>
        /// Filters are validated first, then Helper.DateCheck checks the date pickers against the
        /// company's financial-year bounds. The whole param object is sent, and the reply is
        /// handled in _proxyday_getJVCheckerMakerDataCompleted.
        /// </summary>
        private void Refreshclick()
        {
            if (myValidation())
            {
                if (!Helper.DateCheck(dtStart, dtEnd, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate, null, true)) return;
                IsLoading = true;
                _proxyday = ServiceFactory.CreateDayToDayClient();
                _proxyday.getJVCheckerMakerDataCompleted += new EventHandler<getJVCheckerMakerDataCompletedEventArgs>(_proxyday_getJVCheckerMakerDataCompleted);
                _proxyday.getJVCheckerMakerDataAsync(param, null);
            }
        }
        /// <summary>
        /// Exports the voucher grid under a header built from the current filters. With
        /// tnEntirebranch 0 and tcBranchcode "01,05", the branch part reads "Branch : 01,05"; with
        /// 1 it reads "Branch : All ". The financial year is followed by "|".
        /// </summary>
        private void Excelclick()
        {
            if (grdJournal.ItemsSource != null)
            {
                this.Cursor = Cursors.Wait;
                string Reportheaderstring = "Journal Voucher Maker-Checker Verification for the Financial Year : " + CurrentCompany.FinancialYear + "|"
                                     + "Branch : " + (Convert.ToInt16(param.tnEntirebranch) == 1 ? "All " : param.tcBranchcode)
                                     + "Exchange : " + (Convert.ToInt16(param.tnParticularexchange) == 1 ? "All " : param.tcExchangecode)
                                     + "Date From :" + param.tdStartdate + " To : " + param.tdEnddate;
                // The JV number column name and a yellow print colour are passed on to
                // ExportToExcel along with the header and company phone.
                string doubleClickColumnName = "CJVNUMBER";
                string printcolor = "Yellow";
                string exportToExcelStatus = ExportToExcel.ExportDataGrid(grdJournal, "JournalMakerChecker", "JournalMakerChecker", Reportheaderstring, CurrentCompany.Telnofen, doubleClickColumnName, printcolor, AppResources.XLVersion, 0, null);
                if (!string.IsNullOrWhiteSpace(exportToExcelStatus))
                    MessageHelper.Show(exportToExcelStatus, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }
        private void Infoclick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Requires at least one row with RowState "G" and a Yes answer. The marked numbers are
        /// joined with "~Y~|" plus a trailing "~Y~|", so JV001 and JV007 become
        /// "JV001~Y~|JV007~Y~|". The reply is handled in _proxyday_InsertMakerCheckerCompleted.
        /// </summary>
        private void Saveclick()
        {
            if (listjournal.Where(x => x.RowState == "G").ToList().Count > 0)
            {
                msg = MessageHelper.Show("Would you like to Save Maker-Checker Clearance Details?", "Save", MsgBoxBtnType.ShowYesNo);
                if (msg == ErrorWindow.Result.OK)
                {
                    _proxyday = ServiceFactory.CreateDayToDayClient();
                    _proxyday.InsertMakerCheckerCompleted += new EventHandler<InsertMakerCheckerCompletedEventArgs>(_proxyday_InsertMakerCheckerCompleted);
                    _proxyday.InsertMakerCheckerAsync(6, string.Join("~Y~|", listjournal.Where(x => x.RowState == "G").Select(x => x.CJVNUMBER)) + "~Y~|", null);

                }
            }
            else
                MessageHelper.Show("No record has been selected", "Record Selection Problem", grdJournal);
        }
        /// <summary>
        /// After a Yes answer, empties the voucher, detail and full-detail lists, unlocks the
        /// filters from the check-box states and leaves only Refresh enabled.
        /// </summary>
        private void Clearclick()
        {
            msg2 = MessageHelper.Show("Do you want to Clear all data?", "Clear", MsgBoxBtnType.ShowYesNo);
            if (msg2 == ErrorWindow.Result.OK)
            {
                listjournal = new List<modJVJournal>();
                listjournaldetails = new List<modJVJournaldetails>();
                listjournaldetailsall = new List<modJVJournaldetails>();
                EnableCtrls(true, "ClearCall");
                this.EnableActionControls(true, false, false);
            }
        }

        /// <summary>
        /// Checks run in order, and the first failure shows a message with focus on the related
        /// control and returns false. An exchange is required only when tnParticularexchange is 0,
        /// and a product only when tnProductcode is 0.
        /// </summary>
        private bool myValidation()
        {
            if (param.tnParticularexchange == 0 && String.IsNullOrWhiteSpace(param.tcExchangecode))
            {
                MessageHelper.Show("At least select one Exchange", "Exchange Problem", cmbExchange);
                return false;
            }
            if (param.tnProductcode == 0 && string.IsNullOrEmpty(param.tcProductfilter))
            {
                MessageHelper.Show("At least select one Product", "Product Problem", cmbProdCd);
                return false;
            }
            // With the JV range active, both ends are required; when both are empty, only the
            // start-number message is shown.
            if (param.tnVoucherfilter==1)
            {
                if (string.IsNullOrWhiteSpace(param.tcStartjvnumber) || string.IsNullOrWhiteSpace(param.tcEndjvnumber))
                {
                    if (string.IsNullOrWhiteSpace(param.tcStartjvnumber))
                        MessageHelper.Show("Start JV Number cannot be left empty", "Start JV Number Problem", txtStrtJV);
                    else
                        MessageHelper.Show("End JV Number cannot be left empty", "End JV Number Problem", txtEndJV);
                    return false;
                }
            }
            return true;

        }

        /// <summary>
        /// value is applied to every filter check box, the dates, the criteria combo and the
        /// special-JV box. After a refresh ("RefreshCall"), the pickers simply follow value.
        /// Otherwise each picker follows its check box: with value true, a checked "entire" box
        /// gives IsChecked == true, so the picker is disabled, and an unchecked box leaves it
        /// enabled.
        /// </summary>
        private void EnableCtrls(bool value,string calledfrom)
        {
            chkentirebranch.IsEnabled= chkentireExch.IsEnabled = chkentireProcCd.IsEnabled = dtStart.IsEnabled = dtEnd.IsEnabled = chkentireJVseries.IsEnabled = cmbfltercritra.IsEnabled = chkSpclJV.IsEnabled = value;
            if (calledfrom != "RefreshCall")
            {
                leBranch.IsEnabled = (chkentirebranch.IsChecked == value) ? !value : value;
                cmbExchange.IsEnabled = (chkentireExch.IsChecked == value) ? !value : value;
                cmbProdCd.IsEnabled = (chkentireProcCd.IsChecked == value) ? !value : value;
                txtStrtJV.IsEnabled = txtEndJV.IsEnabled = (chkentireJVseries.IsChecked == value) ? !value : value;
            }
            else
                leBranch.IsEnabled = txtStrtJV.IsEnabled = txtEndJV.IsEnabled = cmbExchange.IsEnabled = cmbProdCd.IsEnabled = value;
           
        }
        /// <summary>
        /// Fill the product codes
        /// </summary>
        private void getProductCode()
        {
            IsLoading = true;
            _proxymaster = ServiceFactory.CreateMasterClient();
            _proxymaster.getpoductCodeCompleted += _proxymaster_getpoductCodeCompleted;
            _proxymaster.getpoductCodeAsync("brJournalDrC1826", null);
        }

        /// <summary>
        /// Unsubscribes first so a reused client does not call this twice. The first role-button
        /// value sets both lOptionEnable and the Save button. The exchange list is requested only
        /// when the product list is not empty, so with no products the exchange combo stays
        /// unfilled.
        /// </summary>
        void _proxymaster_getpoductCodeCompleted(object sender, getpoductCodeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymaster.getpoductCodeCompleted -= _proxymaster_getpoductCodeCompleted;
            try
            {
                if (e.RoleButton != null && e.RoleButton.Count > 0)
                {
                    lOptionEnable = Convert.ToBoolean(e.RoleButton[0]);
                    btnbasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.RoleButton[0]));
                }
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out listproduct, true))
                {
                    if (listproduct.Count > 0)
                    {
                        cmbProdCd.DisplayMember = "CPRODUCTDESCRIPTION";
                        cmbProdCd.ValueMember = "NPRODUCTCODE";
                        cmbProdCd.ItemsSource = listproduct;
                        cmbProdCd.SelectedIndex = 0;
                        IsLoading = true;
                        _proxymis = ServiceFactory.CreateMISReportsClient();
                        _proxymis.getExchangeDetailsWithBookTypeCompleted += _proxymis_getExchangeDetailsWithBookTypeCompleted;
                        _proxymis.getExchangeDetailsWithBookTypeAsync(null);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// The reply holds two packed lists: index 0 has the vouchers and index 1 their details. An
        /// empty voucher list shows a message and keeps the Refresh-only state. Otherwise Refresh
        /// is disabled, Save and Excel are enabled, and the filters are locked until a Clear or a
        /// successful Save.
        /// </summary>
        void _proxyday_getJVCheckerMakerDataCompleted(object sender, getJVCheckerMakerDataCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyday.getJVCheckerMakerDataCompleted -= _proxyday_getJVCheckerMakerDataCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out mList))
                {
                    listjournaldetailsall = DeCompressor.Execute<List<modJVJournaldetails>>(mList[1].ListItem);
                    // The visible details are emptied only when the new full list is empty;
                    // otherwise they keep showing the previous selection until the current row
                    // changes.
                    if(listjournaldetailsall.Count ==0)
                        listjournaldetails = new List<modJVJournaldetails>();
                    listjournal = DeCompressor.Execute<List<modJVJournal>>(mList[0].ListItem);
                    if (listjournal.Count == 0)
                    {
                        MessageHelper.Show("No data Found", "No data");
                        return;
                    }
                    EnableActionControls(false, true, true);
                    EnableCtrls(false, "RefreshCall");
                }
            }

            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On success, clears all voucher data and returns to the Refresh-only state with the
        /// filters unlocked from their check boxes; a failed call leaves the marked rows in place
        /// for another try.
        /// </summary>
        private void _proxyday_InsertMakerCheckerCompleted(object sender, InsertMakerCheckerCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyday.InsertMakerCheckerCompleted -= _proxyday_InsertMakerCheckerCompleted;

            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    MessageHelper.Show("Journal Voucher Entry updated to Sql Server", "Journal Voucher Updation");
                    listjournal = new List<modJVJournal>();
                    listjournaldetails = new List<modJVJournaldetails>();
                    listjournaldetailsall = new List<modJVJournaldetails>();
                    EnableActionControls(true, false, false);
                    EnableCtrls(true, "SaveCall");
                }
            }
            catch (Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The exchange CODE serves as both the displayed and the stored value.
        /// </summary>
        private void _proxymis_getExchangeDetailsWithBookTypeCompleted(object sender, getExchangeDetailsWithBookTypeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymis.getExchangeDetailsWithBookTypeCompleted -= _proxymis_getExchangeDetailsWithBookTypeCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out mList))
                {
                    cmbExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                    cmbExchange.DisplayMember = "CODE";
                    cmbExchange.ValueMember = "CODE";
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// An empty branch list shows a message and leaves the picker without items. Otherwise the
        /// picker gets a copy of the list, tcBranchcode starts as the first branch code, and every
        /// item is selected; leBranch_PopupClosed later rebuilds tcBranchcode from the ticked rows.
        /// </summary>
        void _proxyUtility_getBranchCodeCompleted(object sender, getBranchCodeCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyUtility.getBranchCodeCompleted -= _proxyUtility_getBranchCodeCompleted;

            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out mContainer, true))
                {
                    _Branchcode = DeCompressor.Execute<List<PrePrintedBillSetupSC>>(mContainer[0].ListItem);
                    if (_Branchcode.Count == 0)
                    {
                        MessageHelper.Show("No Branch Exist in Branch Master", "No Branch Code");
                        return;
                    }
                    leBranch.ItemsSource = _Branchcode.ToList();
                    param.tcBranchcode = _Branchcode.FirstOrDefault().BRANCHCODE;
                    leBranch.SelectAllItems();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion Methods

        #region IBaseControl
        public string GetTitle()
        {
            return "Maker-Checker Clearance";
        }

        /// <summary>
        /// Focus goes first to the start date.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return dtStart;
            }
        }

        /// <summary>
        /// Handlers are removed from each proxy before Abort, so no completion handler runs against
        /// controls that are cleared later here. The check boxes are null-checked because they are
        /// captured only on Loaded. The grid, combo, list and field references are then released,
        /// and LayoutRoot last, because param reads and writes LayoutRoot.DataContext.
        /// </summary>
        public void Dispose()
        {

            if (_proxyUtility != null)
            {
                _proxyUtility.getBranchCodeCompleted -= _proxyUtility_getBranchCodeCompleted;
                _proxyUtility.Abort();
            }
            _proxyUtility = null;

            if (_proxyday != null)
            {
                _proxyday.InsertMakerCheckerCompleted -= _proxyday_InsertMakerCheckerCompleted;
                _proxyday.getJVCheckerMakerDataCompleted -= _proxyday_getJVCheckerMakerDataCompleted;
                _proxyday.Abort();
            }
            _proxyday = null;

            if (_proxymaster != null)
            {
                _proxymaster.getpoductCodeCompleted -= _proxymaster_getpoductCodeCompleted;
                _proxymaster.Abort();
            }
            _proxymaster = null;
            if (_proxymis != null)
            {
                _proxymis.getExchangeDetailsWithBookTypeCompleted -= _proxymis_getExchangeDetailsWithBookTypeCompleted;
                _proxymis.Abort();
            }
            _proxymis = null;


            viwgrdJournal.KeyDown -= viwgrdJournal_KeyDown;
            viwgrdJournal.RowDoubleClick -= viwgrdJournal_RowDoubleClick;
            grdJournal.CurrentItemChanged -= grdJournal_CurrentItemChanged;
            Loaded -= MakerCheckerClearance_Loaded;


            if (chkentirebranch != null)
            {
                chkentirebranch.Loaded -= chkEntireBrch_Loaded;
                chkentirebranch.EditValueChanged -= chkentirebranch_EditValueChanged;
            }
            if (chkentireExch != null)
            {
                chkentireExch.Loaded -= chkexchange_Loaded;
                chkentireExch.EditValueChanged -= chkentireExch_EditValueChanged;
            }
            if (chkentireProcCd != null)
            {
                chkentireProcCd.Loaded -= chkProdcd_Loaded;
                chkentireProcCd.EditValueChanged -= chkentireProcCd_EditValueChanged;
                chkentireProcCd.Loaded -= chkProdcd_Loaded;
            }
            if (chkentireJVseries != null)
            {
                chkentireJVseries.EditValueChanged -= chkentireJVseries_EditValueChanged;
                chkentireJVseries.Loaded -= chkJVSeries_Loaded;
            }

            if (chkSpclJV != null)
                chkSpclJV.EditValueChanged -= chkSpclJV_EditValueChanged;

            leBranch.PopupClosed -= leBranch_PopupClosed;

            // Drops the cached branch list, so the branch picker can no longer be refilled from
            // it.
            _Branchcode.Clear();
            _Branchcode = null;

            chkentirebranch.DataContext = null;
            chkentirebranch = null;
            chkentireExch.DataContext = null;
            chkentirebranch = null;
            chkentireJVseries.DataContext = null;
            chkentirebranch = null;
            chkentireProcCd.DataContext = null;
            chkentirebranch = null;
            chkSpclJV.DataContext = null;
            chkentirebranch = null;


            cmbExchange.DisplayMember = null;
            cmbExchange.DataContext = null;
            cmbExchange.Items.Clear();
            cmbExchange = null;
            cmbfltercritra.DisplayMember = null;
            cmbfltercritra.DataContext = null;
            cmbfltercritra.Items.Clear();
            cmbfltercritra = null;
            cmbProdCd.DisplayMember = null;
            cmbProdCd.DataContext = null;
            cmbProdCd.Items.Clear();
            cmbProdCd = null;
            dtEnd.DataContext = null;
            dtEnd = null;
            dtStart.DataContext = null;
            dtEnd = null;
            fillcombo.Clear();
            fillcombo = null;
            if (grdJournal != null)
            {
                grdJournal.DataContext = null;
                grdJournal.ItemsSource = null;
            }
            if (grdJournaldetails != null)
            {
                grdJournaldetails.Columns.Clear();
                grdJournaldetails.DataContext = null;
                grdJournaldetails.ItemsSource = null;
            }
            leBranch.DisplayMember = null;
            leBranch.DataContext = null;
            leBranch = null;

            // These properties write to the grids' ItemsSource, so the final null assignments also
            // detach the grids from their lists.
            listjournal = new List<modJVJournal>();
            listjournal.Clear();
            listjournal = null;

            listjournaldetails = new List<modJVJournaldetails>();
            listjournaldetails.Clear();
            listjournaldetails = null;

            listjournaldetailsall.Clear();
            listjournaldetailsall = null;
            
            listproduct.Clear();
            listproduct = null;

            lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            mContainer.Clear();
            mContainer = null;

            mList.Clear();
            mList = null;

            // param writes through to LayoutRoot.DataContext, so after the last assignment the
            // DataContext is null.
            LayoutRoot.DataContext = null;
            param = new modMakerCheckerClearanceparam();
            param = null;

            txtEndJV.DataContext = null;
            txtEndJV = null;
            txtStrtJV.DataContext = null;
            txtStrtJV = null;

           // Clearing Content detaches the visual tree before LayoutRoot itself is released.
           Content = null;
            DataContext = null;

            LayoutRoot = null;
        }
        #endregion
    }
}
