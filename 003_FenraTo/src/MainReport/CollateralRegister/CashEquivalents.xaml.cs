/*
 * Shows one of two collateral register reports, cash equivalents or demat shares, chosen by the
 * option string passed to the constructor: coleqca526 selects the cash layout and any other value
 * selects the demat layout. The constructor seeds the date range from the company's global dates,
 * builds the grid columns for the chosen layout and wires the toolbar. Refresh checks the dates,
 * asks the reports service for rows and binds them sorted by client name when they arrive. Print
 * opens a modal output dialog; its OK button sends a print request whose reply is either previewed
 * as a report or passed to the print factory. Excel export uses the rows already in the grid, so
 * Refresh must run first.
 */
using System;
using System.Collections.Generic;
using DevExpress.Xpf.Grid;
using FenraTo.ReportDataProxy;
using System.Linq;
using AppControls;
using System.Globalization;
using TalteTra;
using FenraTo.LDErrorWriter;
using Model;
using System.Windows;
using DevExpress.Xpf.Editors;
using System.Windows.Controls;
using System.Reflection;
using System.Windows.Input;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.MainReport.CollateralRegister
{
    public partial class CashEquivalents : BaseControl, IBaseControl
    {

        #region "Variable Declare"
        /// <summary>
        /// Add-on service client used only to record option-history entries for Excel and Print
        /// clicks; it is replaced on each click and aborted in Dispose.
        /// </summary>
        private AddonServiceClient _proxyaddon = null;
        /// <summary>
        /// Layout selector given to the constructor; every branch compares it to the coleqca526
        /// enum name, so any other text, including an empty string, gets the demat layout.
        /// </summary>
        private string OptionName = string.Empty;
        private string FileName = string.Empty;
        /// <summary>
        /// Reports client; each Refresh or print request creates a fresh one and overwrites this
        /// field, and the completion handlers detach themselves through it.
        /// </summary>
        private MyServiceClient mclient = null;
        /// <summary>
        /// Rows from the last successful load; the handlers replace the list instead of adding to
        /// it.
        /// </summary>
        private List<GetCashCollateral> _listCash = null;
        /// <summary>
        /// Holds the selected start and end dates; it is selDate's DataContext, and Refresh and the
        /// load requests read their dates from it.
        /// </summary>
        private GetCashCollateralDate _GetCashCollateralDate = null;
        private ComboSelectOutput cboSlctOtput = null;
        /// <summary>
        /// Name of the last toolbar action; only mclient_GetCashEquivalentsCompleted1 reads it, to
        /// reopen the print dialog when it equals "Print".
        /// </summary>
        private string CurrCRUDState = string.Empty;
        private SpinNoOfCopies spnNosCopy = null;
        private BaseDXWindow objdx = null;
        /// <summary>
        /// Request object built by getCollateralRegisterPrint for the print service.
        /// </summary>
        private ModBreakupParamSC _Param = null;
        private SearchBox grdColumnGenerate = null;
        #endregion


        #region "User Defined Enum"
        /// <summary>
        /// The enum names double as strings: coleqca526 is the option value for the cash layout,
        /// and CASHEQUIVALENTS and DEMATSHARES become the default export and print file names.
        /// </summary>
        enum PrintFileName
        {
            CASHEQUIVALENTS,
            DEMATSHARES,
            coleqca526
        }
        #endregion

        public CashEquivalents(string OptionType)
        {
            // InitializeComponent must run first because every later step touches XAML-named
            // controls such as navCrud, selDate and ccboStatusSelection.
            InitializeComponent();
            _CurrActionControl = navCrud;
            OptionName = OptionType;
            ButtonFunc();
            _listCash = new List<GetCashCollateral>();
            _GetCashCollateralDate = new GetCashCollateralDate();
            // The company's global dates must be text in dd/MM/yyyy form; ParseExact throws a
            // FormatException for any other form, which stops construction.
            _GetCashCollateralDate.StartDate = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            _GetCashCollateralDate.EndDate = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            selDate.DataContext = _GetCashCollateralDate;
            // Refresh is enabled from the start, because no load starts on its own here and
            // Refresh is the only path that loads the grid.
            navCrud.EnableButton(ButtonType.Refresh, true);
            // Columns are built before any data arrives, so the grid shows the right layout even
            // if Refresh is never clicked.
            GridColumnGenerator();
            // Index 0 maps to the auto-allocate flag 0 sent with every request; any other index
            // sends 1.
            ccboStatusSelection.SelectedIndex = 0;
            ShortCutBind();
        }

        #region "CRUD Button Functions"

        /// <summary>
        /// Each toolbar delegate returns true after doing its work; Excel, Refresh and Print first
        /// record a state name in CurrCRUDState.
        /// </summary>
        private void ButtonFunc()
        {
            navCrud.ExportToExcelFunc = () =>
            {
                CurrCRUDState = "Excel";
                ExportToExcel();
                return true;
            };
            navCrud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refersh";
                Refresh();
                return true;
            };
            navCrud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                Print();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// These rows are only help text for the info panel that InfoClick opens: action name, key
        /// chord and description in STr1 to STr3.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstCollection = new List<tbllds>();
            lstCollection.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstCollection.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstCollection.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstCollection, true);
        }
        #endregion

        #region "Refresh Button Func"

        private void Refresh()
        {
            // The grid is emptied first, so a rejected date range or a failed load leaves no stale
            // rows, and Excel export then reports that no data exists.
            gcCash.ItemsSource = null;
            DateTime StartDate = _GetCashCollateralDate.StartDate;
            DateTime EndDate = _GetCashCollateralDate.EndDate;
            DateTime objFinfrmDt = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime objFintoDt = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Days of a negative span is negative, so this branch is taken when the start precedes
            // the financial-year start and the end also falls after the financial-year end.
            if ((StartDate - objFinfrmDt).Days < 0 && (EndDate - objFintoDt).Days > 0)
            {
                MessageHelper.Show("Start Date and End Date must be in Financial Year.");
                base.IsLoading = false;
            }
            else if (dtEndDate.DateTime < dtStartDate.DateTime)
            {
                MessageHelper.Show("End Date cannot be less than Start Date.");
                base.IsLoading = false;
            }
            else
            {
                base.IsLoading = true;
                int CnIsAutoAllocateqty = ccboStatusSelection.SelectedIndex == 0 ? 0 : 1;
                mclient = ServiceFactory.CreateMyReportsClient();
                // The handler is attached before the async call so the completion cannot be
                // missed; it detaches itself when it runs.
                mclient.GetCashEquivalentsCompleted += new EventHandler<GetCashEquivalentsCompletedEventArgs>(mclient_GetCashEquivalentsCompleted);
                // The first argument is 1 for cash equivalents and 2 for demat shares, the same
                // mapping that fills tnAngleselection when printing; status text and the 0/1 flag
                // from the selected index travel together.
                if (OptionName == Convert.ToString(PrintFileName.coleqca526))
                {
                    mclient.GetCashEquivalentsAsync(1, ccboStatusSelection.Text.Trim(), CnIsAutoAllocateqty, _GetCashCollateralDate.StartDate, _GetCashCollateralDate.EndDate, null);
                }
                else
                {
                    mclient.GetCashEquivalentsAsync(2, ccboStatusSelection.Text.Trim(), CnIsAutoAllocateqty, _GetCashCollateralDate.StartDate, _GetCashCollateralDate.EndDate, null);
                }
            }
        }
        #endregion

        #region "Genrate Grid Columns"

        /// <summary>
        /// Both layouts pass six pipe-separated strings that line up by position: the n-th header,
        /// field name, visibility, width, format and fixed flag all describe the same column. Each
        /// layout has 46 columns, 21 report columns followed by 25 hierarchy and name columns that
        /// ColShow hides. Errors are logged, not rethrown, so a failure leaves the grid without
        /// columns.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                if (OptionName == Convert.ToString(PrintFileName.coleqca526))
                {
                    grdColumnGenerate = new SearchBox();
                    string Headers = "Transaction Date|Client Code|Client Name|Family Code|Branch Code|Term Code|Dealer Code|Team Leader|Introducer|Relationship|Sub Family|Exchange|Book Type|Instrument Type|Instrument Number|Inst Date|Collateral Value|Expiry Date|Issue Bank|Estimated Value|Collateral Remark";
                    Headers += "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";
                    string Widths = "100|100|200|100|50|100|100|100|100|100|100|80|100|100|100|80|120|80|100|100|100";
                    Widths += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                    // In the cash layout, positions 16 and 19 (Collateral Value and Estimated
                    // Value) are N2 numbers and the only ones flagged Y in ColFixed; the dates at
                    // 0, 15 and 17 use DT.
                    string ColFormat = "DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|DT|N2|DT|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    string ColName = "DColRecDate|CClientCode|CClientName|CFamilyName|CBranchCode|CTermCode|CDealerCode|CTeamLeader|CIntroducer|CRelationship|CSubFamily|CExchCode|CBookType|CInstrumentType|CInstName|DInstDate|NCollValue|DExpiryDate|CIssueBank|NEstValue|Ccollateral";
                    ColName += "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cbranchname|Cregioncode|Cregionname|Czonalcode|Czonalname"; ;
                    string ColShow = "Y|Y|Y|N|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    string ColFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    grdColumnGenerate.Generate(Headers, ColName, ColShow, Widths, ColFormat, ColFixed, gcCash, "", false, "", "");
                }
                else
                {
                    // The report code is set only for the demat layout. The cash layout leaves
                    // gvCash.ReportCode at whatever EvraNex defaults to.
                    gvCash.ReportCode = "541";
                    grdColumnGenerate = new SearchBox();
                    string Headers = "Transaction Date|Client Code|Client Name|Family Code|Branch Code|Term Code|Dealer Code|Team Leader|Introducer|Relationship|Sub Family|Exchange|Book Type|Scrip Code|Scrip Name|Quantity|Hair Cut|Market Rate|Total Collateral Value|Expiry Date|Collateral Remark";
                    Headers += "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";
                    string Widths = "100|100|200|100|50|100|100|100|100|100|100|80|100|100|200|100|50|100|100|80|200";
                    Widths += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                    // In the demat layout, Quantity at 15 is NI, the hair cut, rate and value
                    // columns at 16 to 18 are N2, and ColFixed flags Quantity and Total Collateral
                    // Value; Expiry Date sits at index 19, which the load handlers later reformat
                    // by position.
                    string ColFormat = "DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|NI|N2|N2|N2|DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    string ColName = "DColRecDate|CClientCode|CClientName|CFamilyName|CBranchCode|CTermCode|CDealerCode|CTeamLeader|CIntroducer|CRelationship|CSubFamily|CExchCode|CBookType|CSCRIPCODE|CSCRIPNAME|NQUANTITY|NHAIRCUT|NMKTRATE|NTOTCOLLVAL|DExpiryDate|Ccollateral";
                    ColName += "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cbranchname|Cregioncode|Cregionname|Czonalcode|Czonalname";
                    string ColShow = "Y|Y|Y|N|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    string ColFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    grdColumnGenerate.Generate(Headers, ColName, ColShow, Widths, ColFormat, ColFixed, gcCash, "", false, "", "");
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Export To Excel"

        private void ExportToExcel()
        {
            string Strtitle = string.Empty;
            string ExportFileName = string.Empty;
            // Works only on rows already in the grid, so Refresh must have succeeded; otherwise
            // ItemsSource is null and the method stops with a message.
            if (gcCash.ItemsSource == null)
            {
                MessageHelper.Show("No Data Exist for Export to Excel.");
                return;
            }
            else
            {
                if (OptionName == Convert.ToString(PrintFileName.coleqca526))
                {
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    // Records the click in option history, 526 for cash and 528 for demat, without
                    // waiting for the reply.
                    _proxyaddon.OptionHistoryAsync("Main Reports", "Collateral Register - Cash Equivalents - Excel Click", 526);

                    // The title carries three segments joined by '|': financial year, date range
                    // and status text.
                    Strtitle = "Collateral Cash Equivalents for Financial Year : " + CurrentCompany.FinancialYear + "|Start Date : " + dtStartDate.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtEndDate.DateTime.ToString("dd/MM/yyyy") + "|Status Selection : " + ccboStatusSelection.Text;
                    ExportFileName = Convert.ToString(PrintFileName.CASHEQUIVALENTS);
                }
                else
                {
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    _proxyaddon.OptionHistoryAsync("Main Reports", "Collateral Register - Demat Share - Excel Click", 528);

                    Strtitle = "Collateral Demat Shares for Financial Year : " + CurrentCompany.FinancialYear + "|Start Date : " + dtStartDate.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtEndDate.DateTime.ToString("dd/MM/yyyy") + "|Status Selection : " + ccboStatusSelection.Text;
                    ExportFileName = Convert.ToString(PrintFileName.DEMATSHARES);
                }
                if (gcCash.ItemsSource != null)
                {
                    // The cursor shows busy until the export call returns; clearing FilterString
                    // first drops any grid filter the user applied, so the file holds every loaded
                    // row.
                    this.Cursor = Cursors.Wait;
                    gcCash.FilterString = null;
                    string message = TalteTra.ExportToExcel.ExportDataGrid(gcCash, ExportFileName, ExportFileName, Strtitle, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                    // A blank message from ExportDataGrid shows nothing.
                    if (!string.IsNullOrWhiteSpace(message))
                        MessageHelper.Show(message, "Export Done");
                    this.Cursor = Cursors.Arrow;
                }
            }
        }

        #endregion

        #region "Print Button Click"

        /// <summary>
        /// Records the click like ExportToExcel, then opens the output dialog; no loaded rows are
        /// needed, since the request sent on OK carries dates and status rather than grid rows.
        /// </summary>
        private void Print()
        {
            if (OptionName == Convert.ToString(PrintFileName.coleqca526))
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.OptionHistoryAsync("Main Reports", "Collateral Register - Cash Equivalents - Print Click", 526);
            }
            else
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.OptionHistoryAsync("Main Reports", "Collateral Register - Demat Share - Print Click", 528);
            }
            DynamicDXWindow();
        }
        #endregion

        #region "Printing Methods"

        private void DynamicDXWindow()
        {
            // Builds the dialog in code: one group holds the output chooser and copy spinner,
            // another holds an OK button. ShowDialog blocks until the dialog closes, which OkClick
            // triggers after sending the request.
            objdx = new AppControls.BaseDXWindow();
            objdx.ShowShortCuts = true;
            cboSlctOtput = new ComboSelectOutput();
            cboSlctOtput.SelectedIndexChangedHandler += cboSlctOtput_SelectedIndexChangedHandler;

            objdx.Width = 620;
            objdx.Title = "Collateral Printing";

            DevExpress.Xpf.LayoutControl.LayoutControl Parent = new DevExpress.Xpf.LayoutControl.LayoutControl();
            Parent.Orientation = Orientation.Vertical;

            DevExpress.Xpf.LayoutControl.LayoutGroup lyoutItems = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            DevExpress.Xpf.LayoutControl.LayoutItem lytItems = new DevExpress.Xpf.LayoutControl.LayoutItem();
            lytItems.Width = 430;

            cboSlctOtput.WidthComboSlctOutput = "130";
            cboSlctOtput.WidthTextFileName = "110";
            cboSlctOtput.HeightComboSlctOutput = "25";
            cboSlctOtput.HeightTextFileName = "25";
            lytItems.Content = cboSlctOtput;
            // Removes the Screen choice when the chooser has entries; the cast assumes ItemsSource
            // is a List<tblld> and throws otherwise.
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                List<tblld> lstOutputScreen = new List<tblld>();
                lstOutputScreen = ((List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource);
                lstOutputScreen = lstOutputScreen.Where(list => list.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = lstOutputScreen;
            }
            lyoutItems.Children.Add(lytItems);

            lytItems = new DevExpress.Xpf.LayoutControl.LayoutItem();
            spnNosCopy = new SpinNoOfCopies();
            lytItems.HorizontalAlignment = HorizontalAlignment.Left;
            spnNosCopy.VisiblePageSkip = Visibility.Collapsed;
            spnNosCopy.LabelSpin = "No. of Copies";
            spnNosCopy.Width = 150;
            spnNosCopy.HeightSpinNoOfCopy = "25";
            spnNosCopy.WidthSpinNoOfCopy = "50";
            lytItems.Content = spnNosCopy;
            lyoutItems.Children.Add(lytItems);

            Parent.Children.Add(lyoutItems);

            lyoutItems = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lytItems = new DevExpress.Xpf.LayoutControl.LayoutItem();
            lytItems.HorizontalAlignment = HorizontalAlignment.Left;
            ActionControl NavButton = new ActionControl();
            objdx._CurrActionControl = NavButton;
            NavButton.ShowOk = true;
            NavButton.OkFunc = () =>
            {
                OkClick();
                return true;
            };
            lytItems.Content = NavButton;
            lyoutItems.Children.Add(lytItems);
            Parent.Children.Add(lyoutItems);

            objdx.Content = Parent;
            // This later width replaces the 620 set above, so the dialog opens 650 wide.
            objdx.Width = 650;
            // The file name box is pre-filled with the enum name for the layout, for example
            // DEMATSHARES for the demat option.
            if (OptionName == Convert.ToString(PrintFileName.coleqca526))
                cboSlctOtput.TextFileName = Convert.ToString(PrintFileName.CASHEQUIVALENTS);
            else
                cboSlctOtput.TextFileName = Convert.ToString(PrintFileName.DEMATSHARES);

            cboSlctOtput.cboSelectOutput.Focus();
            objdx.ShowDialog();
        }

        void cboSlctOtput_SelectedIndexChangedHandler(object SelectedRecord)
        {
            // Printer keeps copies editable and locks the file name; either preview locks both and
            // resets copies to 1; File unlocks both. Any other choice leaves the previous state.
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        /// <summary>
        /// Loads the same data as Refresh but through mclient_GetCashEquivalentsCompleted1, which
        /// stores the rows without binding them to the grid.
        /// </summary>
        private void CallCompletedEvents()
        {
            int CnIsAutoAllocateqty = ccboStatusSelection.SelectedIndex == 0 ? 0 : 1;
            mclient = ServiceFactory.CreateMyReportsClient();
            mclient.GetCashEquivalentsCompleted += new EventHandler<GetCashEquivalentsCompletedEventArgs>(mclient_GetCashEquivalentsCompleted1);
            if (OptionName == Convert.ToString(PrintFileName.coleqca526))
            {
                mclient.GetCashEquivalentsAsync(1, ccboStatusSelection.Text.Trim(), CnIsAutoAllocateqty, _GetCashCollateralDate.StartDate, _GetCashCollateralDate.EndDate, null);
            }
            else
            {
                mclient.GetCashEquivalentsAsync(2, ccboStatusSelection.Text.Trim(), CnIsAutoAllocateqty, _GetCashCollateralDate.StartDate, _GetCashCollateralDate.EndDate, null);
            }
        }

        private void OkClick()
        {
            // Passes the file name, copy count and output choice text from the dialog to the print
            // request.
            getCollateralRegisterPrint(Convert.ToString(cboSlctOtput.TextFileName), Convert.ToInt32(spnNosCopy.SelectedValue), Convert.ToString(cboSlctOtput.cboSelectOutput.Text));
        }

        #endregion

        #region "Printing Methods GETDATA and Report"
        public void getCollateralRegisterPrint(string cOutputFileName, int tnNoOfCopies, string tcAction)
        {
            try
            {
                // Only an exactly empty file name is refused. The parameters below mirror Refresh:
                // angle 1 for cash and 2 for demat, auto-allocate 0 or 1 from the status index,
                // and the editor dates as start and end.
                if (cOutputFileName == string.Empty)
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    return;
                }
                else
                {
                    mclient = ServiceFactory.CreateMyReportsClient();
                    mclient.getCollateralRegisterPrintCompleted += new EventHandler<getCollateralRegisterPrintCompletedEventArgs>(mclient_getCollateralRegisterPrintCompleted);
                    _Param = new ModBreakupParamSC();
                    _Param.tcXmlFile = cOutputFileName;
                    _Param.tnNoOfCopies = tnNoOfCopies;
                    _Param.tcAction = tcAction;
                    _Param.tcOptiontyp = OptionName;
                    _Param.StatusSelection = ccboStatusSelection.Text;
                    _Param.tnAngleselection = OptionName == Convert.ToString(PrintFileName.coleqca526) ? 1 : 2;
                    _Param.tnAutoAllocateqty = ccboStatusSelection.SelectedIndex == 0 ? 0 : 1;
                    _Param.tdDoExecutiondt = dtStartDate.DateTime;
                    _Param.tdPayoutdate = dtEndDate.DateTime;

                    mclient.getCollateralRegisterPrintAsync(_Param);
                    // The dialog closes right after the async call, and the loading flag stays on
                    // until the print completion handler clears it.
                    objdx.Close();
                    base.IsLoading = true;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        #region "Completed Events"

        private void mclient_GetCashEquivalentsCompleted(object sender, GetCashEquivalentsCompletedEventArgs e1)
        {
            // The loading flag is cleared first so a failed load does not leave the control busy;
            // rows are bound only when both ErrorHandle and Execute succeed, otherwise the grid
            // stays empty from Refresh.
            base.IsLoading = false;
            // A new delegate for the same method and target compares equal to the one added, so
            // this removal detaches it and a later Refresh does not bind twice.
            mclient.GetCashEquivalentsCompleted -= new EventHandler<GetCashEquivalentsCompletedEventArgs>(mclient_GetCashEquivalentsCompleted);
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, out _listCash, true))
            {
                FileName = e1.Result.ZipName;
                // Only the demat layout has Expiry Date at index 19; in the cash layout that index
                // is Estimated Value, so it is left unchanged.
                if (OptionName != "coleqca526")
                {
                    gcCash.Columns[19].EditSettings = new TextEditSettings();
                    gcCash.Columns[19].EditSettings.DisplayFormat = "dd/MM/yyyy";
                    ((TextEditSettings)gcCash.Columns[19].EditSettings).MaskUseAsDisplayFormat = true;
                    // Cells holding DateTime.MinValue are treated as null and shown blank instead
                    // of that date.
                    gcCash.Columns[19].EditSettings.NullValue = DateTime.MinValue;
                    gcCash.Columns[19].EditSettings.NullText = string.Empty;
                }
                // OrderBy is lazy; the grid receives a sorted sequence over _listCash, while the
                // list itself stays in load order.
                gcCash.ItemsSource = _listCash.OrderBy(p => p.CClientName);
                navCrud.EnableButton(ButtonType.Refresh, true);
            }
        }

        private void mclient_GetCashEquivalentsCompleted1(object sender, GetCashEquivalentsCompletedEventArgs e1)
        {
            // Stores the rows in _listCash without binding them, then reopens the print dialog
            // when the last toolbar action was Print.
            base.IsLoading = false;
            mclient.GetCashEquivalentsCompleted -= new EventHandler<GetCashEquivalentsCompletedEventArgs>(mclient_GetCashEquivalentsCompleted1);
            List<GetCashCollateral> list = new List<GetCashCollateral>();
            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute(e1.Result, out list, true))
            {
                FileName = e1.Result.ZipName;
                gcCash.Columns[19].EditSettings = new TextEditSettings();
                gcCash.Columns[19].EditSettings.DisplayFormat = "dd/MM/yyyy";
                ((TextEditSettings)gcCash.Columns[19].EditSettings).MaskUseAsDisplayFormat = true;
                gcCash.Columns[19].EditSettings.NullValue = DateTime.MinValue;
                gcCash.Columns[19].EditSettings.NullText = string.Empty;
                _listCash = list;
                if (CurrCRUDState == "Print")
                    DynamicDXWindow();
                list = null;
            }
        }

        private void mclient_getCollateralRegisterPrintCompleted(object sender, getCollateralRegisterPrintCompletedEventArgs e1)
        {
            // The output choice is read again from the dialog's chooser, which cboSlctOtput still
            // holds after the dialog closes.
            mclient.getCollateralRegisterPrintCompleted -= new EventHandler<getCollateralRegisterPrintCompletedEventArgs>(mclient_getCollateralRegisterPrintCompleted);
            base.IsLoading = false;
            if (e1.Error != null)
            {
                MessageHelper.Show(e1.Error); return;
            }
            else
            {
                if (cboSlctOtput.cboSelectOutput.Text == "Window Preview")
                {
                    if (OptionName == Convert.ToString(PrintFileName.coleqca526))
                    {
                        // Window Preview unzips the returned XML and passes the zip name without
                        // its extension as the report's FileName, so "abc.zip" becomes "abc"; the
                        // report opens through ReportModel with this control passed along.
                        DeCompressor.UnZipFile(e1.Result, ".xml", false);
                        FenraTo.Web.Reports.QueryData.Dp_Pool_Details.CashEquivalentsRPT CashEquivalentsRPT = new Web.Reports.QueryData.Dp_Pool_Details.CashEquivalentsRPT();
                        CashEquivalentsRPT.Parameters["StatusSelection"].Value = ccboStatusSelection.Text;
                        CashEquivalentsRPT.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        CashEquivalentsRPT.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                        CashEquivalentsRPT.Parameters["StartDate"].Value = dtStartDate.DateTime.ToString("dd/MM/yyyy");
                        CashEquivalentsRPT.Parameters["EndDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                        CashEquivalentsRPT.Parameters["FileName"].Value = e1.Result.ZipName.Replace(".zip", "");
                        new ReportModel(CashEquivalentsRPT, this);

                    }
                    else
                    {
                        DeCompressor.UnZipFile(e1.Result, ".xml", false);
                        FenraTo.Web.Reports.QueryData.Dp_Pool_Details.DematSharesRPT DematSharesRPT = new Web.Reports.QueryData.Dp_Pool_Details.DematSharesRPT();
                        DematSharesRPT.Parameters["FileName"].Value = e1.Result.ZipName.Replace(".zip", "");
                        DematSharesRPT.Parameters["StatusSelection"].Value = ccboStatusSelection.Text;
                        DematSharesRPT.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        DematSharesRPT.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                        DematSharesRPT.Parameters["StartDate"].Value = dtStartDate.DateTime.ToString("dd/MM/yyyy");
                        DematSharesRPT.Parameters["EndDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                        new ReportModel(DematSharesRPT, this);
                    }
                }
                else if (cboSlctOtput.cboSelectOutput.Text == "Dos Preview" || cboSlctOtput.cboSelectOutput.Text == "File" || cboSlctOtput.cboSelectOutput.Text == "Printer")
                {
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        // Maps the choice to a print mode: File gives 2, Printer 1 and Dos Preview
                        // 4.
                        Int32 Option = cboSlctOtput.cboSelectOutput.Text == "File" ? 2 : cboSlctOtput.cboSelectOutput.Text == "Printer" ? 1 : 4;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, Option);
                    }
                }
            }
        }
        #endregion

        public string GetTitle()
        {
            // Uses the same option test as the rest of the class: coleqca526 gives Cash
            // Equivalents, anything else Demat Shares.
            if (OptionName == "coleqca526")
            return "Cash Equivalents";
            else
            return "Demat Shares";
        }
        public Control DefaultFocusableControl
        {
            get
            {
                // The start date editor receives first focus.
                return dtStartDate;
            }
        }

        public void Dispose()
        {
            // Aborts both service clients before detaching their handlers, then clears grid
            // columns, summaries and sources and drops references to child controls. Named
            // controls such as gcCash and navCrud become null, so the control cannot be used
            // afterwards.
            if (_proxyaddon != null)
            {
                _proxyaddon.Abort();
                _proxyaddon = null;
            }

            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetCashEquivalentsCompleted -= new EventHandler<GetCashEquivalentsCompletedEventArgs>(mclient_GetCashEquivalentsCompleted);
                mclient.GetCashEquivalentsCompleted -= new EventHandler<GetCashEquivalentsCompletedEventArgs>(mclient_GetCashEquivalentsCompleted1);
                mclient.getCollateralRegisterPrintCompleted -= new EventHandler<getCollateralRegisterPrintCompletedEventArgs>(mclient_getCollateralRegisterPrintCompleted);
                mclient = null;
            }
            FileName = OptionName = CurrCRUDState = null;

            if (_GetCashCollateralDate != null)
                _Param = null;
            _GetCashCollateralDate = null;


            if (_listCash != null)
            {
                _listCash.Clear();
            }
            _listCash = null;

            if (cboSlctOtput != null)
            {
                cboSlctOtput.SelectedIndexChangedHandler -= cboSlctOtput_SelectedIndexChangedHandler;
                cboSlctOtput.Dispose();
            }
            cboSlctOtput = null;
            if (spnNosCopy != null)
                spnNosCopy.Dispose();
            spnNosCopy = null;
            if (objdx != null)
            {
                objdx.Content = null;
            }
            objdx = null;

            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;

            if (gcCash != null)
            {
                gcCash.DataContext = null;
                gcCash.TotalSummary.Clear();
                gcCash.GroupSummary.Clear();
                gcCash.ItemsSource = null;
                gcCash.Columns.Clear();
            }
            gvCash = null;
            gcCash = null;
            lyoutGrid.Header = null; lyoutGrid.Children.Clear();
            lyoutGrid = null;
            navCrud = null;
            if (ccboStatusSelection != null)
            {
                ccboStatusSelection.DataContext = null;
                ccboStatusSelection.ItemsSource = null;
                ccboStatusSelection.DisplayMember = null;
                ccboStatusSelection.ValueMember = null;
            }
            ccboStatusSelection = null;
            dtStartDate = null;
            dtEndDate = null;
            selDate.Header = null;
            selDate.Children.Clear();
            selDate = null;
            layoutItems.DataContext = null;
            layoutItems.Children.Clear();
            layoutItems = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
