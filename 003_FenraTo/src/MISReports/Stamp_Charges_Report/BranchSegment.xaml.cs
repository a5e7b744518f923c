/*
 * Shows stamp charges in a DevExpress grid as one of three reports (branch wise, client wise or
 * state wise), chosen by the option string passed to the constructor, which sets which columns are
 * shown and which the user may add back through the column chooser. The navigation bar's Refresh,
 * Excel and Info buttons call RefreshClick, ExcelClick and Info_Click. RefreshClick checks the
 * date range and calls the StampCharges service; its completion handler decodes the rows, sorts
 * and binds them, and numbers the Serial column. EntireExchange follows the all-exchange check box
 * and feeds both the service call and the Excel header. Unchecking that box loads the exchange
 * list through LoadData, and Dispose aborts the service clients, detaches handlers and releases
 * the controls.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Model;

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using TalteTra;
using FenraTo.AddonProxy;
using System.Globalization;
using DevExpress.Data;
using System.Windows.Data;

namespace FenraTo.MISReports.Stamp_Charges_Report
{
    /// <summary>
    /// Interaction logic for BranchSegment.xaml
    /// </summary>
    public partial class BranchSegment : BaseControl, IBaseControl
    {
        #region Declarations

        /// <summary>
        /// Client for the exchange list; LoadData creates a new one on every call and this field
        /// holds the latest.
        /// </summary>
        MISReportsServiceClient misObject = null;
        /// <summary>
        /// Report client created on each refresh; the completion handler compares its sender with
        /// this field, so only the reply to the latest request is bound.
        /// </summary>
        MyServiceClient mReport = null;
        /// <summary>
        /// Client used by ExcelClick to record option history; Dispose aborts it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Holds the check box last passed to nchkExchange_EditValueChanged.
        /// </summary>
        CheckEdit chk = null;

        /// <summary>
        /// Exchanges decoded from the first container of the GetStatusAndExchange reply; its first
        /// CODE fills the combo when the all-exchange box is checked again.
        /// </summary>
        List<ExchangeMaster> _listExchange = null;
        /// <summary>
        /// Rows for the shortcut-key help grid, built once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Containers decoded from the status and exchange reply; only element 0 is read.
        /// </summary>
        List<ListContainer> _listContainer = null;
        /// <summary>
        /// Rows of the last stamp charge result; the grid is bound to a sorted query over this
        /// list.
        /// </summary>
        List<modCashSegment> _listCashSegment = null;

        /// <summary>
        /// EntireExchange is 1 for all exchanges and 0 for the exchange in cboExchange; serial is
        /// the running number written to the Serial column.
        /// </summary>
        int EntireExchange = 0, serial = 0;
        /// <summary>
        /// Receives the ZipName of the last non-empty result.
        /// </summary>
        string FileName = string.Empty;
        string OptionName = string.Empty;
        /// <summary>
        /// Excel header, exchange label and file name; ExcelClick resets all three to empty at the
        /// start of each export.
        /// </summary>
        string sRepHdr = null, ExcelEntireExch = null, lcFileName = null;
        string lcMenuName = string.Empty;
        /// <summary>
        /// Menu id sent with the option history call, set only for the three known options.
        /// </summary>
        int lnMenuUniqueID = 0;
        #endregion

        /// <summary>
        /// OptName selects the report layout; for any value other than the three handled below,
        /// column settings and TabHeader are left untouched and GetTitle returns an empty string.
        /// </summary>
        public BranchSegment(string OptName)
        {
            OptionName = OptName;
            // Must run first: the grid, its columns and the layout groups used below are created
            // here.
            this.InitializeComponent();

            #region Stamps Charges Options

            // Branch layout: branch code and name are shown, while client, book type, settlement,
            // date, city, client state, FII, institute and warehousing columns are hidden and
            // removed from the column chooser, so the user cannot add them back. CSTATE is only
            // removed from the chooser; its visibility is not changed here.
            if (OptionName == "brstampbifur2395")
            {
                grpStateSelection.Visibility = System.Windows.Visibility.Collapsed;
                TabHeader = "Branch Wise - Stamp Charges";

                grdStampCharges.Columns["CBRANCHCODE"].Visible = grdStampCharges.Columns["CBRANCHNAME"].Visible = true;

                grdStampCharges.Columns["CCLIENTCODE"].Visible = grdStampCharges.Columns["CCLIENTNAME"].Visible =
                                    grdStampCharges.Columns["CBookType"].Visible = grdStampCharges.Columns["NSETTLEMENT"].Visible =
                                    grdStampCharges.Columns["DTRANSACTIONDATE"].Visible = grdStampCharges.Columns["CCITY"].Visible =
                                    grdStampCharges.Columns["CCLIENTSTATE"].Visible =
                                    grdStampCharges.Columns["CFII"].Visible =
                                    grdStampCharges.Columns["CINSTITUTE"].Visible =
                                    grdStampCharges.Columns["CWAREHOUSING"].Visible = false;

                grdStampCharges.Columns["CBRANCHCODE"].ShowInColumnChooser = grdStampCharges.Columns["CBRANCHNAME"].ShowInColumnChooser = true;
                grdStampCharges.Columns["CSTATE"].ShowInColumnChooser = false;

                grdStampCharges.Columns["CCLIENTCODE"].ShowInColumnChooser = grdStampCharges.Columns["CCLIENTNAME"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CBookType"].ShowInColumnChooser = grdStampCharges.Columns["NSETTLEMENT"].ShowInColumnChooser =
                                    grdStampCharges.Columns["DTRANSACTIONDATE"].ShowInColumnChooser = grdStampCharges.Columns["CFII"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CINSTITUTE"].ShowInColumnChooser = grdStampCharges.Columns["CWAREHOUSING"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CCITY"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CCLIENTSTATE"].ShowInColumnChooser = false;
            }

            else if (OptionName == "brstampbifur2396")
            {
                // Client layout: branch, client, book type, settlement, date, city and both state
                // columns are shown.
                grpStateSelection.Visibility = System.Windows.Visibility.Collapsed;
                TabHeader = "Client Wise - Stamp Charges";

                grdStampCharges.Columns["CBRANCHCODE"].Visible = grdStampCharges.Columns["CBRANCHNAME"].Visible =
                                    grdStampCharges.Columns["CCLIENTCODE"].Visible = grdStampCharges.Columns["CCLIENTNAME"].Visible =
                                    grdStampCharges.Columns["CBookType"].Visible = grdStampCharges.Columns["NSETTLEMENT"].Visible =
                                    grdStampCharges.Columns["DTRANSACTIONDATE"].Visible = grdStampCharges.Columns["CCITY"].Visible =
                                    grdStampCharges.Columns["CCLIENTSTATE"].Visible =
                                    grdStampCharges.Columns["CSTATE"].Visible =
                                    true;

                // FII, institute and warehousing start hidden but remain in the column chooser, so
                // the user can show them.
                grdStampCharges.Columns["CFII"].Visible =
                                    grdStampCharges.Columns["CINSTITUTE"].Visible = grdStampCharges.Columns["CWAREHOUSING"].Visible = false;

                grdStampCharges.Columns["CFII"].ShowInColumnChooser = grdStampCharges.Columns["CINSTITUTE"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CWAREHOUSING"].ShowInColumnChooser = true;
            }
            else if (OptionName == "brstampbifur2397")
            {
                // State layout: CSTATE is the only grouping column shown and the only one left in
                // the chooser; branch and client level columns are hidden and removed from it.
                grpStateSelection.Visibility = System.Windows.Visibility.Collapsed;
                TabHeader = "State Wise - Stamp Charges";

                grdStampCharges.Columns["CBRANCHCODE"].Visible = grdStampCharges.Columns["CBRANCHNAME"].Visible = false;
                grdStampCharges.Columns["CSTATE"].Visible = true;

                grdStampCharges.Columns["CCLIENTCODE"].Visible = grdStampCharges.Columns["CCLIENTNAME"].Visible =
                                    grdStampCharges.Columns["CBookType"].Visible = grdStampCharges.Columns["NSETTLEMENT"].Visible =
                                    grdStampCharges.Columns["DTRANSACTIONDATE"].Visible = grdStampCharges.Columns["CCITY"].Visible =
                                    grdStampCharges.Columns["CCLIENTSTATE"].Visible =
                                    grdStampCharges.Columns["CFII"].Visible =
                                    grdStampCharges.Columns["CINSTITUTE"].Visible =
                                    grdStampCharges.Columns["CWAREHOUSING"].Visible = false;

                grdStampCharges.Columns["CBRANCHCODE"].ShowInColumnChooser = grdStampCharges.Columns["CBRANCHNAME"].ShowInColumnChooser = false;
                grdStampCharges.Columns["CSTATE"].ShowInColumnChooser = true;

                grdStampCharges.Columns["CCLIENTCODE"].ShowInColumnChooser = grdStampCharges.Columns["CCLIENTNAME"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CBookType"].ShowInColumnChooser = grdStampCharges.Columns["NSETTLEMENT"].ShowInColumnChooser =
                                    grdStampCharges.Columns["DTRANSACTIONDATE"].ShowInColumnChooser = grdStampCharges.Columns["CFII"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CINSTITUTE"].ShowInColumnChooser = grdStampCharges.Columns["CWAREHOUSING"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CCITY"].ShowInColumnChooser =
                                    grdStampCharges.Columns["CCLIENTSTATE"].ShowInColumnChooser = false;
            }

            #endregion

            // The navigation bar is the control the base class treats as the current action
            // control.
            _CurrActionControl = navCrud;
            ShortCutBind();
            // The company's financial year start and end are stored as dd/MM/yyyy strings;
            // ParseExact throws a FormatException if either string does not match that pattern.
            dtStartDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")); ;

            // Each navigation callback runs its action and returns true; the actions report their
            // own errors through message boxes.
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };

            this.navCrud.InfoFunc = () => { Info_Click(); return true; };

            // Excel export stays disabled until a non-empty result arrives in
            // mreport_StampChargesCompleted.
            navCrud.EnableButton(ButtonType.ExportToExcel, false);

            // Initial focus goes to the all-exchange check box, the same control
            // DefaultFocusableControl returns.
            this.DelayedExecute(() => { nchkExchange.Focus(); });
        }

        #region Common Methods

        /// <summary>
        /// Sets the inherited ShowShortcutKeyInfo flag so the keys listed by ShortCutBind can be
        /// shown.
        /// </summary>
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Builds two help rows: STr1 is the action, STr2 its key combination and STr3 its
        /// description.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + X",
                STr3 = "Export to Excel"
            });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Creates a new client, subscribes before starting the call so the reply cannot be missed,
        /// and asks for statuses and exchanges for this option; IsLoading is cleared in the
        /// completion handler.
        /// </summary>
        void LoadData()
        {
            IsLoading = true;
            misObject = ServiceFactory.CreateMISReportsClient();
            misObject.GetStatusAndExchangeCompleted += new EventHandler<GetStatusAndExchangeCompletedEventArgs>(misObject_GetStatusAndExchangeCompleted);
            misObject.GetStatusAndExchangeAsync(OptionName);
        }

        #endregion

        #region Refresh Click

        /// <summary>
        /// Clears the grid first, so a failed date check leaves no earlier result on screen; on
        /// that failure it returns before IsLoading is set.
        /// </summary>
        void RefreshClick()
        {
            grdStampCharges.ItemsSource = null;

            // Dates equal to each other pass; only an end date earlier than the start date is
            // rejected.
            if (dtEndDate.DateTime < dtStartDate.DateTime)
            {
                MessageHelper.Show("End Date cannot be less than Start Date.", "Error", dtEndDate);
                return;
            }

            IsLoading = true;
            int IsChqPresented;

            // IsChqPresented is sent as 1 when the include box is checked and as 0 otherwise.
            if (chkInclAuc.IsChecked.Value) { IsChqPresented = 1; }
            else { IsChqPresented = 0; }

            // A new client per refresh; replacing mReport makes a late reply from an earlier
            // client fail the sender check in the handler.
            mReport = ServiceFactory.CreateMyReportsClient();
            mReport.StampChargesCompleted += new EventHandler<StampChargesCompletedEventArgs>(mreport_StampChargesCompleted);
            // The combo text is sent even when EntireExchange is 1; the bond flag is 1 only when
            // chkBond is checked, and an unchecked or null state gives 0.
            mReport.StampChargesAsync(EntireExchange, cboExchange.Text,
                                        ccboStatusSelection.Text,
                                        dtStartDate.DateTime, dtEndDate.DateTime, OptionName, chkBond.IsChecked.GetValueOrDefault() == true ? 1 : 0, IsChqPresented);
        }

        #endregion

        #region Excel Click

        /// <summary>
        /// Records option history on every click, then exports only when the grid has an items
        /// source. For an unknown option the fallback menu name is sent with lnMenuUniqueID left
        /// from any earlier click (0 at first), and the header and file name stay empty.
        /// </summary>
        void ExcelClick()
        {
            sRepHdr = string.Empty;
            ExcelEntireExch = string.Empty;
            lcFileName = string.Empty;
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            lcMenuName = "General Master II - AML Profile Master - Excel Click";
            if (OptionName == "brstampbifur2395")
            {
                lnMenuUniqueID = 2395;
                lcMenuName = "Stamp Charges - Branch Wise - Stamp Charges - Excel Click";
                sRepHdr = GetHeader();
                lcFileName = "BranchStampCharges";
            }
            else if (OptionName == "brstampbifur2396")
            {
                lnMenuUniqueID = 2396;
                lcMenuName = "Stamp Charges - Client Wise - Stamp Charges - Excel Click";
                sRepHdr = GetHeader();
                lcFileName = "ClientStampCharges";
            }
            else if (OptionName == "brstampbifur2397")
            {
                lnMenuUniqueID = 2397;
                lcMenuName = "Stamp Charges - State Wise – Stamp Charges - Excel Click";
                sRepHdr = GetHeader();
                lcFileName = "StateStampCharges";
            }

            // Fire-and-forget call: no completion handler is attached, and the export below does
            // not wait for it.
            mOptionHistory.OptionHistoryAsync("Masters", lcMenuName, lnMenuUniqueID);

            if (grdStampCharges.ItemsSource != null)
            {
                this.Cursor = System.Windows.Input.Cursors.Wait;
                // Removing the filter makes the export include every row; the filter is not
                // restored afterwards.
                grdStampCharges.FilterString = null;

                // The file name is used for both the file and sheet arguments; a non-blank return
                // string is shown to the user.
                string strReturn = TalteTra.ExportToExcel.ExportDataGrid(grdStampCharges, lcFileName, lcFileName,
                                                                            sRepHdr, CurrentCompany.Telnofen, "", "",
                                                                            AppResources.XLVersion);

                if (!string.IsNullOrWhiteSpace(strReturn))
                    MessageHelper.Show(strReturn, "Export Done", grdStampCharges);

                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
        }

        #endregion

        #region Get Header

        /// <summary>
        /// Builds the report title from the option, exchange and date range, and also stores it in
        /// sRepHdr and the exchange label in ExcelEntireExch. Both ExcelClick and the stamp charge
        /// completion handler call it. For an unknown option it returns whatever sRepHdr already
        /// holds.
        /// </summary>
        string GetHeader()
        {
            // The label follows EntireExchange, not the check box itself: 1 gives "All Exchange",
            // otherwise the combo text is used.
            if (EntireExchange == 1) ExcelEntireExch = "All Exchange";
            else ExcelEntireExch = cboExchange.Text;

            if (OptionName == "brstampbifur2395")
                sRepHdr = "Branch Wise Stamp Charges Payable Report for the Financial Year  : " +
                                                CurrentCompany.FinancialYear + "| Exchange : " + ExcelEntireExch +
                                                "| Start Date : " + dtStartDate.DateTime.ToString("dd/MM/yyyy") +
                                                " End Date : " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
            else if (OptionName == "brstampbifur2396")
                sRepHdr = "Client Wise Stamp Charges Payable Report for the Financial Year  : " +
                                                CurrentCompany.FinancialYear + "| Exchange : " + ExcelEntireExch +
                                                "| Start Date : " + dtStartDate.DateTime.ToString("dd/MM/yyyy") +
                                                " End Date : " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
            else if (OptionName == "brstampbifur2397")
                sRepHdr = "State Wise Stamp Charges Payable Report for the Financial Year  : " +
                                                CurrentCompany.FinancialYear + "| Exchange : " + ExcelEntireExch +
                                                "| Start Date : " + dtStartDate.DateTime.ToString("dd/MM/yyyy") +
                                                " End Date : " + dtEndDate.DateTime.ToString("dd/MM/yyyy");

            return sRepHdr;
        }

        #endregion

        #region Control Events

        /// <summary>
        /// Space opens the exchange drop-down and Return closes it; other keys are left to the
        /// editor, and e.Handled is not set.
        /// </summary>
        void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            Control c = (Control)sender;

            if (e.Key == Key.Space)
            {
                ComboBoxEdit cbo = (ComboBoxEdit)c;
                cbo.IsPopupOpen = true;
            }
            else if (e.Key == Key.Return)
            {
                ComboBoxEdit cbo = (ComboBoxEdit)c;
                cbo.IsPopupOpen = false;
            }
        }

        /// <summary>
        /// Sets the all-exchange flag when the box loads, so a refresh before any toggle requests
        /// all exchanges.
        /// </summary>
        void nchkExchange_Loaded(object sender, RoutedEventArgs e)
        {
            EntireExchange = 1;
        }

        /// <summary>
        /// Keeps the flag and the combo's enabled state in step with the box: checked gives 1 and
        /// disables the combo, unchecked or null gives 0 and enables it.
        /// </summary>
        void nchkExchange_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            chk = (CheckEdit)sender;

            if (chk.IsChecked == true)
            {
                EntireExchange = 1;
                cboExchange.IsEnabled = false;
            }
            else
            {
                EntireExchange = 0;
                cboExchange.IsEnabled = true;
            }
        }

        /// <summary>
        /// Puts the first loaded exchange code into the combo text; nothing changes when the list
        /// is null or empty, which is the case until an uncheck has loaded it.
        /// </summary>
        void nchkExchange_Checked(object sender, RoutedEventArgs e)
        {
            if (_listExchange != null && _listExchange.Count > 0)
                cboExchange.Text = _listExchange[0].CODE;
            EntireExchange = 1;
        }

        /// <summary>
        /// Every uncheck reloads the exchange list from the service.
        /// </summary>
        void nchkExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            EntireExchange = 0;
            LoadData();
        }
        #endregion

        #region Service Events

        /// <summary>
        /// Detaches itself first; a newly created delegate for the same target and method compares
        /// equal, so the removal works.
        /// </summary>
        void misObject_GetStatusAndExchangeCompleted(object sender, GetStatusAndExchangeCompletedEventArgs e)
        {
            IsLoading = false;
            misObject.GetStatusAndExchangeCompleted -= new EventHandler<GetStatusAndExchangeCompletedEventArgs>(misObject_GetStatusAndExchangeCompleted);
            _listContainer = new List<ListContainer>();
            // The result is decoded only when the error check returns true, because &&
            // short-circuits.
            if (DeCompressor.ErrorHandle(e.Error, "Error", cboExchange, "")
                && DeCompressor.Execute(e.Result, out _listContainer))
            {
                // For any other option the list stays empty and the combo is cleared below.
                _listExchange = new List<ExchangeMaster>();
                if (OptionName == "brstampbifur2395" || OptionName == "brstampbifur2396"
                    || OptionName == "brstampbifur2397")
                    _listExchange = DeCompressor.Execute<List<ExchangeMaster>>(_listContainer[0].ListItem);

                if (_listExchange.Count > 0)
                {
                    // Display and value are both CODE, and the first exchange is selected.
                    cboExchange.ItemsSource = _listExchange;
                    cboExchange.DisplayMember = "CODE";
                    cboExchange.ValueMember = "CODE";
                    cboExchange.SelectedIndex = 0;
                }
                else
                    cboExchange.ItemsSource = null;
            }
        }

        /// <summary>
        /// Detaches from the client that raised the event before the sender check, so a stale
        /// client is released as well; IsLoading is cleared even for a stale reply.
        /// </summary>
        void mreport_StampChargesCompleted(object sender, StampChargesCompletedEventArgs e)
        {
            IsLoading = false;
            ((MyServiceClient)sender).StampChargesCompleted -= new EventHandler<StampChargesCompletedEventArgs>(mreport_StampChargesCompleted);
            if (sender != mReport) return;
            _listCashSegment = new List<modCashSegment>();

            if (DeCompressor.ErrorHandle(e.Error, "Stamp Charge", cboExchange, "")
                && DeCompressor.Execute<List<modCashSegment>>(e.Result, out _listCashSegment))
            {
                // An empty result clears the grid, while the Excel button keeps whatever state an
                // earlier result left.
                if (_listCashSegment.Count > 0)
                {
                    navCrud.EnableButton(ButtonType.ExportToExcel, true);
                    FileName = e.Result.ZipName;
                    serial = 1;
                    // Rows are ordered by exchange code, then book type, then settlement, through
                    // a deferred query over _listCashSegment.
                    grdStampCharges.ItemsSource = _listCashSegment.OrderBy(p => p.CExchCode).ThenBy(p => p.CBookType).ThenBy(p => p.NSETTLEMENT);
                    // The view gets the same title that GetHeader builds for Excel.
                    grvStampCharges.CustomReportHeader = GetHeader();
                    // Row handles 0 to VisibleRowCount - 1 receive serials starting at 1; for
                    // example, three visible rows get 1, 2 and 3.
                    for (int i = 0; i < grdStampCharges.VisibleRowCount; i++)
                    {
                        grdStampCharges.SetCellValue(i, "Serial", serial);
                        serial++;
                    }
                }
                else grdStampCharges.ItemsSource = null;
            }
        }

        #endregion

        #region Abstract Implementation

        /// <summary>
        /// Returns the same titles the constructor sets as TabHeader, or an empty string for any
        /// other option.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brstampbifur2395") return "Branch Wise - Stamp Charges";
            else if (OptionName == "brstampbifur2396") return "Client Wise - Stamp Charges";
            else if (OptionName == "brstampbifur2397") return "State Wise - Stamp Charges";
            else return "";
        }

        public Control DefaultFocusableControl
        {
            get { return nchkExchange; }
        }

        /// <summary>
        /// Aborts the open service clients and detaches their handlers, removes the control event
        /// handlers, clears the lists, grid and layout groups, and sets the fields to null so the
        /// control tree can be released.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null) mOptionHistory.Abort();
            mOptionHistory = null;

            if (misObject != null)
            {
                misObject.Abort();
                misObject.GetStatusAndExchangeCompleted -= new EventHandler<GetStatusAndExchangeCompletedEventArgs>(misObject_GetStatusAndExchangeCompleted);
                misObject = null;
            }
            if (mReport != null)
            {
                mReport.Abort();
                mReport.StampChargesCompleted -= new EventHandler<StampChargesCompletedEventArgs>(mreport_StampChargesCompleted);
                mReport = null;
            }

            cboExchange.KeyDown -= new KeyEventHandler(cboExchange_KeyDown);

            nchkExchange.Checked -= new RoutedEventHandler(nchkExchange_Checked);
            nchkExchange.Unchecked -= new RoutedEventHandler(nchkExchange_Unchecked);
            nchkExchange.EditValueChanged -= new EditValueChangedEventHandler(nchkExchange_EditValueChanged);
            nchkExchange.Loaded -= new RoutedEventHandler(nchkExchange_Loaded);

            FileName = OptionName = lcFileName = ExcelEntireExch = sRepHdr = lcMenuName = null;
            lnMenuUniqueID = serial = 0;


            // On each of these lines only the Clear call depends on the if; the null assignment is
            // a separate statement and always runs.
            if (_listExchange != null) _listExchange.Clear(); _listExchange = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (_listContainer != null) _listContainer.Clear(); _listContainer = null;
            if (_listCashSegment != null) _listCashSegment.Clear(); _listCashSegment = null;

            chk = chkBond = chkInclAuc = null;
            nchkExchange = null;

            navCrud = null;

            dtEndDate = dtStartDate = null;

            lytMain.Children.Clear();
            lytMain.Header = null;
            lytMain = null;

            layoutTop.Children.Clear();
            layoutTop.Header = null;
            layoutTop = null;

            lytgExchange.Children.Clear();
            lytgExchange.HeaderTemplate = null;
            lytgExchange.Header = null;
            lytgExchange = null;

            lytGrp3.Children.Clear();
            lytGrp3.HeaderTemplate = null;
            lytGrp3.Header = null;
            lytGrp3 = null;

            lytGrp2.Children.Clear();
            lytGrp2.Header = null;
            lytGrp2 = null;

            grpStateSelection.Children.Clear();
            grpStateSelection.HeaderTemplate = null;
            grpStateSelection.Header = null;
            grpStateSelection = null;

            lytGrp1.Children.Clear();
            lytGrp1.Header = null;
            lytGrp1 = null;

            // Band column collections are cleared before the grid's own columns and bands.
            if (grdStampCharges != null)
            {
                gcBandName.Columns.Clear();
                gcBandCash.Columns.Clear();
                gcDerivativeSegment.Columns.Clear();
                gcTotal.Columns.Clear();

                // Drops the field references to the individual columns.
                gcExchange = gcClientCode = gcClientName = gcBranchCode = gcBranchName = gcBookType = gcSettlement =
                    gcTransDate = gcCity = gcClientState = gcState = gcStatus = null;

                gcDeliveryTurnover = gcDeliveryRoundOff = gcTotalClients = gcPurchaseValue = gcSalesValue =
                    gcJobbingTunover = gcTotalCashTurnover = gcJobbingRoundOff = gcDeliveryStamp = gcCashJobbingStamp = gcTotalCashStamp =
                    gcCashStampCharged = gcCashStampDiff = null;

                gcFutureTurnover = gcFutureCloseoutTurn = gcAgriFuturesTurnover = gcAgriFutureCloseout = gcAgriStampCharges =
                    gcOptionTurn = gcoptionCloseoutTurn = gcTotalCloseoutturn = gcExTurnover = gcAsTurnover = gcTotalDerTurnover =
                    gcDerStamp = gcDerStampCharge = gcDerStampDiff = null;

                gcFII = gcInstitute = gcWareHousing = null;

                grdStampCharges.DataContext = null;
                grdStampCharges.TotalSummary.Clear();
                grdStampCharges.GroupSummary.Clear();
                grdStampCharges.ItemsSource = null;
                grdStampCharges.Columns.Clear();
                grdStampCharges.Bands.Clear();
                
            }
            grvStampCharges = null;
            grdStampCharges = null;

            if (ccboStatusSelection != null)
            {
                // The EditValue binding is removed before the data context and items source are
                // cleared.
                BindingOperations.ClearBinding(ccboStatusSelection, ComboBoxEdit.EditValueProperty);
                ccboStatusSelection.DataContext = null;
                ccboStatusSelection.ItemsSource = null;
                ccboStatusSelection.DisplayMember = null;
                ccboStatusSelection.ValueMember = null;
            }
            ccboStatusSelection = null;

            if (cboExchange != null)
            {
                cboExchange.StyleSettings = null;
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
            }
            cboExchange = null;
            _CurrActionControl = null;

            // Finally the data context and content of the control itself are dropped.
            this.DataContext = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            Content = null;
        }
        #endregion
    }
}
