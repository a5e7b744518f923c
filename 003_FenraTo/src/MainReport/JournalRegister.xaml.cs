/*
 * Provides a WPF screen that runs in one of two modes, chosen by the Option string. In
 * "brMainReport539" mode it is a journal register: users filter by dates, JV range, entry type,
 * firm, zone, region, branch, exchange and product, then refresh a grid, print or export. In
 * "brDayToDay1940" mode it is an editable budget grid that can be saved back. The constructor sets
 * up the layout and toolbar callbacks, then starts an asynchronous getJournalRegister call; its
 * completion fills every lookup, taking each list from a fixed position in the returned
 * containers. Refresh and Print build an extra SQL condition in lcIudsstring from the controls and
 * call the report services, and every completion handler unhooks itself and clears IsLoading. The
 * nchk* flags mirror the Entire* check boxes and are read by validation and query building.
 * Dispose unhooks handlers, aborts the service clients and nulls most fields and controls.
 */
using AppControls;
using DevExpress.Xpf.LayoutControl;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Interactivity;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Docking;
using System.IO;
using System.Windows.Media.Imaging;
using FenraTo.MainReportProxy;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Docking.Base;
using System.Xml.Linq;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System.Windows.Threading;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Printing;


namespace FenraTo.MainReport
{
    public partial class JournalRegister : BaseControl, IBaseControl
    {
        /// <summary>
        /// Flag for the entire-JV-series check box: 1 means no JV range is applied, 0 means both
        /// the start and end JV boxes must be filled and become part of lcIudsstring.
        /// </summary>
        private int nchkJVSeries = 1;
        /// <summary>
        /// Branch flag set by the entire-branch check box handlers; ErrorPopupFunction does not
        /// test it.
        /// </summary>
        private int nchkBranch = 0;
        /// <summary>
        /// Exchange flag: when it is 0, validation requires exchange text; when the entire-exchange
        /// box is checked it becomes 1.
        /// </summary>
        private int nchkExchange = 0;
        /// <summary>
        /// Product flag with the opposite sense to the others: 1, set when chkentireProd is
        /// checked, means a single product is chosen and its code is added to the query. 0 means
        /// all products.
        /// </summary>
        private int nchkProduct = 0;
        /// <summary>
        /// Region and zone flags start at 1, so validation does not require region or zone text
        /// until their entire boxes are unchecked.
        /// </summary>
        private int nchkEntRegion = 1;
        private int nchkEntZon = 1;
        /// <summary>
        /// Firm flag starts at 0, so a firm must be chosen unless the entire-firm box is checked.
        /// </summary>
        private int nchkEntFirm = 0;
        /// <summary>
        /// Financial year text copied from cboFinyear before each refresh or print. It is sent to
        /// the services, used for report and Excel headers, and passed to the JV view tab.
        /// </summary>
        string PreFinancialYear = null;
        /// <summary>
        /// These check box fields are assigned from the sender in their Loaded handlers. They stay
        /// null until that control has loaded, yet Refresh, Print and the report parameters read
        /// their IsChecked values.
        /// </summary>
        private CheckEdit chkEntireBranch;
        private CheckEdit chkEntireExchange;
        private CheckEdit chkentireProd;
        private CheckEdit chkEntireFirm;
        private CheckEdit chkentirezone;
        private CheckEdit chkentireRegion;
        private CheckEdit chkEntireProduct;
        /// <summary>
        /// Setup rows holding each financial year's start and end dates. They are loaded only in
        /// brMainReport539 mode, from container index 7, and searched by CFaYear whenever
        /// cboFinyear changes.
        /// </summary>
        private List<GetSetupParameters> listFinyear = new List<GetSetupParameters>();



        #region Declaration
        /// <summary>
        /// Master lists filled in mClient_getJournalRegisterCompleted and bound to the branch,
        /// exchange, product, zone, region and firm editors. The DataSelection helpers and the
        /// region check box handler also read them to keep branch, region and zone choices
        /// consistent.
        /// </summary>
        private List<GetRegionMaster> _Regioncode = new List<GetRegionMaster>();
        private List<GetBranchMaster> _Branchcode = new List<GetBranchMaster>();
        private List<GetZonalMaster> _ZoneMaster = new List<GetZonalMaster>();
        private List<GetFirmMaster> _FirmCode = new List<GetFirmMaster>();
        private List<GetProductMaster> _productcode = new List<GetProductMaster>();
        private List<getExchangemaster> _Exchange = new List<getExchangemaster>();
        private List<JournalRegSC> _JournalReg = new List<JournalRegSC>();

        /// <summary>
        /// Extra SQL condition sent to the journal services. It is rebuilt on every refresh or
        /// print, and each piece starts with " and " so it can be appended to a WHERE clause. It is
        /// cleared again when a refresh completes.
        /// </summary>
        string lcIudsstring = string.Empty;
        /// <summary>
        /// Entry type code most recently written by Filter while building the entry-type condition.
        /// </summary>
        int lnEntrytype = 0;
        /// <summary>
        /// Financial year bounds, parsed from the company's dd/MM/yyyy strings with the en-GB
        /// culture when the control is created. ParseExact throws if a string does not match that
        /// pattern. Both values are replaced when another financial year is picked, and
        /// ErrorPopupFunction keeps the chosen dates inside them.
        /// </summary>
        DateTime ldStartsysdate = System.DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        DateTime ldEndsysdate = System.DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

        /// <summary>
        /// Main report service client. A fresh one is created before most calls, so this field
        /// always holds the latest client, and each completion handler unhooks itself from whatever
        /// client the field holds at that moment.
        /// </summary>
        private MainReportsServiceClient mClient = null;
        /// <summary>
        /// Second report client, used only when the print dialog's output index is 2. Its result is
        /// turned into a JournalRegReport on the client side.
        /// </summary>
        private ReportDataProxy.MyServiceClient _ReportDataProxy = null;
        /// <summary>
        /// Uploader that sends the serialized budget rows; its completion triggers SaveBudgetAsync.
        /// </summary>
        Uploader objUploader = null;

        bool lZoomDtls = false;
        #endregion

        #region History
        #region Instance Variable Creation
        /// <summary>
        /// Entry-type filter rows shown in ccboFiltercrit. Filter maps the selected rows to entry
        /// type codes.
        /// </summary>
        private List<FilterCrit> FiletrTypes = new List<FilterCrit>();

        string OptionTyp = string.Empty;
        /// <summary>
        /// Parameter object for getBudgetDetailsAsync, refilled from the check boxes and combos on
        /// every budget refresh.
        /// </summary>
        Model.ModTurnoverSC _MethodParam = new Model.ModTurnoverSC();
        /// <summary>
        /// Budget rows bound to grdBudget. They are replaced by each budget refresh and serialized
        /// as a whole on save, so edits made in the grid are what get saved.
        /// </summary>
        List<Model.ModBudgetSC> _Budget = new List<Model.ModBudgetSC>();
        /// <summary>
        /// Helper that creates grdBudget's columns from the pipe-separated descriptor strings
        /// below.
        /// </summary>
        SearchBox mGridGenrater = new SearchBox();
        /// <summary>
        /// Numeric edit settings applied to the budget amount column once data arrives.
        /// </summary>
        TextEditSettings cTextEdt = new TextEditSettings();
        /// <summary>
        /// Dialog hosting lytPrint for output selection. BasicButtons_OkClick closes it once a
        /// request has been sent.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        /// <summary>
        /// Client used to log print and Excel actions. The completion handler only unhooks, so no
        /// result is used.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Column descriptors for the budget grid, each a pipe-separated list where position i
        /// describes column i.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        ReportPreviewModel model = null;
        string lcColumnVisible = string.Empty;
        /// <summary>
        /// Branches belonging to the regions, gathered when the entire-region box is checked.
        /// </summary>
        List<GetBranchMaster> mobj = null;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Rows for the shortcut key help grid, built once in ShortCutBind.
        /// </summary>
        List<AppControls.tbllds> lstShortcutInfo = null;
        #endregion

        #region Journal Constructor
        public JournalRegister(string Option)
        {
            InitializeComponent();
            // The basic toolbar is the action control for the main screen; the print dialog later
            // uses BtnBasics.
            _CurrActionControl = BtnBasic;
            // OptionTyp must be set before ShortCutBind and FillViewData, because both branch on
            // it.
            OptionTyp = Option;
            // Journal mode shows the financial year picker, then narrows and left-aligns the date
            // editors so the three fit in a 620-wide group.
            if (OptionTyp == "brMainReport539")
            {
                layoutItemfinyear.Visibility = System.Windows.Visibility.Visible;
                cboFinyear.Visibility = System.Windows.Visibility.Visible;
                layoutGroup4.Width = 620;
                dtxtStartdate.Width = 93;
                dtxtEnddate.Width = 93;
                cboFinyear.Width = 93;
                layoutItem7.HorizontalAlignment = dtxtStartdate.HorizontalAlignment = dtxtEnddate.HorizontalAlignment = layoutItem8.HorizontalAlignment = layoutItemfinyear.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            }
            // The order matters: shortcuts first, then the mode-specific layout and the lookup
            // load, then the toolbar callbacks that call back into this control.
            ShortCutBind();
            FillViewData();
            CrudNavigation();
        }
        #endregion
        #endregion

