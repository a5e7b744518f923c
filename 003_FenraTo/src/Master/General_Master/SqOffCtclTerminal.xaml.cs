/*
 * One screen serves four masters, chosen by the option code given to the constructor: the Sq-Off
 * CTCL terminal master, scrip group turn charges, commodity group charges and Finacle bank
 * charges. The constructor wires the CRUD toolbar callbacks and then calls FillViewData.
 * FillViewData sets which fields are required and visible for the option and asks the master
 * service for data; its completion handler unpacks the records, exchanges and bank codes and shows
 * the first record. Add, Edit and Delete set CurrCRUDState, which Assign turns into the action
 * code, and Save and Delete both send that parameter through the same service call. Browse and
 * Excel both fill the SearchBox grid set up by GenerateBrowseWindow and log an option-history
 * entry.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;
using Model;
using TalteTra;
using AppControls;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;

namespace FenraTo.Master.General_Master
{
    public partial class SqOffCtclTerminal : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the toolbar callbacks, or empty after
        /// FillViewData; Assign sends its first letter as the action code and the save handler
        /// shows the whole word.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Zero-based index from the pager, though a fresh load resets it to 1.
        /// </summary>
        private int ln_RecNo = 1;
        /// <summary>
        /// Record count from the last load, handed to the pager.
        /// </summary>
        private int ln_MaxRecNo = 0;
        /// <summary>
        /// Terminal id captured when Edit starts, so an update can send the old id alongside the
        /// edited one.
        /// </summary>
        private string EditTerminal = string.Empty;
        /// <summary>
        /// Option code from the constructor; it picks layout, required fields, browse columns,
        /// titles and export headers, and it is sent to the service with every load and save.
        /// </summary>
        private string OptionTyp = string.Empty;
        /// <summary>
        /// Working values for the Excel export only; they are rebuilt on each export.
        /// </summary>
        private string sRepHdr = string.Empty;
        private string lcFieldname = string.Empty;
        private string lcColorStyle = string.Empty;
        private string lcStr = string.Empty;

        /// <summary>
        /// Exchange list from the load response, bound to the exchange combo on Add.
        /// </summary>
        List<getExchangemaster> _Exchange = new List<getExchangemaster>();
        /// <summary>
        /// Records for the current option, from container 0 of the load response; form, pager,
        /// browse grid and export all read this list.
        /// </summary>
        List<SqOffCtclTerminalSC> _SqOffCtclTerminal = new List<SqOffCtclTerminalSC>();
        /// <summary>
        /// Bank code list from container 2 of the load response, bound to the bank code combo by
        /// Add and Edit.
        /// </summary>
        List<getClientlisttable> _Client = new List<getClientlisttable>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// Rebuilt from the form on every Assign call.
        /// </summary>
        SqOffCtclTerminalParam SqOffParam = null;
        /// <summary>
        /// Containers unpacked from the load response, read by fixed index: 0 records, 1 exchanges,
        /// 2 bank codes.
        /// </summary>
        List<ListContainer> mContainer = null;

        /// <summary>
        /// A new master client is created for each load, save and delete, and a new add-on client
        /// for each history entry; Dispose aborts whichever is current.
        /// </summary>
        MasterServiceClient mClient = null; AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Browse replaces this with a new instance, while Excel reuses whichever instance is
        /// current.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// OptionTyp must be set before ShortCutBind and FillViewData, because both branch on it.
        /// </summary>
        public SqOffCtclTerminal(string Option)
        {
            OptionTyp = Option;
            InitializeComponent();
            _CurrCRUDControl = btnBasic;
            CrudNavigation();
            ShortCutBind();
            FillViewData();
        }

        /// <summary>
        /// Each callback returns true so the toolbar carries on. Add, Edit and Delete set the mode
        /// before running, so Assign sees the right action. Save leaves the mode as it is, and
        /// Cancel reloads through FillViewData, which clears the mode.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; };
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; };
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; };
            btnBasic.SaveFunc = () => { btnBasic_SaveClick(); return true; };
            btnBasic.ExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnBasic.BrowseFunc = () => { btnBasic_BrowseClick(); return true; };
            btnBasic.CancelFunc = () => { FillViewData(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            btnBasic.ValidateFunc = () => { return Validate(); };
        }

        /// <summary>
        /// A false result is returned to the toolbar through ValidateFunc after the error is shown.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// STr4 of the Add, Edit and Delete rows holds a code chosen by OptionTyp. The commodity
        /// option uses one code for all three, and any option other than the three charge options
        /// gets the SQOFFTERMINAL codes. The other rows have no STr4.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data",STr4= OptionTyp == "brExtraCharg2462" ?"SCRIPTGRPTURNCHGADD" : OptionTyp == "brExtraCharg2654" ? "FINACLEBANKCHGADD" : OptionTyp == "brExtraCharg2638" ? "COMMODITYGROUPCHARGES" : "SQOFFTERMINALADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = OptionTyp == "brExtraCharg2462" ? "SCRIPTGRPTURNCHGEDIT" : OptionTyp == "brExtraCharg2654" ? "FINACLEBANKCHGEDIT" : OptionTyp == "brExtraCharg2638" ? "COMMODITYGROUPCHARGES" : "SQOFFTERMINALEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = OptionTyp == "brExtraCharg2462" ? "SCRIPTGRPTURNCHGDEL" : OptionTyp == "brExtraCharg2654" ? "FINACLEBANKCHGDEL" : OptionTyp == "brExtraCharg2638" ? "COMMODITYGROUPCHARGES" : "SQOFFTERMINALDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Clears the mode, then for each known option turns off the required flag on fields that
        /// option does not use and shows or hides its layout groups. Any other option keeps the
        /// XAML defaults. It then creates a new client and starts the load. The form is rebuilt in
        /// mClient_getSqOffCtclTerminalDetailsCompleted.
        /// </summary>
        private void FillViewData()
        {
            CurrCRUDState = string.Empty;
            if (OptionTyp.Equals("brExtraCharg2462"))
            {
                MyControlManager.SetIsRequired(ctxtTerminalID, false);
                MyControlManager.SetIsRequired(ntxtFrmTurn, false);
                MyControlManager.SetIsRequired(ntxtTotTurn, false);
                MyControlManager.SetIsRequired(ntxtPers, false);
                MyControlManager.SetIsRequired(ctxtChargeCode, false);
                MyControlManager.SetIsRequired(ctxtBankAc, false);
                MyControlManager.SetIsRequired(ctxtReff, false);
                MyControlManager.SetIsRequired(ctxtNarr, false);
                MyControlManager.SetIsRequired(cboBankCode, false);
                lytTermID.Visibility = Visibility.Collapsed;
                lytIntBook.Visibility = lytPers.Visibility = Visibility.Visible;
                layoutGroup1.Header = "Scrip Group Turn charges";
                grpSq2.Header = "Scrip Group Turn Charges Details";
            }
            else if (OptionTyp.Equals("brExtraCharg2638"))
            {
                MyControlManager.SetIsRequired(ctxtTerminalID, false);
                MyControlManager.SetIsRequired(ctxtInterBook, false);
                MyControlManager.SetIsRequired(ctxtChargeCode, false);
                MyControlManager.SetIsRequired(ctxtBankAc, false);
                MyControlManager.SetIsRequired(ctxtReff, false);
                MyControlManager.SetIsRequired(ctxtNarr, false);
                MyControlManager.SetIsRequired(cboBankCode, false);
                lytTermID.Visibility = Visibility.Collapsed;
                lytGroupCode.Visibility = lytFrmTurn.Visibility = lytTotTurn.Visibility = lytPers.Visibility = Visibility.Visible;
                layoutGroup1.Header = "Commodity Group Charges"; grpSq2.Header = "Commodity Group Charges";
                // The commodity percentage accepts up to three integer digits and seven decimals,
                // capped at 999.9999999.
                ntxtPers.Mask = "0##.0000000;";
                ntxtPers.MaxValue = 999.9999999m;
                ntxtPers.MaxLength = 10;
                // With Edit hidden, only Add and Delete are offered for commodity rows.
                btnBasic.ShowEdit = false;
            }
            else if (OptionTyp.Equals("brExtraCharg2654"))
            {
                MyControlManager.SetIsRequired(ctxtTerminalID, false);
                MyControlManager.SetIsRequired(ntxtFrmTurn, false);
                MyControlManager.SetIsRequired(ntxtTotTurn, false);
                MyControlManager.SetIsRequired(ntxtPers, false);
                MyControlManager.SetIsRequired(ctxtInterBook, false);
                MyControlManager.SetIsRequired(ctxtChargeCode, false);
                MyControlManager.SetIsRequired(ctxtBankAc, false);
                MyControlManager.SetIsRequired(ctxtReff, false);
                MyControlManager.SetIsRequired(ctxtNarr, false);
                MyControlManager.SetIsRequired(cboBankCode, false);
                lytExch.Visibility = lytTermID.Visibility = lytTermID.Visibility = Visibility.Collapsed;
                lytChargCode.Visibility = lytBankAc.Visibility = lytReff.Visibility = lytNarr.Visibility = lytBankCode.Visibility = Visibility.Visible;
                layoutGroup1.Header = "Finacle Bank Charges Detail";
                grpSq2.Header = "Finacle Bank Charges";
            }
            else if (OptionTyp.Equals("brGeneralMas2122"))
            {
                MyControlManager.SetIsRequired(ctxtInterBook, false);
                MyControlManager.SetIsRequired(ntxtFrmTurn, false);
                MyControlManager.SetIsRequired(ntxtTotTurn, false);
                MyControlManager.SetIsRequired(ntxtPers, false);
                MyControlManager.SetIsRequired(ctxtChargeCode, false);
                MyControlManager.SetIsRequired(ctxtBankAc, false);
                MyControlManager.SetIsRequired(ctxtReff, false);
                MyControlManager.SetIsRequired(ctxtNarr, false);
                MyControlManager.SetIsRequired(cboBankCode, false);
            }
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getSqOffCtclTerminalDetailsCompleted += new EventHandler<getSqOffCtclTerminalDetailsCompletedEventArgs>(mClient_getSqOffCtclTerminalDetailsCompleted);
            // OptionTyp is the only argument, so the response holds the lists for this option;
            // IsLoading is cleared in the completion handler.
            mClient.getSqOffCtclTerminalDetailsAsync(OptionTyp, null);
            IsLoading = true;
        }

        /// <summary>
        /// Used by Add and again after a successful insert to reset the form for the next entry.
        /// The pager is disabled so paging cannot swap the DataContext mid-entry. Every input is
        /// enabled and cleared, numbers are set to zero, and the combos are rebound to the last
        /// loaded lists with their first item selected.
        /// </summary>
        public void AddFunction()
        {
            myPager.IsEnabled = false;
            ccboExch.IsEnabled = ctxtInterBook.IsEnabled = ntxtPers.IsEnabled = ctxtTerminalID.IsEnabled = ntxtFrmTurn.IsEnabled = ntxtTotTurn.IsEnabled = cboGrpcode.IsEnabled = ctxtChargeCode.IsEnabled = ctxtBankAc.IsEnabled = ctxtReff.IsEnabled = ctxtNarr.IsEnabled = cboBankCode.IsEnabled = true;
            ctxtInterBook.Text = ctxtTerminalID.Text = cboBankCode.Text = ctxtChargeCode.Text = ctxtBankAc.Text = ctxtReff.Text = ctxtNarr.Text = string.Empty;
            ntxtFrmTurn.Value = ntxtTotTurn.Value = ntxtPers.Value = 0;
            cboBankCode.ItemsSource = _Client;
            // The bank code and exchange combos display and store the same column, so Assign's
            // .Text reads carry that code.
            cboBankCode.DisplayMember = cboBankCode.ValueMember = "OOWNCODE";
            cboBankCode.SelectedIndex = 0;
            ccboExch.Clear();
            ccboExch.ItemsSource = _Exchange;
            ccboExch.DisplayMember = ccboExch.ValueMember = "CODE";
            ccboExch.SelectedIndex = 0;
            cboGrpcode.Clear();
            cboGrpcode.SelectedIndex = 0;
        }

        /// <summary>
        /// Each Set call takes one argument per column, and the arguments of all the calls line up
        /// by position: header, width, data type, field name, visibility and summary flag. The
        /// terminal master gets two columns, scrip group turn three, and the commodity and bank
        /// options five. An unknown option leaves the grid unconfigured.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            if (OptionTyp.Equals("brGeneralMas2122"))
            {
                mSearchBox.SetTitle("Browse Sq-Off CTCL Terminal Master");
                mSearchBox.SetFieldHeader("Exchange", "Terminal Id");
                mSearchBox.SetColumnWidth("100", "140");
                mSearchBox.SetDataType("C", "C");
                mSearchBox.SetFieldName("CEXCHANGE", "CSQOFFCTCLTERMINALID");
                mSearchBox.SetColumnVisible("Y", "Y");
                mSearchBox.SetColumnSummary("N", "N");

            }
            else if (OptionTyp.Equals("brExtraCharg2462"))
            {
                mSearchBox.SetTitle("Browse Scrip Group Turn charges");
                mSearchBox.SetFieldHeader("Exchange", "Internal Booktype", "Percentage");
                mSearchBox.SetColumnWidth("100", "60", "180");
                mSearchBox.SetDataType("C", "C", "N7");
                mSearchBox.SetFieldName("CEXCHANGE", "CINTERNALBOOKTYPECODE", "NPERCENTAGE");
                mSearchBox.SetColumnVisible("Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N");
            }
            else if (OptionTyp.Equals("brExtraCharg2638"))
            {
                mSearchBox.SetTitle("Browse Commodity Group Charges");
                mSearchBox.SetFieldHeader("Exchange", "Group Code", "From Turnover", "To Tunover", "Percentage");
                mSearchBox.SetColumnWidth("100", "50", "150", "150", "150");
                mSearchBox.SetDataType("C", "C", "N4", "N4", "N7");
                mSearchBox.SetFieldName("CEXCHANGE", "CGROUPCODE", "NFROMTURNOVER", "NTOTURNOVER", "NPERCENTAGE");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N");
            }
            else if (OptionTyp.Equals("brExtraCharg2654"))
            {
                mSearchBox.SetTitle("Finacle Bank Charges Detail");
                mSearchBox.SetFieldHeader("Charge Code", "Bank Account", "Reff.", "Narration", "Bank Code");
                mSearchBox.SetColumnWidth("90", "120", "60", "130", "150");
                mSearchBox.SetDataType("C", "C", "C", "C", "C");
                mSearchBox.SetFieldName("CCHARGECODE", "CBANKACCOUNTNUMBER", "CREFERENCE", "CNARRATION", "OOWNCODE");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N");
            }
        }

        /// <summary>
        /// Runs only when records are loaded. The history call's completion only unsubscribes, so
        /// the browse does not wait for it. A new SearchBox is opened as an extra tab titled from
        /// TitleHint and bound to the current records.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            if (_SqOffCtclTerminal != null && _SqOffCtclTerminal.Count > 0)
            {
                if (OptionTyp.Equals("brGeneralMas2122"))
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Master - General Master II", "Sq - Off CTCL Terminal Master Details - Browse Click", 2122);
                }
                else if (OptionTyp.Equals("brExtraCharg2462"))
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Master - Extra Charges", "Scrip Group Turn charges - Browse Click", 2462);
                }
                else if (OptionTyp.Equals("brExtraCharg2638"))
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Master - Extra Charges", "Commodity Group Charges - Browse Click", 2638);
                }
                else if (OptionTyp.Equals("brExtraCharg2654"))
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Master - Extra Charges", " Finacle Bank Charges Detail - Browse Click", 5555);
                }
                base.IsLoading = true;
                // A new search box for each browse, so the double-click handler is attached to the
                // instance that is shown.
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                base.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _SqOffCtclTerminal;
                base.IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        private void btnBasic_AddClick()
        {
            AddFunction();
        }

        /// <summary>
        /// The current terminal id is saved before the user can change it. Exchange, group code,
        /// book type and charge code are locked as the record's key, and the terminal id stays
        /// editable so Assign can send both old and new ids.
        /// </summary>
        private void btnBasic_EditClick()
        {
            if (_SqOffCtclTerminal != null && _SqOffCtclTerminal.Count > 0)
            {
                myPager.IsEnabled = false;
                EditTerminal = ctxtTerminalID.Text;
                ccboExch.IsEnabled = cboGrpcode.IsEnabled = ctxtInterBook.IsEnabled = ctxtChargeCode.IsEnabled = false;
                ctxtTerminalID.IsEnabled = ntxtFrmTurn.IsEnabled = ntxtTotTurn.IsEnabled = ntxtPers.IsEnabled = ctxtBankAc.IsEnabled = ctxtReff.IsEnabled = ctxtNarr.IsEnabled = cboBankCode.IsEnabled = true;
                cboBankCode.ItemsSource = _Client;
                cboBankCode.DisplayMember = cboBankCode.ValueMember = "OOWNCODE";
            }
            else
            {
                MessageHelper.Show("No data for edit", "No Record"); 
            }
        }

        /// <summary>
        /// Index is zero-based; an index at or beyond the count is ignored and the current record
        /// stays on screen.
        /// </summary>
        private void FetchingRecord(Int32 nRecordNo)
        {
            if (nRecordNo < _SqOffCtclTerminal.Count)
            {
                Layoutroot.DataContext = _SqOffCtclTerminal[nRecordNo];
            }
        }

        /// <summary>
        /// Reuses the current search box: it configures and opens it, binds the records, exports
        /// only if the grid shows rows, and closes it in either case. The wait cursor covers only
        /// the export.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            if (_SqOffCtclTerminal != null && _SqOffCtclTerminal.Count > 0)
            {
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _SqOffCtclTerminal;
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    if (OptionTyp.Equals("brGeneralMas2122"))
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                        mOptionHistory.OptionHistoryAsync("Master - General Master II", "Sq - Off CTCL Terminal Master Details - Excel Click", 2122);
                    }
                    else if (OptionTyp.Equals("brExtraCharg2462"))
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                        mOptionHistory.OptionHistoryAsync("Master - Extra Charges", "Scrip Group Turn charges - Excel Click", 2462);
                    }
                    else if (OptionTyp.Equals("brExtraCharg2638"))
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                        mOptionHistory.OptionHistoryAsync("Master - Extra Charges", "Commodity Group Charges - Excel Click", 2638);
                    }
                    else if (OptionTyp.Equals("brExtraCharg2654"))
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                        mOptionHistory.OptionHistoryAsync("Master - Extra Charges", "Finacle Bank Charges Detail - Excel Click", 5555);
                    }
                    this.Cursor = Cursors.Wait;
                    // Example: for brExtraCharg2462 the header is "Scrip Group Turn Charges
                    // Details For F.Y." followed by the financial year. Any option not matched
                    // earlier gets the Finacle header.
                    sRepHdr = (OptionTyp == "brGeneralMas2122" ? "Sq - Off CTCL Terminal Master Details For F.Y." : OptionTyp == "brExtraCharg2462" ? "Scrip Group Turn Charges Details For F.Y." : OptionTyp == "brExtraCharg2638" ? "Commodity Group Charges For F.Y." : "Finacle Bank Charges Detail F.Y.") + CurrentCompany.FinancialYear;
                    lcFieldname = "CEXCHAGE"; lcColorStyle = "Cyan";
                    // Sheet and file names are "SqOffMaster" for the terminal master and
                    // "ScripGrpChr" for every other option.
                    lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, OptionTyp == "brGeneralMas2122" ? "SqOffMaster" : "ScripGrpChr", OptionTyp == "brGeneralMas2122" ? "SqOffMaster" : "ScripGrpChr", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                    // A non-blank string returned by the export is shown to the user.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// Builds the service parameter from the form. CurrCRUDState must be non-empty, since
        /// Substring(0, 1) on the empty string left by FillViewData throws. Its first letter ("I",
        /// "U" or "D") becomes icuact. Every field is copied whatever the option, so hidden fields
        /// go out with whatever they hold.
        /// </summary>
        private SqOffCtclTerminalParam Assign()
        {
            SqOffParam = new SqOffCtclTerminalParam();
            SqOffParam.icfirmnumber = FenraTo.CurrentCompany.Firmnumber;
            SqOffParam.icexchange = ccboExch.Text;
            // On update the old id captured in Edit is sent as icterminalid and the edited,
            // trimmed text as icNewTerminalid. Insert and delete send only the current trimmed
            // text.
            if (CurrCRUDState.Substring(0, 1) == "U")
            {
                SqOffParam.icNewTerminalid = ctxtTerminalID.Text.Trim();
                SqOffParam.icterminalid = EditTerminal;
            }
            else  SqOffParam.icterminalid = ctxtTerminalID.Text.Trim();
            SqOffParam.CINTERNALBOOKTYPECODE = ctxtInterBook.Text;
            // Editor values are converted to double, e.g. 12.5 becomes 12.5.
            SqOffParam.NPERCENTAGE = Convert.ToDouble(ntxtPers.Value);
            SqOffParam.icuact = CurrCRUDState.Substring(0, 1);
            SqOffParam.CGROUPCODE = cboGrpcode.Text;
            SqOffParam.NFROMTURNOVER = Convert.ToDouble(ntxtFrmTurn.Value); SqOffParam.NTOTURNOVER = Convert.ToDouble(ntxtTotTurn.Value);
            SqOffParam.CCHARGECODE = ctxtChargeCode.Text; SqOffParam.CBANKACCOUNTNUMBER = ctxtBankAc.Text; SqOffParam.CREFERENCE = ctxtReff.Text; SqOffParam.CNARRATION = ctxtNarr.Text; SqOffParam.CBANKCODE = cboBankCode.Text;
            return SqOffParam;
        }

        /// <summary>
        /// The mode is not changed here, so Assign reflects whichever of Add or Edit started the
        /// entry.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcSqOffTermMastCompleted += new EventHandler<ExProcSqOffTermMastCompletedEventArgs>(mClient_ExProcSqOffTermMastCompleted);
            mClient.ExProcSqOffTermMastAsync(Assign(), OptionTyp);
            base.IsLoading = true;
        }

        /// <summary>
        /// Same service call as Save; the mode "Deleted" makes Assign send action "D" for the
        /// record bound to the form.
        /// </summary>
        private void btnBasic_DeleteClick()
        {
            if (_SqOffCtclTerminal != null && _SqOffCtclTerminal.Count > 0)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcSqOffTermMastCompleted += new EventHandler<ExProcSqOffTermMastCompletedEventArgs>(mClient_ExProcSqOffTermMastCompleted);
                mClient.ExProcSqOffTermMastAsync(Assign(), OptionTyp);
                base.IsLoading = true;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
            }
        }

        /// <summary>
        /// NewValue is one-based; page 3 maps to list index 2.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }
        
        /// <summary>
        /// Ignored with a message while adding or editing, so the form is not overwritten
        /// mid-entry. Otherwise the focused grid row is mapped to its list index, so a sorted or
        /// filtered grid still opens the right record, and the pager is synced to it.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            { 
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                // BeginInvoke queues the switch back to the first tab, so it runs after this
                // handler returns.
                this.Dispatcher.BeginInvoke(new Action(()=> { TabControl.SelectedIndex = 0; }));
            if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
            {
                    // GetListIndexByRowHandle turns the grid's row handle into a position in
                    // _SqOffCtclTerminal.
                    Int32 a = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                FetchingRecord(a);
                // The pager keeps a zero-based index but shows one-based text; list index 4 shows
                // as "5".
                myPager._CurrRec = a;
                myPager.TxtTop.Text = Convert.ToString(a+1);
                }
            }
        }

        /// <summary>
        /// Before anything else, the chained assignment sets every input's IsEnabled and IsLoading
        /// to false, leaving the form read-only with the pager on. The lists are read only if
        /// ErrorHandle passes and the result unpacks.
        /// </summary>
        void mClient_getSqOffCtclTerminalDetailsCompleted(object sender, getSqOffCtclTerminalDetailsCompletedEventArgs e)
        {
            myPager.IsEnabled = true;
            ccboExch.IsEnabled = ctxtTerminalID.IsEnabled = ntxtPers.IsEnabled = ctxtInterBook.IsEnabled = cboGrpcode.IsEnabled = ntxtFrmTurn.IsEnabled = ntxtTotTurn.IsEnabled = ctxtChargeCode.IsEnabled = ctxtBankAc.IsEnabled = ctxtReff.IsEnabled = ctxtNarr.IsEnabled = cboBankCode.IsEnabled = IsLoading = false;
            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
            {
                // Toolbar buttons are set from the role data in the response.
                Helper.RoleButton(btnBasic, e.RoleButton);
                    _SqOffCtclTerminal = DeCompressor.Execute<List<SqOffCtclTerminalSC>>(mContainer[0].ListItem);
                    _Exchange = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem);
                _Client = DeCompressor.Execute<List<getClientlisttable>>(mContainer[2].ListItem);
                    if (_SqOffCtclTerminal != null && _SqOffCtclTerminal.Count > 0)
                    {
                        // The pager is sized to the record count and the first record is bound to
                        // the form.
                        ln_MaxRecNo = _SqOffCtclTerminal.Count;
                        myPager.InitializePager(ln_MaxRecNo);
                        ln_RecNo = 1;
                        Layoutroot.DataContext = _SqOffCtclTerminal[0];
                    }
                    else
                    {
                        // With no records the form is cleared, but the exchange and bank code
                        // lists are still refreshed, so Add can run.
                        Layoutroot.DataContext = null;
                        ccboExch.Text = ctxtTerminalID.Text = ctxtInterBook.Text = ntxtPers.Text = string.Empty;
                        MessageHelper.Show("No data found", "No Data");
                    }
            }
        }

        /// <summary>
        /// Unsubscribes first so this client does not handle the event twice. On success the mode
        /// word is shown (e.g. "Record Updated Successfully."). Update and delete reload and
        /// commit. Insert cancels the toolbar transaction and resets the form while CurrCRUDState
        /// stays "Inserted", so the next Save inserts again. On error the transaction is cancelled
        /// and focus returns to the exchange.
        /// </summary>
        void mClient_ExProcSqOffTermMastCompleted(object sender, ExProcSqOffTermMastCompletedEventArgs e)
        {
            mClient.ExProcSqOffTermMastCompleted -= mClient_ExProcSqOffTermMastCompleted;
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", CurrCRUDState,ccboExch) ;

                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
            }
            else
            {
                btnBasic.CancelTransaction();
                ccboExch.Focus();
            }
        }

        /// <summary>
        /// Only unsubscribes; the history result is not checked.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        #region IBaseControl Members

        /// <summary>
        /// Besides returning the title, it renames the first tab for each option except the
        /// terminal master. Any unmatched option gets the scrip group turn title.
        /// </summary>
        public string GetTitle()
        {
            var title = string.Empty;
            if (OptionTyp.Equals("brGeneralMas2122"))
                title = "Sq-Off CTCL Terminal Master";
            else if (OptionTyp.Equals("brExtraCharg2638"))
            {
                title = "Commodity Group Charges";
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Commodity Group Charges";
            }
            else if (OptionTyp.Equals("brExtraCharg2654"))
            {
                title = "Finacle Bank Charges Detail";
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Finacle Bank Charges";
            }
            else
            {
                title = "Scrip Group Turn Charges";
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Scrip Group Turn Charges Main";
            }
            return title;
        }

        /// <summary>
        /// In insert mode focus goes to the charge code for the bank option and to the exchange
        /// otherwise. In other modes it goes to the terminal id for the terminal master, the bank
        /// account for the bank option, and the percentage for the scrip group and commodity
        /// options.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return CurrCRUDState == "Inserted" ? OptionTyp.Equals("brExtraCharg2654") ? ctxtChargeCode : ccboExch : OptionTyp.Equals("brGeneralMas2122") ? ctxtTerminalID : OptionTyp.Equals("brExtraCharg2654") ? ctxtBankAc : ntxtPers; } }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts any live client, detaches every handler this class attached and nulls the fields,
        /// including myPager. The control cannot be used after this.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getSqOffCtclTerminalDetailsCompleted -= mClient_getSqOffCtclTerminalDetailsCompleted;
                mClient.ExProcSqOffTermMastCompleted -= mClient_ExProcSqOffTermMastCompleted;
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            CurrCRUDState = null; EditTerminal = null; OptionTyp = null; sRepHdr = null; lcFieldname = null; lcColorStyle = null; lcStr = null;
            _Exchange = null; _SqOffCtclTerminal = null; _Client = null; lstShortcutInfo = null;
            SqOffParam = null;
            mContainer = null;
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            myPager = null;
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
                mSearchBox = null;
            }
        }
        #endregion
}
}