        #region FillViewData
        /// <summary>
        /// Prepares the screen for the current mode, then starts the lookup load that both modes
        /// share. The lookups arrive later in mClient_getJournalRegisterCompleted, and the screen
        /// shows the loading state until then.
        /// </summary>
        private void FillViewData()
        {
            // Journal mode: fills the thirty entry-type choices. Every label except "All Entries"
            // has a matching case in Filter.
            if (OptionTyp.Equals("brMainReport539"))
            {
                FiletrTypes.Add(new FilterCrit { FilterData = "All Entries" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Dividend Entries" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Sub-Brokerage Entries" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Offsetting Entries" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Demat Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Interest Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Cdsl Transfer" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Nsdl Transfer" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Manual Entries" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Subscription Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "CCM Opening Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Span Margin Penalty" });
                FiletrTypes.Add(new FilterCrit { FilterData = "FM Journal" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Order Sub-Brokerage" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Turnover Charges Refund" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Exchange Refund" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Cheque Bounce Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Contract Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "CTCL Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Upfront Margin" });
                FiletrTypes.Add(new FilterCrit { FilterData = "ASM Margin" });
                FiletrTypes.Add(new FilterCrit { FilterData = "State Stamp Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "State GST Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Franking Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Reversal JV" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Physical Printing Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Pledge Charges" });
                FiletrTypes.Add(new FilterCrit { FilterData = "Prepaid Reversal" });
                FiletrTypes.Add(new FilterCrit { FilterData = "FAR-Month Dr/Cr" });
                FiletrTypes.Add(new FilterCrit { FilterData = "General Charges" });

                // The list is bound sorted by label, so SelectedIndex 0 selects the first label in
                // that sorted order, not the first row added.
                ccboFiltercrit.ItemsSource = FiletrTypes.OrderBy(x => x.FilterData).ToList();

                ccboFiltercrit.DisplayMember = "FilterData";
                ccboFiltercrit.SelectedIndex = 0;

                ccboFiltercrit.Focus();
                // A change of output type in the print dialog goes to IsReadOnlyControls, which
                // locks or unlocks the file name and copies fields.
                cboSlctOtput.SelectedIndexChangedHandler += new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);

                // Both dates start at the company's financial year bounds; in journal mode,
                // loading the financial-year list later replaces them.
                dtxtStartdate.EditValue = ldStartsysdate;
                dtxtEnddate.EditValue = ldEndsysdate;
                BtnBasic.ShowSave = false;
            }
            else if (OptionTyp.Equals("brDayToDay1940"))
            {
                // Budget mode hides every journal group and grid and shows the budget group and
                // grid. Refresh and Save stay disabled until the lookups and budget data arrive.
                layoutGroup1.Visibility = layoutGroup5.Visibility = lytGrpIgnore.Visibility = lytGrpJv.Visibility = lytGrpJCSe.Visibility = grdJournalReg.Visibility = System.Windows.Visibility.Collapsed;
                lytGrpBranch2.Visibility = lytGrpBudget.Visibility = grdBudget.Visibility = System.Windows.Visibility.Visible;
                BtnBasic.ShowPrint = false;
                GridcolumGen();
                BtnBasic.EnableButton((AppControls.ButtonType.Refresh), false);
                BtnBasic.EnableButton((AppControls.ButtonType.Save), false);
            }
            // Runs in both modes. The completion handler fills every lookup and, in journal mode,
            // the financial year list.
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getJournalRegisterCompleted += new EventHandler<getJournalRegisterCompletedEventArgs>(mClient_getJournalRegisterCompleted);
            mClient.getJournalRegisterAsync(OptionTyp, null);
            IsLoading = true;
        }

        #endregion

        #region GridGen and Save
        /// <summary>
        /// Builds the seven budget grid columns. Entry i of each string belongs to column i; for
        /// example, the third column is headed "Exch.", binds CEXCHCODE, has type C and width 60,
        /// and is visible with no summary.
        /// </summary>
        private void GridcolumGen()
        {
            lcFieldHeader = "Account Code|Account Name|Exch.|Br. Code|Product Code|Product Name|Budget Amt.";
            lcDataType = "C|C|C|C|N|C|N2";

            lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|CEXCHCODE|CBRANCHCODE|NPRODUCTCODE|CPRODUCTDESCRIPTION|NBUDGETAMOUNT";
            lnColumnWidth = "90|200|60|80|60|120|100";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N";

            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBudget, "", false, "", "");
        }

        /// <summary>
        /// Wires the toolbar actions to this screen's handlers; each callback runs its handler and
        /// then reports true. The OK action belongs to BtnBasics, the toolbar shown inside the
        /// print dialog.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
            BtnBasic.ExportToExcelFunc = () => { BtnBasic_ExcelClick(); return true; };
            BtnBasic.PrintFunc = () => { BtnBasic_PrintClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
            BtnBasic.SaveFunc = () => { SaveClick(); return true; };
            BtnBasics.OkFunc = () => { BasicButtons_OkClick(); return true; };
        }

        /// <summary>
        /// Saves only when the budget grid has data. The whole _Budget list is serialized,
        /// compressed and uploaded. When the upload finishes, objUploader_FileUploadCompleted asks
        /// the service to save from the uploaded file.
        /// </summary>
        private void SaveClick()
        {
            if (grdBudget.ItemsSource != null)
            {
                ErrorWindow.Result res = MessageHelper.Show("Do you want to Save record ?", "Record Store", MsgBoxBtnType.YesNo);
                // The loading state is set after the upload starts and cleared by the upload error
                // or save completion handlers.
                if (res == ErrorWindow.Result.Yes)
                {
                    byte[] serialized = ServerSerialization.Client.Serialize(_Budget);
                    byte[] reducedArray = DeCompressor.GetCompressedByteArray(serialized);
                    objUploader = new Uploader(string.Empty, reducedArray);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.StartUpload();
                    IsLoading = true;
                }
                if (res == ErrorWindow.Result.No)
                    grdBudget.Focus();
                // A Cancel answer reloads the screen through FillViewData, which also restarts the
                // lookup load.
                if (res == ErrorWindow.Result.Cancel)
                    FillViewData();
            }
        }

        /// <summary>
        /// Runs after the upload. Only the "Uploaded" state continues: the service receives the
        /// uploaded file's name, the month check box as 1 or 0, and the budget combo text. Any
        /// other state does nothing.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.SaveBudgetCompleted += new EventHandler<SaveBudgetCompletedEventArgs>(mClient_SaveBudgetCompleted);
                mClient.SaveBudgetAsync(e.ItemInfo.Name, chkMonth.IsChecked == true ? 1 : 0, cboBudg.Text, null);
            }

        }

        /// <summary>
        /// Upload failure ends the loading state and shows the uploader's message against the
        /// second branch combo.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message, "Save", ccboBranch2);
        }

        /// <summary>
        /// The handler unhooks itself first, so a later save on the same client does not run it
        /// twice. The success message appears only when ErrorHandle accepts the result.
        /// </summary>
        void mClient_SaveBudgetCompleted(object sender, SaveBudgetCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SaveBudgetCompleted -= new EventHandler<SaveBudgetCompletedEventArgs>(mClient_SaveBudgetCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                MessageHelper.Show("Save successfully", "Save", ccboBranch2);
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Three shortcuts are common to both modes. Budget mode adds Save and a role row for the
        /// BUDGET screen.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (OptionTyp.Equals("brDayToDay1940"))
            {
                lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
                lstShortcutInfo.Add(new AppControls.tbllds { STr3 = "Add/Mod./Del./View Role", STr4 = "BUDGET" });
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        #region PrintMethod
        /// <summary>
        /// Opens the output selection dialog built from lytPrint. The "Screen" choice is removed
        /// from the output list each time it opens, and the first remaining choice is selected.
        /// </summary>
        private void BtnBasic_PrintClick()
        {
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = "Journal Book Output Selection";
            dxBillPrint.Content = lytPrint;
            dxBillPrint._CurrActionControl = BtnBasics;
            if ((cboSlctOtput.cboSelectOutput.ItemsSource as IList).Count > 0)
            {
                List<Model.tblld> cItems = new List<Model.tblld>();
                cItems = cboSlctOtput.cboSelectOutput.ItemsSource as List<Model.tblld>;
                cItems = (from obj in cItems where obj.Str1 != "Screen" select obj).ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = cItems;
                cboSlctOtput.cboSelectOutput.SelectedIndex = 0;
                // Focus is queued on the dispatcher so it runs once ShowDialog has displayed the
                // window, not before the combo is visible.
                Dispatcher.BeginInvoke(() => { cboSlctOtput.cboSelectOutput.Focus(); });

            }
            dxBillPrint.ShowDialog();
        }

        /// <summary>
        /// Set Function for LookUp ReadOnly
        /// </summary>
        void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            IsReadOnlyControls(true);
        }

        /// <summary>
        /// Set Function for LookUp ReadOnly
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            // "Printer" allows choosing copies but locks the file name. The two previews fix
            // copies at 1. "File" unlocks the file name. Any other text leaves the controls
            // unchanged.
            if (Convert.ToString(cboSlctOtput.SelectedItem) == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "Dos Preview" || Convert.ToString(cboSlctOtput.SelectedItem) == "Window Preview")
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "File")
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        /// <summary>
        /// Error Popup For All the Fields
        /// </summary>
        bool ErrorPopupFunction()
        {
            // Checks the filters in a fixed order and stops at the first failure, showing a
            // message tied to the offending control. The dates must run forwards and lie inside
            // ldStartsysdate..ldEndsysdate, which follow the chosen financial year. Firm, zone,
            // region and exchange text is required only while its flag is 0. Branch and product
            // are not checked here.
            if (string.IsNullOrEmpty(ccboFiltercrit.Text))
            {
                MessageHelper.Show("Filter Criteria Cannot Left Empty", "Filter Criteria Problem", ccboFiltercrit);
                return false;
            }

            else if (dtxtEnddate.DateTime < dtxtStartdate.DateTime)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtxtEnddate);
                return false;
            }
            else if (dtxtStartdate.DateTime < ldStartsysdate)
            {
                MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStartdate);
                return false;
            }
            else if (dtxtEnddate.DateTime > ldEndsysdate)
            {
                MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtEnddate);
                return false;
            }
            else if (nchkEntFirm == 0 && string.IsNullOrEmpty(cbcFirm.Text))
            {
                MessageHelper.Show("Please Select Firm", "Firm Problem", cbcFirm);
                return false;
            }
            else if (nchkEntZon == 0 && string.IsNullOrEmpty(ccboZone.Text))
            {
                MessageHelper.Show("Please Select Zone", "Zone Problem", ccboZone);
                return false;
            }
            else if (nchkEntRegion == 0 && string.IsNullOrEmpty(lcRegion.Text))
            {
                MessageHelper.Show("Please Select Region", "Region Problem", lcRegion);
                return false;
            }
            else if (nchkExchange == 0 && string.IsNullOrEmpty(ccboExchange.Text))
            {
                MessageHelper.Show("Please Select Exchange", "Exchange Problem", ccboExchange);
                return false;
            }
            else
            {
                return true;
            }

        }

        /// <summary>
        /// OK handler of the print dialog. Output indexes 0 and 1 need a file name that is neither
        /// blank nor a lone ".". After the filters pass, it builds the same condition as Refresh,
        /// sends a print request and closes the dialog. Any failed check returns with the dialog
        /// still open.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName))
            {
                MessageHelper.Show("File Name cannot be left empty", "Empty File Name", cboSlctOtput);
                return;
            }
            else if ((cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1) && cboSlctOtput.TextFileName == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem", cboSlctOtput);
                return;
            }

            if (ErrorPopupFunction())
            {
                lcIudsstring = string.Empty;
                // When a JV range is used, both ends are required. A start containing % or _
                // becomes a LIKE pattern and the end is ignored; for example, "JV%" yields " and
                // Journal.Jvnumber like 'JV%' ". Otherwise the range is compared as text with >=
                // and <=. Single quotes are doubled, so the text stays inside the SQL string
                // literal.
                if (nchkJVSeries == 0)
                {
                    if (string.IsNullOrWhiteSpace(ctxtStartJv.Text))
                    {
                        MessageHelper.Show("Start J.V. Series cannot be Left Empty", "Start J.V. Problem", ctxtStartJv);
                        return;

                    }
                    else if (string.IsNullOrWhiteSpace(ctxtEndJv.Text))
                    {
                        MessageHelper.Show("End J.V. Series cannot be Left Empty", "End J.V. Problem", ctxtEndJv);
                        return;
                    }
                    if (ctxtStartJv.Text.Contains("%") || ctxtStartJv.Text.Contains("_"))
                    {
                        lcIudsstring = " and Journal.Jvnumber like '" + ctxtStartJv.Text.Replace("'", "''") + "' ";
                    }
                    else
                    {
                        lcIudsstring = " and Journal.Jvnumber>='" + ctxtStartJv.Text.Replace("'", "''") + "' and Journal.Jvnumber<='" + ctxtEndJv.Text.Replace("'", "''") + "' ";
                    }
                }

                // A specific product adds its code; ccboProduct.SelectedItem must then be a
                // GetProductMaster, or the cast gives null.
                if (nchkProduct == 1)
                {
                    lcIudsstring = lcIudsstring + " and Journal.nProductcode='" + (ccboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE + "'";
                }

                // The entry-type condition is added only when the filter text does not contain
                // "All Entries". If "All Entries" is selected alongside other types, no entry-type
                // filter is applied at all.
                if (!ccboFiltercrit.Text.Contains("All Entries"))
                {
                    Filter(ccboFiltercrit.Text);
                }
                PreFinancialYear = cboFinyear.Text;

                // The exchange and branch flags are inverted: 0 when the entire box is checked and
                // 1 otherwise, and the exchange code is sent only when the flag is 1. The zone and
                // region flags are 1 when checked. The JV series flag is always 1, because the JV
                // range already travels inside lcIudsstring.
                int chkIgnoreSDate = chkigstartdt.IsChecked == true ? 1 : 0;
                int chkJvSeries = 1;
                // The dates are parsed back from the editors' display text with the current
                // culture.
                DateTime StartDate = System.Convert.ToDateTime(dtxtStartdate.DisplayText);
                DateTime EndDate = System.Convert.ToDateTime(dtxtEnddate.DisplayText);
                int chkEntireExch = chkEntireExchange.IsChecked == true ? 0 : 1;
                string ExchangeCode = chkEntireExch == 1 ? ccboExchange.Text : string.Empty;
                int chkEntireBr = chkEntireBranch.IsChecked == true ? 0 : 1;
                string BranchRegCode = ccboBranch.Text;
                int chkSplJv = chkSplJVOnly.IsChecked == true ? 1 : 0;
                int chkEntZone = chkentirezone.IsChecked == true ? 1 : 0;
                string ZoneCode = ccboZone.Text;
                int chkEntireReg = chkentireRegion.IsChecked == true ? 1 : 0;
                string RegionCode = lcRegion.Text;
                string Firmcode = cbcFirm.Text;
                int optJv = redJVwise.IsChecked == true ? 1 : 0;
                // The copy count is read from the spinner only for output indexes 0 and 1; every
                // other output sends 1.
                int NoOfCopies = cboSlctOtput.ComboSelectedIndex == 0 || cboSlctOtput.ComboSelectedIndex == 1 ? System.Convert.ToInt32(spnNosCopy.SelectedValue) : 1;
                int OutputType = cboSlctOtput.ComboSelectedIndex;

                // Records which output was chosen. The result is ignored; its handler only
                // unhooks.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("MainReport", "MainReport - Journal Reg. - Print Click - " + cboSlctOtput.cboSelectOutput.DisplayText + " Selected", 539, null);

                // Every output except index 2 is produced by the main service and later handed to
                // PrintFactory. Index 2 goes to the second client, whose result is rendered
                // through JournalRegReport.
                if (cboSlctOtput.ComboSelectedIndex != 2)
                {
                    mClient = ServiceFactory.CreateMainReportsClient();
                    mClient.getDosReportJournalvoucherCompleted += new EventHandler<getDosReportJournalvoucherCompletedEventArgs>(mClient_getDosReportJournalvoucherCompleted);
                    mClient.getDosReportJournalvoucherAsync(lcIudsstring, chkIgnoreSDate, chkJvSeries, StartDate, EndDate, chkEntireExch, ExchangeCode, chkEntireBr, BranchRegCode, chkSplJv, chkEntZone, ZoneCode, chkEntireReg, RegionCode, Firmcode, optJv, OutputType, NoOfCopies, CurrentCompany.Telnofen, cboSlctOtput.TextFileName, PreFinancialYear, null);
                    IsLoading = true;
                    dxBillPrint.Close();
                }
                else
                {
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.getDosReportJournalvoucherCompleted += new EventHandler<ReportDataProxy.getDosReportJournalvoucherCompletedEventArgs>(mWindow_getDosReportJournalvoucherCompleted);
                    _ReportDataProxy.getDosReportJournalvoucherAsync(lcIudsstring, chkIgnoreSDate, chkJvSeries, StartDate, EndDate, chkEntireExch, ExchangeCode, chkEntireBr, BranchRegCode, chkSplJv, chkEntZone, ZoneCode, chkEntireReg, RegionCode, Firmcode, optJv, OutputType, NoOfCopies, CurrentCompany.Telnofen, cboSlctOtput.TextFileName, PreFinancialYear, null);
                    IsLoading = true;
                    dxBillPrint.Close();
                }

            }
        }

        /// <summary>
        /// Builds the client-side journal report for output index 2. Any service error is reported
        /// only as "No Data Found".
        /// </summary>
        void mWindow_getDosReportJournalvoucherCompleted(object sender, ReportDataProxy.getDosReportJournalvoucherCompletedEventArgs e)
        {
            IsLoading = false;
            _ReportDataProxy.getDosReportJournalvoucherCompleted -= new EventHandler<ReportDataProxy.getDosReportJournalvoucherCompletedEventArgs>(mWindow_getDosReportJournalvoucherCompleted);

            if (e.Error != null)
            {
                MessageHelper.Show("No Data Found");
                return;
            }

            // Unpacks the returned archive as .xml. The report's JVFile parameter is the archive
            // name without ".zip", so "abc.zip" becomes "abc".
            DeCompressor.UnZipFile(e.Result, ".xml", false);

            Web.Reports.MainReport.JournalRegReport objCashbbank = new Web.Reports.MainReport.JournalRegReport();
            objCashbbank.Parameters["JVFile"].Value = e.Result.ZipName.Replace(".zip", "");
            objCashbbank.Parameters["JVFile"].Visible = false;
            objCashbbank.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
            objCashbbank.Parameters["pcTelnoFen"].Visible = false;
            // Journal mode prints the year chosen at request time; the other mode prints the
            // company's current year.
            if (OptionTyp == "brMainReport539")
                objCashbbank.Parameters["lcFinancialYear"].Value = PreFinancialYear;
            else
                objCashbbank.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
            objCashbbank.Parameters["lcFinancialYear"].Visible = false;
            objCashbbank.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
            objCashbbank.Parameters["pcAddress"].Visible = false;
            // With ignore-start-date checked, the printed range starts at the financial year start
            // instead of the start date editor.
            objCashbbank.Parameters["DateAson"].Value = chkigstartdt.IsChecked == true ? ldStartsysdate.ToString("dd/MM/yyyy") + " To " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy") : dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + " To " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy");
            objCashbbank.Parameters["DateAson"].Visible = false;
            // Selections with more than three comma-separated items are shortened to the first
            // three plus "..."; for example, "A,B,C,D" prints as "A, B, C...". The Entire box
            // prints "All".
            string[] exch = ccboExchange.Text.Split(',');
            objCashbbank.Parameters["EXCH"].Value = chkEntireExchange.IsChecked == true ? "All" : exch.Count() <= 3 ? ccboExchange.Text : exch[0] + ", " + exch[1] + ", " + exch[2] + "...";
            objCashbbank.Parameters["EXCH"].Visible = false;
            string[] Branch = ccboBranch.Text.Split(',');
            objCashbbank.Parameters["BRANCH"].Value = chkEntireBranch.IsChecked == true ? "All" : Branch.Count() <= 3 ? ccboBranch.Text : Branch[0] + ", " + Branch[1] + ", " + Branch[2] + "...";
            objCashbbank.Parameters["BRANCH"].Visible = false;
            // Product uses the opposite sense to the other filters: a checked product box prints
            // the chosen product's description, and an unchecked one prints "All".
            objCashbbank.Parameters["PRODUCT"].Value = chkentireProd.IsChecked == true ? (ccboProduct.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION : "All";
            objCashbbank.Parameters["PRODUCT"].Visible = false;
            string[] Zone = ccboZone.Text.Split(',');
            objCashbbank.Parameters["ZONE"].Value = chkentirezone.IsChecked == true ? "All" : Zone.Count() <= 3 ? ccboZone.Text : Zone[0] + ", " + Zone[1] + ", " + Zone[2] + "...";
            objCashbbank.Parameters["ZONE"].Visible = false;
            string[] Reg = lcRegion.Text.Split(',');
            objCashbbank.Parameters["REGION"].Value = chkentireRegion.IsChecked == true ? "All" : Reg.Count() <= 3 ? lcRegion.Text : Reg[0] + ", " + Reg[1] + ", " + Reg[2] + "...";
            objCashbbank.Parameters["REGION"].Visible = false;
            string[] Firm = cbcFirm.Text.Split(',');
            objCashbbank.Parameters["FIRM"].Value = chkEntireFirm.IsChecked == true ? "All" : Firm.Count() <= 3 ? cbcFirm.Text : Firm[0] + ", " + Firm[1] + ", " + Firm[2] + "...";
            objCashbbank.Parameters["FIRM"].Visible = false;
            objCashbbank.Parameters["FILTERCRITE"].Value = ccboFiltercrit.Text;
            objCashbbank.Parameters["FILTERCRITE"].Visible = false;
            // The finished report is passed to a ReportModel together with this control; the local
            // variable is not read again.
            var X = new ReportModel(objCashbbank, this, null);
        }

        /// <summary>
        /// Handles the main-service print result. Output index 0 is sent to PrintFactory with mode
        /// 1, index 1 with mode 2 and index 3 with mode 4; any other index does nothing. A null
        /// result shows "No Data Exist".
        /// </summary>
        void mClient_getDosReportJournalvoucherCompleted(object sender, getDosReportJournalvoucherCompletedEventArgs e)
        {
            mClient.getDosReportJournalvoucherCompleted -= new EventHandler<getDosReportJournalvoucherCompletedEventArgs>(mClient_getDosReportJournalvoucherCompleted);

            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result != null)
                {
                    if (cboSlctOtput.ComboSelectedIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, ccboFiltercrit);
                    }
                    else if (cboSlctOtput.ComboSelectedIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, ccboFiltercrit);
                    }
                    else if (cboSlctOtput.ComboSelectedIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, ccboFiltercrit);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", ccboFiltercrit);
                }
            }
        }

        #endregion

        #region RefreshMethod
        /// <summary>
        /// Refreshes the grid for the current mode. Journal mode repeats the validation and
        /// condition building of BasicButtons_OkClick, so a change to one must be copied to the
        /// other. It differs by sending no JV-wise option, output type or copies.
        /// </summary>
        private void BtnBasic_RefreshClick()
        {
            if (OptionTyp.Equals("brMainReport539"))
            {
                if (ErrorPopupFunction().Equals(true))
                {
                    lcIudsstring = string.Empty;
                    if (nchkJVSeries == 0)
                    {
                        if (string.IsNullOrWhiteSpace(ctxtStartJv.Text))
                        {
                            MessageHelper.Show("Start J.V. Series cannot be Left Empty", "Start J.V. Problem", ctxtStartJv);
                            return;

                        }
                        else if (string.IsNullOrWhiteSpace(ctxtEndJv.Text))
                        {
                            MessageHelper.Show("End J.V. Series cannot be Left Empty", "End J.V. Problem", ctxtEndJv);
                            return;
                        }
                        if (ctxtStartJv.Text.Contains("%") || ctxtStartJv.Text.Contains("_"))
                        {
                            lcIudsstring = " and Journal.Jvnumber like '" + ctxtStartJv.Text.Replace("'", "''") + "' ";

                        }
                        else
                        {
                            lcIudsstring = " and Journal.Jvnumber>='" + ctxtStartJv.Text.Replace("'", "''") + "' and Journal.Jvnumber<='" + ctxtEndJv.Text.Replace("'", "''") + "' ";
                        }
                    }

                    if (nchkProduct == 1)
                    {
                        lcIudsstring = lcIudsstring + " and Journal.nProductcode='" + (ccboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE + "' ";
                    }

                    if (!ccboFiltercrit.Text.Contains("All Entries"))
                    {
                        Filter(ccboFiltercrit.Text);
                    }

                    // The handler is attached before the call is made, so the completion cannot be
                    // missed.
                    mClient = ServiceFactory.CreateMainReportsClient();
                    mClient.getJournalvoucherRefreshCompleted += new EventHandler<getJournalvoucherRefreshCompletedEventArgs>(mClient_getJournalvoucherRefreshCompleted);

                    int chkIgnoreSDate = chkigstartdt.IsChecked == true ? 1 : 0;
                    int chkJvSeries = 1;
                    DateTime StartDate = System.Convert.ToDateTime(dtxtStartdate.DisplayText);
                    DateTime EndDate = System.Convert.ToDateTime(dtxtEnddate.DisplayText);
                    int chkEntireExch = chkEntireExchange.IsChecked == true ? 0 : 1;
                    string ExchangeCode = chkEntireExch == 1 ? ccboExchange.Text : string.Empty;
                    int chkEntireBr = chkEntireBranch.IsChecked == true ? 0 : 1;
                    string BranchRegCode = ccboBranch.Text;
                    int chkSplJv = chkSplJVOnly.IsChecked == true ? 1 : 0;
                    int chkEntZone = chkentirezone.IsChecked == true ? 1 : 0;
                    string ZoneCode = ccboZone.Text;
                    int chkEntireReg = chkentireRegion.IsChecked == true ? 1 : 0;
                    string RegionCode = lcRegion.Text;
                    string Firmcode = cbcFirm.Text;

                    // The chosen year is captured here; Excel export later reuses it for its
                    // header.
                    PreFinancialYear = cboFinyear.Text;
                    mClient.getJournalvoucherRefreshAsync(lcIudsstring, chkIgnoreSDate, chkJvSeries, StartDate, EndDate, chkEntireExch, ExchangeCode, chkEntireBr, BranchRegCode, chkSplJv, chkEntZone, ZoneCode, chkEntireReg, RegionCode, Firmcode, PreFinancialYear, null);
                    // The old rows are cleared at once, so the grid stays empty until the
                    // completion binds the new rows.
                    grdJournalReg.ItemsSource = null;

                    IsLoading = true;
                }
                else
                    return;

            }
            else if (OptionTyp.Equals("brDayToDay1940"))
            {
                // Budget mode requires branch text in the second branch combo unless the
                // entire-branch box is checked, and exchange text unless the entire-exchange box
                // is checked.
                if (chkEntireBranch.IsChecked == false && string.IsNullOrEmpty(ccboBranch2.Text))
                {
                    MessageHelper.Show("Please Select Exchange", "Exchange Problem", ccboExchange);
                }
                else if (chkEntireExchange.IsChecked == false && string.IsNullOrEmpty(ccboExchange.Text))
                {
                    MessageHelper.Show("Please Select Exchange", "Exchange Problem", ccboExchange);
                }
                else
                {
                    mClient = ServiceFactory.CreateMainReportsClient();
                    // The budget service uses the direct sense: an entire flag is 1 when its box
                    // is checked, and a code is sent only when the box is clear. Product is entire
                    // when nchkProduct is 0, otherwise the selected product's code is sent as
                    // text.
                    _MethodParam.tnEntireexchange = chkEntireExchange.IsChecked == true ? 1 : 0;
                    _MethodParam.tcExchangecode = chkEntireExchange.IsChecked == false ? ccboExchange.Text : string.Empty;
                    _MethodParam.tnEntirebranch = chkEntireBranch.IsChecked == true ? 1 : 0;
                    _MethodParam.tcBranchfilter = chkEntireBranch.IsChecked == false ? ccboBranch2.Text : string.Empty;
                    _MethodParam.tnEntireproduct = nchkProduct == 0 ? 1 : 0;
                    _MethodParam.tcProductfilter = nchkProduct == 1 ? Convert.ToString((ccboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE) : string.Empty;
                    mClient.getBudgetDetailsCompleted += new EventHandler<getBudgetDetailsCompletedEventArgs>(mClient_getBudgetDetailsCompleted);
                    mClient.getBudgetDetailsAsync(_MethodParam, null);
                    IsLoading = true;
                    grdBudget.ItemsSource = null;
                }
            }
        }
        #endregion

        #region Export ToExcel
        /// <summary>
        /// Exports whatever the visible grid holds, without validating the filters. Journal mode
        /// exports grdJournalReg with the financial year and date range in the header. Budget mode
        /// exports grdBudget with the company's current year. The wait cursor is reset after each
        /// export.
        /// </summary>
        private void BtnBasic_ExcelClick()
        {
            string ReportHeader = string.Empty;
            GridControl xlGrid = null;
            string xlHeader = string.Empty;
            string Footer = string.Empty;
            string xlErr = string.Empty;

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

            if (OptionTyp.Equals("brMainReport539"))
            {
                mOptionHistory.OptionHistoryAsync("MainReport", "MainReport - Journal Reg. - Excel Click, Start Date:" + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + " End Date:" + dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), 539, null);
                this.Cursor = Cursors.Wait;
                xlGrid = grdJournalReg;
                ReportHeader = "Journal Register for the Financial Year : " + PreFinancialYear + "|Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + "  End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy");
                // The four column names are paired by position with the four footer colours.
                xlHeader = "JVNUMBER|JVNAME|DESCRIPT|EXCHANGE";
                Footer = "Yellow|Cyan|Pink|Peach";
                xlErr = TalteTra.ExportToExcel.ExportDataGrid(xlGrid, "JournalReg.xml", "Journal Register", ReportHeader, CurrentCompany.Telnofen, xlHeader, Footer, AppResources.XLVersion,0,grdJournalReg);
                // The export returns an error text; a non-blank text is shown and the export is
                // treated as failed.
                if (!string.IsNullOrWhiteSpace(xlErr))
                {
                    AppControls.MessageHelper.Show(xlErr, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                mOptionHistory.OptionHistoryAsync("DayToDay", "DayToDay - Budget Details - Excel Click", 1940, null);
                this.Cursor = Cursors.Wait;
                xlGrid = grdBudget;
                ReportHeader = "Budget Details for the Financial Year : " + CurrentCompany.FinancialYear;
                xlHeader = "CACCOUNTCODE|CEXCHCODE|CBRANCHCODE|NBUDGETAMOUNT";
                Footer = "Yellow|Cyan|Pink|Peach";
                xlErr = TalteTra.ExportToExcel.ExportDataGrid(xlGrid, "Budget.xml", "Budget Details", ReportHeader, CurrentCompany.Telnofen, xlHeader, Footer, AppResources.XLVersion,0,grdBudget);

                if (!string.IsNullOrWhiteSpace(xlErr))
                {
                    AppControls.MessageHelper.Show(xlErr, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            
            ReportHeader = string.Empty;
            xlGrid = null;
            xlHeader = string.Empty;
            Footer = string.Empty;
            xlErr = string.Empty;
        }

        /// <summary>
        /// The handler only detaches itself; the history call's result is not used.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        #endregion

        #region Filter Method
        /// <summary>
        /// Appends an OR group of entry type codes for every selected filter row. The parameter is
        /// not read. For example, selecting Dividend Entries and Demat Charges gives " and (
        /// Journal.nEntrytype='1' Or  Journal.nEntrytype='4' ) ".
        /// </summary>
        private void Filter(string Filter)
        {
            lcIudsstring += " and ( ";
            foreach (FilterCrit item in ccboFiltercrit.SelectedItems)
            {
                switch (item.FilterData)
                {
                    // Each label maps to the code written beside it; the label text must match the
                    // FilterCrit text exactly for its case to apply.
                    case "Dividend Entries":
                        lnEntrytype = 1;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Sub-Brokerage Entries":
                        lnEntrytype = 2;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Offsetting Entries":
                        lnEntrytype = 3;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Demat Charges":
                        lnEntrytype = 4;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Interest Charges":
                        lnEntrytype = 5;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Cdsl Transfer":
                        lnEntrytype = 6;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Nsdl Transfer":
                        lnEntrytype = 7;
                        lcIudsstring += " Journal.nEntrytype=" + lnEntrytype;
                        break;
                    case "Subscription Charges":
                        lnEntrytype = 8;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "CCM Opening Charges":
                        lnEntrytype = 10;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Span Margin Penalty":
                        lnEntrytype = 12;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "FM Journal":
                        lnEntrytype = 13;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Order Sub-Brokerage":
                        lnEntrytype = 14;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Turnover Charges Refund":
                        lnEntrytype = 15;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Exchange Refund":
                        lnEntrytype = 16;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Manual Entries":
                        lnEntrytype = 0;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Cheque Bounce Charges":
                        lnEntrytype = 17;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Contract Charges":
                        lnEntrytype = 18;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "CTCL Charges":
                        lnEntrytype = 19;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Upfront Margin":
                        lnEntrytype = 20;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "ASM Margin":
                        lnEntrytype = 21;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "State Stamp Charges":
                        lnEntrytype = 22;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "State GST Charges":
                        lnEntrytype = 23;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Franking Charges":
                        lnEntrytype = 24;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Reversal JV":
                        lnEntrytype = 25;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Physical Printing Charges":
                        lnEntrytype = 26;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Pledge Charges":
                        lnEntrytype = 27;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "Prepaid Reversal":
                        lnEntrytype = 28;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "FAR-Month Dr/Cr":
                        lnEntrytype = 29;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    case "General Charges":
                        lnEntrytype = 30;
                        lcIudsstring += " Journal.nEntrytype='" + lnEntrytype + "'";
                        break;
                    default:
                        return;
                }
                lcIudsstring += " Or ";
            }
            // The trailing four-character " Or " is cut and the group is closed with " ) ".
            if (lcIudsstring.EndsWith(" Or "))
            {
                lcIudsstring = lcIudsstring.Substring(0, lcIudsstring.Length - 4) + " ) ";
            }
        }
        #endregion

        #region SignatureImage
        /// <summary>
        /// Shows a voucher signature in a 300 by 300 modal window; null or empty bytes show
        /// nothing. The bytes are wrapped in a MemoryStream and decoded into a BitmapImage between
        /// BeginInit and EndInit.
        /// </summary>
        private void ShowSignature(byte[] vImageSource)
        {
            if (vImageSource != null && vImageSource.Length > 0)
            {
                var mMyImage = new MyExtendedImage { VerticalAlignment = VerticalAlignment.Stretch, HorizontalAlignment = HorizontalAlignment.Stretch };
                var mMyImageWindow = new DevExpress.Xpf.Core.DXWindow { Width = 300, Height = 300, HorizontalAlignment = HorizontalAlignment.Center, VerticalContentAlignment = VerticalAlignment.Top };
                BitmapImage _imgHolder = new BitmapImage();
                MemoryStream mStream = new MemoryStream(vImageSource);
                _imgHolder.BeginInit();
                _imgHolder.StreamSource = mStream;
                _imgHolder.EndInit();
                mMyImage.ImageSource = _imgHolder;
                mMyImageWindow.Content = mMyImage;
                mMyImageWindow.ShowDialog();
            }
        }

        #region cboFinyear
        //Selecting the financial year on the basis of selecting the combo box
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Finds the setup row whose CFaYear equals the chosen text. It resets both date
            // editors to that year's bounds and replaces ldStartsysdate and ldEndsysdate, so
            // validation follows the chosen year.
            if (!string.IsNullOrEmpty(cboFinyear.Text))
            {
                List<GetSetupParameters> SetupStartEnd = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                PreFinancialYear = cboFinyear.Text;
                dtxtStartdate.EditValue = SetupStartEnd[0].DFinancialStartDate;
                dtxtEnddate.EditValue = SetupStartEnd[0].DFinancialEndDate;

                ldStartsysdate = SetupStartEnd[0].DFinancialStartDate;
                ldEndsysdate = SetupStartEnd[0].DFinancialEndDate;
            }
        }

        #endregion

        /// <summary>
        /// Opens the voucher behind a double-clicked row in a new tab. Only JV numbers starting
        /// with "JV" open, using the row's VALLAN as an integer and the chosen financial year.
        /// </summary>
        private void tblJournalReg_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            PreFinancialYear = cboFinyear.Text;
            if (grdJournalReg.IsValidRowHandle(tblJournalReg.FocusedRowHandle))
            {
                lZoomDtls = true;
                var item = (JournalRegSC)grdJournalReg.SelectedItem;
                if (item.JVNUMBER.StartsWith("JV"))
                {
                    var _tabItem = new DayToDay.JVManualEntry(item.JVNUMBER, Convert.ToInt32(item.VALLAN), PreFinancialYear);
                    _tabItem.Width = 1300;
                    AddTabItem(_tabItem, string.Format("{0} - Cash Bank JV View", TitleHint));
                }

            }

        }
        #endregion

        //Enable or Disable the Start date for JV entries withstanding its date
        private void chkigstartdt_Checked(object sender, RoutedEventArgs e)
        {
            // Only the editor is disabled; its value is still sent, along with chkIgnoreSDate = 1,
            // on the next refresh or print.
            dtxtStartdate.IsEnabled = false;
        }

        private void chkigstartdt_Unchecked(object sender, RoutedEventArgs e)
        {
            dtxtStartdate.IsEnabled = true;
        }

        #region Entire JournalVoucher

        //Check Box wise enable and disable the journal vourcher Start and End text box
        private void chkEntJVSeries_Loaded(object sender, RoutedEventArgs e)
        {
            // Captures the JV series check box and hooks the handler that enables or disables the
            // JV range boxes.
            chkEntJVSeries = (CheckEdit)sender;
            chkEntJVSeries.EditValueChanged += new EditValueChangedEventHandler(chkEntJVSeries_EditValueChanged);
        }

        /// <summary>
        /// Unchecked enables both JV range boxes for input; checked disables them.
        /// </summary>
        void chkEntJVSeries_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                ctxtStartJv.IsEnabled = ctxtEndJv.IsEnabled = true;
            }
            else
            {
                ctxtStartJv.IsEnabled = ctxtEndJv.IsEnabled = false;
            }
        }

        /// <summary>
        /// Checking clears both range boxes, so text typed earlier cannot reach a later query.
        /// </summary>
        private void chkEntJVSeries_Checked(object sender, RoutedEventArgs e)
        {
            nchkJVSeries = 1;

            ctxtStartJv.Text = ctxtEndJv.Text = string.Empty;
        }

        private void chkEntJVSeries_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkJVSeries = 0;
        }
        #endregion

        #region  Entire Branch
        //Check Box wise enable and disable the Branch Combo Box
        private void chkEntireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            // Captures the check box, hooks its value handler and then detaches Loaded, so the
            // hook happens once even if the control loads again.
            chkEntireBranch = (CheckEdit)sender;
            chkEntireBranch.EditValueChanged += new EditValueChangedEventHandler(chkEntireBranch_EditValueChanged);
            chkEntireBranch.Loaded -= new RoutedEventHandler(chkEntireBranch_Loaded);
        }

        /// <summary>
        /// Unchecked enables both branch editors, used by the two modes; checked disables them.
        /// </summary>
        void chkEntireBranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
            {
                ccboBranch.IsEnabled = ccboBranch2.IsEnabled = true;
            }
            else
            {
                ccboBranch.IsEnabled = ccboBranch2.IsEnabled = false;
            }
        }

        /// <summary>
        /// Checking and unchecking both reset both branch editors to the first branch's code and
        /// mark that branch selected, so the lists must already be loaded.
        /// </summary>
        private void chkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            nchkBranch = 1;
            ccboBranch.Text = ccboBranch2.Text = _Branchcode.FirstOrDefault().BRANCHCODE;

            _Branchcode.FirstOrDefault().NSelect = true;
        }

        private void chkEntireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkBranch = 0;
            ccboBranch.Text = ccboBranch2.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
            _Branchcode.FirstOrDefault().NSelect = true;
        }
        #endregion

        #region Exchange
        //Check Box wise enable and disable the Exchange Combo Box
        private void chkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireExchange = (CheckEdit)sender;
            chkEntireExchange.EditValueChanged += new EditValueChangedEventHandler(chkEntireExchange_EditValueChanged);
            chkEntireExchange.Loaded -= new RoutedEventHandler(chkEntireExchange_Loaded);
        }

        void chkEntireExchange_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
                ccboExchange.IsEnabled = true;
            else
                ccboExchange.IsEnabled = false;
        }
        /// <summary>
        /// Checking also moves the exchange combo back to its first item.
        /// </summary>
        private void chkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            nchkExchange = 1;
            ccboExchange.SelectedIndex = 0;
        }

        private void chkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkExchange = 0;
        }

        #endregion

        #region EntireFirm
        private void chkEntireFirm_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireFirm = (CheckEdit)sender;
            chkEntireFirm.EditValueChanged += new EditValueChangedEventHandler(chkEntireFirm_EditValueChanged);
            chkEntireFirm.Loaded -= new RoutedEventHandler(chkEntireFirm_Loaded);
        }

        /// <summary>
        /// Checked disables the firm combo; unchecked enables it.
        /// </summary>
        void chkEntireFirm_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                cbcFirm.IsEnabled = false;
            else
                cbcFirm.IsEnabled = true;
        }

        /// <summary>
        /// Checking selects every firm; unchecking returns to the first firm only.
        /// </summary>
        private void chkEntireFirm_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntFirm = 1;
            cbcFirm.SelectAllItems();
        }

        private void chkEntireFirm_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntFirm = 0;
            cbcFirm.SelectedIndex = 0;
        }
        #endregion

        #region  Entire Product

        private void chkEntireProduct_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireProd = (CheckEdit)sender;
            chkentireProd.EditValueChanged += new EditValueChangedEventHandler(chkEntireProduct_EditValueChanged);
            chkentireProd.Loaded -= new RoutedEventHandler(chkEntireProduct_Loaded);
        }
        /// <summary>
        /// Sense opposite to the other boxes: the product combo is enabled only while the box is
        /// checked, matching nchkProduct = 1 meaning a specific product.
        /// </summary>
        void chkEntireProduct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
                ccboProduct.IsEnabled = false;
            else
                ccboProduct.IsEnabled = true;
        }

        private void chkEntireProduct_Checked(object sender, RoutedEventArgs e)
        {
            nchkProduct = 1;
        }

        private void chkEntireProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkProduct = 0;
        }
        #endregion

        #region EntireZone
        /// <summary>
        /// Checking selects every zone; unchecking leaves the current selection as it is.
        /// </summary>
        private void chkentireZone_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 1;
            ccboZone.SelectAllItems();
        }

        private void chkentirezone_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
                ccboZone.IsEnabled = true;
            else
                ccboZone.IsEnabled = false;
        }

        private void chkentireZone_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 0;
        }

        //Check Box wise enable and disable the Zone Combo Box
        private void chkentireZone_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirezone = (CheckEdit)sender;
            chkentirezone.EditValueChanged += new EditValueChangedEventHandler(chkentirezone_EditValueChanged);
            chkentirezone.Loaded -= new RoutedEventHandler(chkentireZone_Loaded);
        }
        #endregion

        #region Entireregion
        /// <summary>
        /// For every region, clears NSelect and gathers the branches whose CROCODE matches into
        /// mobj. The growing list is rebound to the branch combo each time, with its first branch
        /// as text; for example, regions with branches B1, B2 and B3 leave B1, B2, B3 listed and B1
        /// shown.
        /// </summary>
        private void chkentireRegion_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 1;
            var reg = lcRegion.ItemsSource;

            if (!string.IsNullOrWhiteSpace(reg.ToString()))
            {
                mobj = new List<GetBranchMaster>();
                foreach (GetRegionMaster items in reg as IEnumerable<GetRegionMaster>)
                {
                    items.NSelect = false;

                    var leRegionSelectedItem = items;
                    mobj.AddRange(_Branchcode.Where(obj => obj.CROCODE == leRegionSelectedItem.CROCODE).ToList());
                    if (mobj != null && mobj.Count > 0)
                    {
                        ccboBranch.ItemsSource = mobj;
                        ccboBranch.Text = mobj.Count > 0 ? mobj.First().BRANCHCODE : _Regioncode.FirstOrDefault().CROCODE;
                    }
                }
            }
        }

        private void chkentireRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 0;
        }

        //Check Box wise enable and disable the Region Look Up
        private void chkentireRegion_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireRegion = (CheckEdit)sender;
            chkentireRegion.EditValueChanged += new EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
            chkentireRegion.Loaded -= new RoutedEventHandler(chkentireRegion_Loaded);
        }

        /// <summary>
        /// Unchecked enables the region lookup; checked disables it.
        /// </summary>
        void chkentireRegion_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
                lcRegion.IsEnabled = true;
            else
                lcRegion.IsEnabled = false;
        }

        /// <summary>
        /// Copies the NSelect state from the changed region to the region in _Regioncode with the
        /// same CROCODE. It is subscribed only on the last region in the list.
        /// </summary>
        private void _Regioncode_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            _Regioncode.SingleOrDefault(item => item.CROCODE == (sender as Model.GetRegionMaster).CROCODE).NSelect = (sender as Model.GetRegionMaster).NSelect;
        }
        #endregion

        #region Leave
        /// <summary>
        /// Branch, region and zone selections are kept consistent by the DataSelection helpers,
        /// using the master lists held here.
        /// </summary>
        private void leRegion_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            DataSelection.leRegionPopupClosed(ccboBranch, lcRegion, _Branchcode, _Regioncode);

        }

        private void ccboZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcZoneSelectedValue(ccboZone, lcRegion, _Regioncode, _Branchcode, ccboBranch, _ZoneMaster);
        }

        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // The local name hides the field: in budget mode the second branch combo is used,
            // otherwise the journal branch combo.
            var ccboBranch = OptionTyp.Equals("brDayToDay1940") ? ccboBranch2 : this.ccboBranch;

            DataSelection.leBranchPopupClosed(ccboBranch, lcRegion, _Branchcode);
        }

        /// <summary>
        /// An empty zone choice also clears the branch text and returns focus to the zone combo;
        /// otherwise the helper updates region and branch.
        /// </summary>
        private void ccboZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (ccboZone.Text == string.Empty)
            {
                ccboZone.Text = ccboBranch.Text = string.Empty;
                ccboZone.Focus();
            }
            else
                DataSelection.cbcZone_PopupClosed(sender, e, lcRegion, ccboBranch, ccboZone);
        }

        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit cComboBox = new ComboBoxEdit();
                if (cComboBox.IsPopupOpen)
                    cComboBox.ClosePopup();
                else
                    cComboBox.ShowPopup();
            }
        }

        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit cComboBox = new DevExpress.Xpf.Grid.LookUp.LookUpEdit();
                if (cComboBox.IsPopupOpen)
                    cComboBox.ClosePopup();
                else
                    cComboBox.ShowPopup();

                AppControls.MyLookUp mydrop = new AppControls.MyLookUp();
                if (mydrop.IsPopupOpen)
                    mydrop.ClosePopup();
                else
                    mydrop.ShowPopup();
            }
        }

        /// <summary>
        /// Space toggles the zone popup open or closed.
        /// </summary>
        private void ccboZone_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboZone.IsPopupOpen)
                    ccboZone.ClosePopup();
                else
                    ccboZone.ShowPopup();
            }
        }
        private void cbcFirm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (cbcFirm.IsPopupOpen)
                    cbcFirm.ClosePopup();
                else
                    cbcFirm.ShowPopup();
            }
        }

        private void ccboFiltercrit_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboFiltercrit.IsPopupOpen)
                    ccboFiltercrit.ClosePopup();
                else
                    ccboFiltercrit.ShowPopup();
            }
        }

        #endregion

        #region FilterEvents and Methods
        /// <summary>
        /// One entry-type choice. FilterData is both the text shown and the key matched in Filter.
        /// </summary>
        public class FilterCrit
        {
            public string FilterData { get; set; }
        }
        #endregion

        /// <summary>
        /// Clicking a row's image fetches its voucher signature only when the row is flagged
        /// IsImage and has a JV number. The request uses the client created by the most recent
        /// call.
        /// </summary>
        private void Image_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            JournalRegSC item = grdJournalReg.CurrentItem as JournalRegSC;
            if (item != null)
            {
                if (item.IsImage == true && !string.IsNullOrWhiteSpace(item.JVNUMBER))
                {
                    IsLoading = true;
                    mClient.GetVoucherSignatureCompleted += new EventHandler<GetVoucherSignatureCompletedEventArgs>(mClient_GetVoucherSignatureCompleted);
                    mClient.GetVoucherSignatureAsync(item.JVNUMBER, null);
                }
            }
        }

        /// <summary>
        /// Budget rows are decoded into _Budget, which is first set to null, so a failed decode
        /// leaves no rows. With at least one row the grid is bound, and the amount column becomes
        /// editable with the numeric mask "#########0.00;" shown as its display format. Refresh and
        /// Save are then enabled; an empty result leaves both buttons as they were.
        /// </summary>
        void mClient_getBudgetDetailsCompleted(object sender, getBudgetDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getBudgetDetailsCompleted -= new EventHandler<getBudgetDetailsCompletedEventArgs>(mClient_getBudgetDetailsCompleted);
            _Budget = null;
            if ((DeCompressor.ErrorHandle(e.Error, "", null, "")) && (DeCompressor.Execute(e.Result, out _Budget, true, "", "")))
            {
                if (_Budget != null && _Budget.Count > 0)
                {
                    grdBudget.ItemsSource = _Budget;
                    AssignReportHeader(OptionTyp);
                    cTextEdt.MaskType = MaskType.Numeric;
                    cTextEdt.Mask = "#########0.00;";
                    cTextEdt.MaskUseAsDisplayFormat = true;

                    grdBudget.Columns["NBUDGETAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdBudget.Columns["NBUDGETAMOUNT"].EditSettings = cTextEdt;
                    BtnBasic.EnableButton((AppControls.ButtonType.Refresh), true);
                    BtnBasic.EnableButton((AppControls.ButtonType.Save), true);
                }
            }
        }

        /// <summary>
        /// Fills every lookup from the list containers by fixed position: 0 branches, 1 exchanges,
        /// 2 products, 3 zones, 4 regions, 5 firms, and in journal mode 7 financial years. The
        /// server must keep this order.
        /// </summary>
        void mClient_getJournalRegisterCompleted(object sender, getJournalRegisterCompletedEventArgs e)
        {
            mClient.getJournalRegisterCompleted -= new EventHandler<getJournalRegisterCompletedEventArgs>(mClient_getJournalRegisterCompleted);
            IsLoading = false;
            List<Model.ListContainer> _listContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && (DeCompressor.Execute(e.Result, out _listContainer, true, "", "")))
            {

                // The first role flag decides whether Refresh is enabled for this user.
                if (e.RoleButton != null && e.RoleButton.Count > 0)
                    BtnBasic.EnableButton((AppControls.ButtonType.Refresh), Convert.ToBoolean(e.RoleButton[0]));


                _Branchcode = DeCompressor.Execute<List<GetBranchMaster>>(_listContainer[0].ListItem, "");

                _Exchange = DeCompressor.Execute<List<getExchangemaster>>(_listContainer[1].ListItem, "");
                _productcode = DeCompressor.Execute<List<GetProductMaster>>(_listContainer[2].ListItem, "");
                _ZoneMaster = DeCompressor.Execute<List<GetZonalMaster>>(_listContainer[3].ListItem, "");
                _Regioncode = DeCompressor.Execute<List<GetRegionMaster>>(_listContainer[4].ListItem, "");
                _FirmCode = DeCompressor.Execute<List<GetFirmMaster>>(_listContainer[5].ListItem, "");

                ccboBranch.ItemsSource = _Branchcode;
                // Both branch editors show the first branch's code and start with every branch
                // selected.
                ccboBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                ccboBranch.SelectAllItems();

                ccboBranch2.ItemsSource = _Branchcode;
                ccboBranch2.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                ccboBranch2.SelectAllItems();

                ccboExchange.ItemsSource = _Exchange;
                ccboExchange.SelectedIndex = 0;

                ccboProduct.ItemsSource = _productcode;
                ccboProduct.SelectedIndex = 0;

                ccboZone.ItemsSource = _ZoneMaster;
                ccboZone.SelectAllItems();
                // The zone handler is hooked only after the zone list is bound and all zones are
                // selected.
                ccboZone.SelectedIndexChanged += new RoutedEventHandler(ccboZone_SelectedIndexChanged);

                lcRegion.ItemsSource = _Regioncode;
                lcRegion.Text = _Regioncode.FirstOrDefault().CROCODE;
                lcRegion.SelectAllItems();
                // Region changes are tracked only through the last region, matching the unhook in
                // Dispose.
                _Regioncode.Last().PropertyChanged += new PropertyChangedEventHandler(_Regioncode_PropertyChanged);

                cbcFirm.ItemsSource = _FirmCode;
                cbcFirm.DisplayMember = "CUSERFIRMCODE";
                cbcFirm.ValueMember = "CFIRMNAME";
                var _Firm = (List<Model.GetFirmMaster>)cbcFirm.ItemsSource;
                var count = cbcFirm.Items.Count;
                // Selects the firm whose CUSERFIRMCODE text equals the company's firm number; if
                // several match, the last one wins, and if none matches the selection is
                // unchanged.
                for (var i = 0; i <= _Firm.Count - 1; i++)
                {
                    if (_Firm[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        cbcFirm.SelectedIndex = i;
                }
                if (OptionTyp == "brMainReport539")
                {
                    // Journal mode selects the company's current year and its date bounds; a setup
                    // row for that year must exist, since element 0 is read.
                    listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(_listContainer[7].ListItem, "");
                    List<GetSetupParameters> SetupStartEnd = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();

                    cboFinyear.ItemsSource = listFinyear;
                    cboFinyear.SelectedItem = SetupStartEnd[0].CFaYear;
                    cboFinyear.EditValue = CurrentCompany.FinancialYear;
                    dtxtStartdate.EditValue = SetupStartEnd[0].DFinancialStartDate;
                    dtxtEnddate.EditValue = SetupStartEnd[0].DFinancialEndDate;
                }
            }
        }

        /// <summary>
        /// Handles a journal refresh. It clears the condition, unlocks the criteria panel, decodes
        /// a list of zip parts and deserializes the rows. With rows, the criteria panel collapses
        /// and editing starts on the first row's first column; with none, "No Data Exist" is shown.
        /// </summary>
        void mClient_getJournalvoucherRefreshCompleted(object sender, getJournalvoucherRefreshCompletedEventArgs e)
        {
            mClient.getJournalvoucherRefreshCompleted -= new EventHandler<getJournalvoucherRefreshCompletedEventArgs>(mClient_getJournalvoucherRefreshCompleted);
            lcIudsstring = string.Empty;
            IsLoading = false;
            SelectCriteriaTop.IsLocked = false;
            List<Model.clsZipFile> _ListContainer = null;
            List<JournalRegSC> Journal = new List<JournalRegSC>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && (DeCompressor.Execute(e.Result, out _ListContainer, true, "", "")))
            {
                Journal = (DeCompressor.DeSerializeLarge<JournalRegSC>(_ListContainer, true, ""));
                if (Journal != null && Journal.Count > 0)
                {
                    SelectCriteriaTop.IsCollapsed = true;
                    grdJournalReg.ItemsSource = Journal;
                    tblJournalReg.Focus();
                    tblJournalReg.FocusedRowHandle = 0;
                    grdJournalReg.CurrentColumn = gridColumn1;
                    tblJournalReg.ShowEditor();
                    AssignReportHeader(OptionTyp);
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", ccboFiltercrit);
                }
            }
        }

        /// <summary>
        /// The journal header uses the company's current financial year and the editors' dates; the
        /// budget header uses the year alone.
        /// </summary>
        private void AssignReportHeader(string OptionTyp)
        {
            if (OptionTyp.Equals("brMainReport539"))
                tblJournalReg.CustomReportHeader = "Journal Register for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date : " + dtxtStartdate.DateTime.ToString("dd/MM/yyyy") + "  End Date : " + dtxtEnddate.DateTime.ToString("dd/MM/yyyy");
            else
                tblBudget.CustomReportHeader = "Budget Details for the Financial Year : " + CurrentCompany.FinancialYear;

        }

        /// <summary>
        /// A successful reply shows the signature, and an error is shown through the error helper.
        /// </summary>
        void mClient_GetVoucherSignatureCompleted(object sender, GetVoucherSignatureCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetVoucherSignatureCompleted -= new EventHandler<GetVoucherSignatureCompletedEventArgs>(mClient_GetVoucherSignatureCompleted);

            if (e.Error == null)
            {
                ShowSignature(e.Result);
            }
            else
            {
                MyMessageHelper.ShowError(e.Error);
            }
        }

        /// <summary>
        /// Sets the first tab's header to the mode's title and returns it; any other mode gives an
        /// empty title.
        /// </summary>
        public string GetTitle()
        {
            string Headername = "";
            if (OptionTyp.Equals("brMainReport539"))
                Headername = "Journal Register For F.Y. - " + CurrentCompany.FinancialYear;
            else if (OptionTyp.Equals("brDayToDay1940"))
                Headername = "Budget Allocation for F.Y. - " + CurrentCompany.FinancialYear;
            (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = Headername;

            return Headername;


        }

        /// <summary>
        /// Journal mode starts at the filter criteria combo, budget mode at the budget combo.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { if (OptionTyp.Equals("brMainReport539")) return ccboFiltercrit; else return cboBudg; }
        }

        /// <summary>
        /// Tears down the screen. The service handlers are detached and the clients aborted first,
        /// so no late completion runs against the controls nulled afterwards.
        /// </summary>
        public void Dispose()
        {
            #region client
            if (mClient != null)
            {
                mClient.getDosReportJournalvoucherCompleted -= new EventHandler<getDosReportJournalvoucherCompletedEventArgs>(mClient_getDosReportJournalvoucherCompleted);
                mClient.getJournalRegisterCompleted -= new EventHandler<getJournalRegisterCompletedEventArgs>(mClient_getJournalRegisterCompleted);
                mClient.getJournalvoucherRefreshCompleted -= new EventHandler<getJournalvoucherRefreshCompletedEventArgs>(mClient_getJournalvoucherRefreshCompleted);
                mClient.getBudgetDetailsCompleted -= new EventHandler<getBudgetDetailsCompletedEventArgs>(mClient_getBudgetDetailsCompleted);
                mClient.SaveBudgetCompleted -= new EventHandler<SaveBudgetCompletedEventArgs>(mClient_SaveBudgetCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.getDosReportJournalvoucherCompleted -= new EventHandler<ReportDataProxy.getDosReportJournalvoucherCompletedEventArgs>(mWindow_getDosReportJournalvoucherCompleted);
                _ReportDataProxy.Abort();
                _ReportDataProxy = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            #endregion client

            // The output handler is detached before the combo is released.
            cboSlctOtput.SelectedIndexChangedHandler -= new ComboSelectOutput.SlctOutputComboSelected(cboSlctOtput_SelectedIndexChangedHandler);
            cboSlctOtput = null;

            #region combobox
            cbcFirm.KeyDown -= new KeyEventHandler(cbcFirm_KeyDown);
            cbcFirm.DisplayMember = null;
            cbcFirm.ValueMember = null;
            cbcFirm.StyleSettings = null;
            cbcFirm.ItemTemplate = null;
            cbcFirm.ItemsSource = null;
            cbcFirm = null;

            cboBudg.ItemsSource = null;
            cboBudg.DisplayMember = null;
            cboBudg.ValueMember = null;
            cboBudg = null;

            ccboFiltercrit.KeyDown -= new KeyEventHandler(ccboFiltercrit_KeyDown);
            ccboFiltercrit.StyleSettings = null;
            ccboFiltercrit.ItemsSource = null;
            ccboFiltercrit = null;

            ccboProduct.ItemsSource = null;
            ccboProduct.KeyDown -= new KeyEventHandler(AllCombo_KeyDown);
            ccboProduct = null;

            ccboZone.SelectedIndexChanged -= new RoutedEventHandler(ccboZone_SelectedIndexChanged);
            ccboZone.KeyDown -= new KeyEventHandler(ccboZone_KeyDown);
            ccboZone.PopupClosed -= new ClosePopupEventHandler(ccboZone_PopupClosed);
            ccboZone.ItemsSource = null;
            ccboZone = null;

            ccboBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            ccboBranch.KeyDown -= new KeyEventHandler(AllLook_KeyDown);
            ccboBranch.ItemsSource = null;
            ccboBranch = null;

            ccboBranch2.KeyDown -= new KeyEventHandler(AllLook_KeyDown);
            ccboBranch2.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            ccboBranch2.DisplayMember = null;
            ccboBranch2.ValueMember = null;
            ccboBranch2.ItemsSource = null;
            ccboBranch2 = null;

            ccboExchange.DisplayMember = null;
            ccboExchange.ValueMember = null;
            ccboExchange.KeyDown -= new KeyEventHandler(AllCombo_KeyDown);
            ccboExchange.StyleSettings = null;
            ccboExchange.ItemsSource = null;
            ccboExchange = null;
            #endregion combobox

            #region Checkbox
            chkEntireBranch.Checked -= new RoutedEventHandler(chkEntireBranch_Checked);
            chkEntireBranch.EditValueChanged -= new EditValueChangedEventHandler(chkEntireBranch_EditValueChanged);
            chkEntireBranch.Loaded -= new RoutedEventHandler(chkEntireBranch_Loaded);
            chkEntireBranch.Unchecked -= new RoutedEventHandler(chkEntireBranch_Unchecked);
            chkEntireBranch = null;

            chkEntireExchange.Loaded -= new RoutedEventHandler(chkEntireExchange_Loaded);
            chkEntireExchange.Checked -= new RoutedEventHandler(chkEntireExchange_Checked);
            chkEntireExchange.Unchecked -= new RoutedEventHandler(chkEntireExchange_Unchecked);
            chkEntireExchange.EditValueChanged -= new EditValueChangedEventHandler(chkEntireExchange_EditValueChanged);
            chkEntireExchange = null;

            chkentireProd = null;

            chkigstartdt.Checked -= new RoutedEventHandler(chkigstartdt_Checked);
            chkigstartdt.Unchecked -= new RoutedEventHandler(chkigstartdt_Unchecked);
            cboFinyear.SelectedIndexChanged -= new RoutedEventHandler(cboFinyear_SelectedIndexChanged);
            chkigstartdt = null;

            chkMonth = null;
            chkSplJVOnly = null;

            // These check box handlers are detached only in journal mode.
            if (OptionTyp.Equals("brMainReport539"))
            {

                chkEntireFirm.Loaded -= new RoutedEventHandler(chkEntireFirm_Loaded);
                chkEntireFirm.Checked -= new RoutedEventHandler(chkEntireFirm_Checked);
                chkEntireFirm.Unchecked -= new RoutedEventHandler(chkEntireFirm_Unchecked);
                chkEntireFirm.EditValueChanged -= new EditValueChangedEventHandler(chkEntireFirm_EditValueChanged);
                chkEntireFirm = null;

                chkentireRegion.Loaded -= new RoutedEventHandler(chkentireRegion_Loaded);
                chkentireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
                chkentireRegion.Checked -= new RoutedEventHandler(chkentireRegion_Checked);
                chkentireRegion.Unchecked -= new RoutedEventHandler(chkentireRegion_Unchecked);
                chkentireRegion = null;

                chkentirezone.EditValueChanged -= new EditValueChangedEventHandler(chkentirezone_EditValueChanged);
                chkentirezone = null;

                chkEntJVSeries.Loaded -= new RoutedEventHandler(chkEntJVSeries_Loaded);
                chkEntJVSeries.EditValueChanged -= new EditValueChangedEventHandler(chkEntJVSeries_EditValueChanged);
                chkEntJVSeries.Checked -= new RoutedEventHandler(chkEntJVSeries_Checked);
                chkEntJVSeries.Unchecked -= new RoutedEventHandler(chkEntJVSeries_Unchecked);
                chkEntJVSeries = null;

                // Mirrors the single PropertyChanged hook placed on the last region when the
                // lookups loaded.
                _Regioncode.Last().PropertyChanged -= new PropertyChangedEventHandler(_Regioncode_PropertyChanged);
            }

            // Runs only when chkEntireProduct has been set.
            if (chkEntireProduct != null)
            {
                chkEntireProduct.Loaded -= new RoutedEventHandler(chkEntireProduct_Loaded);
                chkEntireProduct.Checked -= new RoutedEventHandler(chkEntireProduct_Checked);
                chkEntireProduct.Unchecked -= new RoutedEventHandler(chkEntireProduct_Unchecked);
                chkEntireProduct.EditValueChanged -= new EditValueChangedEventHandler(chkEntireProduct_EditValueChanged);
                chkEntireProduct = null;
            }
            #endregion
            #region Heplers
            if (cboFinyear != null)
            {
                cboFinyear.DataContext = null;
                cboFinyear.ItemsSource = null;
                cboFinyear.DisplayMember = null;
                cboFinyear.ValueMember = null;
            }
            cboFinyear = null;
            // The financial year list is emptied before it is released.
            if (listFinyear != null)
                listFinyear.Clear();
            listFinyear = null;
            PreFinancialYear = null;
            layoutItemfinyear.Label = null;
            layoutItemfinyear.Content = null;
            layoutItemfinyear = null;
            #endregion

            _Branchcode = null;
            BtnBasic = BtnBasics = null;
            _Exchange = null;
            _FirmCode = null;
            _JournalReg = null;
            _productcode = null;
            _Regioncode = null;
            _ZoneMaster = null;
            _Budget = null;
            _MethodParam = null;

            objUploader = null;

            #region gridcontrol
            tblJournalReg.RowDoubleClick -= new RowDoubleClickEventHandler(tblJournalReg_RowDoubleClick);
            tblJournalReg = null;
            gridColumn1 = gridColumn2 = gridColumn3 = gridColumn4 = gridColumn5 = gridColumn6 = gridColumn7 = gridColumn8 = gridColumn9 = gridColumn10 = gridColumn11
             = gridColumn12 = gridColumn13 = gridColumn14 = gridColumn15 = gridColumn16 = gridColumn17 = gridColumn18 = gridColumn19 = gridColumn21 = gridColumn22 = gridColumn23 = gridColumn24
             = gridColumn25 = gridColumn26 = gridColumn27 = gridColumn28 = gridColumn29 = null;
            #endregion

            #region LayoutGroups
            lytGrpRegion.HeaderTemplate = lytGrpBranch1.HeaderTemplate = lytGrpBranch2.HeaderTemplate = layoutGroup3.HeaderTemplate = layoutGr.HeaderTemplate = layoutGroup5.HeaderTemplate = null;
            layoutGroup1 = lytGrpRegion = lytGrpZone = lytGrpBranch1 = lytGrpBranch2 = layoutGroup2 = layoutGroup3 = layoutGr = layoutGroup5 =
                layoutGroup4 = SelectCriteriaTop = lytGrpBudget = lytGrpIgnore = lytGrpJv = lytGrpJCSe = layoutGroup1 = lygSubSel = null;
            #endregion

            #region LayoutItems
            layoutItem1 = layoutItem2 = layoutItem3 = layoutItem4 = layoutItem5 = layoutItem6 = layoutItem7 = layoutItem8 = layoutItem13 = lytRepSlctn = lytNosCopy =
                 lytBrCode = lytFirm = layoutItem17 = LayZone = LayReg = LayProduct = lytchkMonth = layoutIteRepo = lytBudMonth =
                 layoutItemDate = layoutItemJv = null;
            redDateWise = redJVwise = null;
            lygBtn = null;
            LayExchange = null;
            #endregion

            OptionTyp = lcIudsstring = null;


            #region Controls
            lcRegion.ItemsSource = null;
            lcRegion = null;
            spnNosCopy = null;
            lytPrint = null;
            lygRpt = lygPrint = null;
            #endregion Controls

            #region Helpers
            lcFieldHeader = lcDataType = lcFieldName = lnColumnWidth = lcColumnVisible = lcColumnSummary = null;
            if (lstShortcutInfo != null)
            {
                lstShortcutInfo.Clear();
                lstShortcutInfo = null;
            }
            // Columns and items are cleared before each grid reference is dropped.
            if (grdJournalReg != null)
            {
                grdJournalReg.Columns.Clear();
                grdJournalReg.ItemsSource = null;
            }
            grdJournalReg = null;
            if (grdBudget != null)
            {
                grdBudget.Columns.Clear();
                grdBudget.ItemsSource = null;
            }
            grdBudget = null;
            tblBudget = null;

            wndPrintJournal = null;
            mGridGenrater = null;

            ctxtEndJv = ctxtStartJv = null;
            dtxtEnddate = dtxtStartdate = null;

            cTextEdt = null;

            if (FiletrTypes != null)
                FiletrTypes = null;
            dxBillPrint = null;
            #endregion Helpers
            // The data contexts and the control's content are cleared last, once every field
            // referring into the visual tree has been released.
            if (LayoutRoot != null)
                LayoutRoot.DataContext = null;
            LayoutRoot = null;

            ((System.Windows.FrameworkElement)this).DataContext = null;
            ((System.Windows.Controls.ContentControl)this).Content = null;
        }
    }
}
