/*
 * Sets up the transaction-book screen after loading. It first binds the button bar, navigation and
 * shortcuts. Only when OptionType equals one of eight listed codes does it go on to show and label
 * the filter controls, fill the selection lists, set default dates, pick a report code and build
 * the grid columns. Handlers attached during that setup keep the two DP check boxes mutually
 * exclusive and switch the Export button and one grid column as the user changes choices.
 * HideNorRequired hides the pledge, record, client, scrip and ignore-date controls that the setup
 * shows for codes 2888 and 2892.
 */
using System;
using AppControls;
using FenraTo.QueryDataProxy;
using System.Collections.Generic;
using Model;
using System.Linq;
using DevExpress.Xpf.Printing;
using System.Globalization;
using DevExpress.Xpf.Grid;
using System.Windows;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using System.ServiceModel;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl
    {
        #region AfterLoading
        /// <summary>
        /// Edit and Delete are disabled up front. For any OptionType outside the eight codes,
        /// nothing else happens after the navigation and shortcut binding, so both buttons stay
        /// off. Inside the group, Edit is turned back on near the end for every code except 2895.
        /// </summary>
        private void AfterMarPledgeeInitailization()
        {
            _CurrActionControl = BtnBasic;

            this.CrudNavigation();
            this.ShortCutBind();

            #region assign
            BtnBasic.EnableButton(ButtonType.Edit, false);
            BtnBasic.EnableButton(ButtonType.Delete, false);

            // Every option-specific step below sits inside this check. The inner branches run
            // first and the shared steps after them, so a shared step can override a value set in
            // a branch.
            if (OptionType.Equals("brMarginPled2885") || OptionType.Equals("brMarginPled2886")
                || OptionType.Equals("brMarginPled2888") || OptionType.Equals("brAddonUtili2892")
                || OptionType.Equals("brclistats2894") || OptionType.Equals("brGeneralDed2895")
                || OptionType.Equals("brMarginPled2898") || OptionType.Equals("brMarginPled2899"))
            {
                this.lblTransDate.Visibility = System.Windows.Visibility.Visible;

                // Only these four codes get branch-level filter setup here. Codes 2885, 2886, 2898
                // and 2899 go straight to the shared button, report-code and date steps further
                // down.
                if (OptionType.Equals("brMarginPled2888") || OptionType.Equals("brAddonUtili2892")
                 || OptionType.Equals("brclistats2894") || OptionType.Equals("brGeneralDed2895"))
                {
                    
                    // For 2895, Save is shown while print and Excel export are hidden. The date
                    // pair is relabelled as a From/To range, and the entry-date, selling and three
                    // ignore check boxes are made visible.
                    if (OptionType.Equals("brGeneralDed2895"))
                    {
                        BtnBasic.ShowSave = true;
                        BtnBasic.EnableButton(ButtonType.Export, false);
                        BtnBasic.ShowPrint = false;
                        BtnBasic.ShowExportToExcel = false;
                        lblIgnoreDate.Visibility = System.Windows.Visibility.Hidden;

                        lblTransDate.Label = "From Date";
                        lblToTransDate.Label = "To Date";
                        lblTransDate.Visibility = System.Windows.Visibility.Visible;

                        // The chained assignment sets all six controls to Visible in one
                        // statement.
                        lblToTransDate.Visibility = lblentrydt.Visibility = lblselling.Visibility = lblIgnoreLAS.Visibility = lblIgnoreNRI.Visibility = lblIgnoreSEBI.Visibility =
                            System.Windows.Visibility.Visible;
                        lblExchangeBooktype.Visibility = System.Windows.Visibility.Hidden;

                        // The date is written as dd/MM/yyyy text and parsed back with the en-GB
                        // culture. Starting from DateTime.Today, this gives midnight two days
                        // ahead for the To date and midnight today for the From date.
                        dtToTransaction.DateTime = DateTime.ParseExact(DateTime.Today.AddDays(2).ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        dtTransaction.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                        dtTransaction.IsEnabled = true;
                        dtToTransaction.IsEnabled = true;

                        lytSelection.Visibility = System.Windows.Visibility.Visible;
                        lytSelection.Label = "Selection Criteria";

                        // lstEcode is a shared field that the 2895, 2886 and 2898 branches each
                        // rebuild with their own items. Only one branch runs per code, so
                        // cboSelection ends up with that code's list.
                        lstEcode = new List<tblld>();
                        lstEcode.Add(new tblld() { Str1 = "Only SEBI MTF" });
                        lstEcode.Add(new tblld() { Str1 = "All Payout" });

                        cboSelection.ValueMember = "Str1";
                        cboSelection.DisplayMember = "Str1";
                        cboSelection.SelectedIndex = 0;
                        cboSelection.ItemsSource = lstEcode;

                        lblentrydt.Label = "T+1 Date";
                        // The T+1 date defaults to tomorrow at midnight, built the same way as the
                        // range dates above.
                        dtEntrydate.DateTime = DateTime.ParseExact(DateTime.Today.AddDays(1).ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                    }
                    else if (OptionType.Equals("brclistats2894"))
                    {
                        // For 2894, the firm-number filter, the receipt/payment check box and
                        // three interest spinners are shown. The spinners start at "0".
                        lblFirmnumber.Visibility = System.Windows.Visibility.Visible;
                        ccboFirmnumber.IsEnabled = true;
                        lblFirmnumber.Visibility = System.Windows.Visibility.Visible;
                        lblIgnoreDate.Visibility = System.Windows.Visibility.Hidden;

                        // Here the second date is the T+2 date, defaulting to two days after the
                        // transaction date.
                        lblTransDate.Label = "Transaction Date";
                        lblToTransDate.Label = "T+2 Date";
                        lblTransDate.Visibility = System.Windows.Visibility.Visible;
                        lblToTransDate.Visibility = System.Windows.Visibility.Visible;

                        lytPP.Visibility = System.Windows.Visibility.Visible;
                        chkPP.Content = "Include Receipt Exclude Payment";

                        lytInt1.Visibility = System.Windows.Visibility.Visible;
                        lytInt2.Visibility = System.Windows.Visibility.Visible;
                        lytInt3.Visibility = System.Windows.Visibility.Visible;

                        dtToTransaction.DateTime = DateTime.ParseExact(DateTime.Today.AddDays(2).ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        dtTransaction.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                        dtTransaction.IsEnabled = true;
                        dtToTransaction.IsEnabled = true;
                        spnInterest1.Text = "0";
                        spnInterest2.Text = "0";
                        spnInterest3.Text = "0";

                        // The completion handler is attached before the async call so the reply is
                        // not missed. The reply is processed in
                        // objService_GetExchangeDetailsCompleted after this method has returned.
                        objService = ServiceFactory.CreateQuanevoDataClient();
                        // The date is read back from the editor's display text, passed through
                        // Helper.year4Dig, and parsed as dd/MM/yyyy. It therefore reflects the
                        // EditValue assigned just above.
                        DateTime ldFromDt = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        objService.GetExchangeDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
                        objService.GetExchangeDetailsAsync(ldFromDt, OptionType, null);
                    }
                    else
                    {
                        // Only 2892 gets the SMS and Export buttons, with the MToken challan
                        // button disabled.
                        if (OptionType.Equals("brAddonUtili2892"))
                        {
                            BtnBasic.ShowSMS = true;
                            BtnBasic.ShowExport = true;

                            BtnBasic.EnableButton(ButtonType.MTokenChallan, false);
                        }

                        // mClientSearch is created and its Closed and SearchDone handlers are
                        // attached only on this path, that is, for 2888 and 2892.
                        mClientSearch = new LDSearchWindow();
                        this.mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
                        this.mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);

                        lblTransDate.Label = "From Date";
                        this.lblTransDate.Visibility = System.Windows.Visibility.Visible;

                        lblToTransDate.Visibility = System.Windows.Visibility.Visible;

                        // For 2892 the pledge-type label stays hidden, although cbPledgeType
                        // itself is made visible.
                        if (!OptionType.Equals("brAddonUtili2892"))
                            this.lkpPledgeTyp.Visibility = System.Windows.Visibility.Visible;

                        cbPledgeType.Visibility = System.Windows.Visibility.Visible;

                        this.lkpRecordType.Visibility = System.Windows.Visibility.Visible;
                        cbRecordType.Visibility = System.Windows.Visibility.Visible;

                        lytClientCode.Visibility = System.Windows.Visibility.Visible;
                        lytClientName.Visibility = System.Windows.Visibility.Visible;

                        lytScipCode.Visibility = System.Windows.Visibility.Visible;
                        lytScipName.Visibility = System.Windows.Visibility.Visible;

                        lblIgnoreDate.Visibility = System.Windows.Visibility.Visible;

                        // The combo items are tblld rows whose Str1 serves as both the stored
                        // value and the displayed text.
                        loPledgeType = new List<tblld>();
                        loPledgeType.Add(new tblld() { Str1 = "Margin Pledge" });
                        loPledgeType.Add(new tblld() { Str1 = "Margin Re-Pledge" });

                        cbPledgeType.ItemsSource = loPledgeType;
                        this.cbPledgeType.ValueMember = "Str1";
                        this.cbPledgeType.DisplayMember = "Str1";
                        cbPledgeType.SelectedIndex = 0;

                        loRecordType = new List<tblld>();
                        loRecordType.Add(new tblld() { Str1 = "All Records" });
                        loRecordType.Add(new tblld() { Str1 = "Pending" });
                        loRecordType.Add(new tblld() { Str1 = "In-Process" });
                        loRecordType.Add(new tblld() { Str1 = "Rejected" });
                        loRecordType.Add(new tblld() { Str1 = "Accepted" });
                        loRecordType.Add(new tblld() { Str1 = "Returned" });
                        loRecordType.Add(new tblld() { Str1 = "In-Stock" });

                        cbRecordType.ItemsSource = loRecordType;

                        this.cbRecordType.ValueMember = "Str1";
                        this.cbRecordType.DisplayMember = "Str1";


                        cbRecordType.SelectedIndex = 0;

                        // The range defaults to the company's global end date. The start date is
                        // set to the global start date further down for 2888. With Ignore Date
                        // checked, both date editors start disabled.
                        this.dtToTransaction.DateTime = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        this.chkIgnoreDt.IsChecked = true;

                        dtTransaction.IsEnabled = false;
                        dtToTransaction.IsEnabled = false;
                    }
                }
                // After the branches, Edit is re-enabled for every code in the group except 2895.
                // Save stays visible only for 2895 and 2886.
                if (!OptionType.Equals("brGeneralDed2895"))
                    BtnBasic.EnableButton(ButtonType.Edit, true);

                lblExchangeBooktype.Visibility = System.Windows.Visibility.Hidden;
                BtnBasic.ShowPrint = true;

                if (!OptionType.Equals("brGeneralDed2895") && !OptionType.Equals("brMarginPled2886"))
                    BtnBasic.ShowSave = false;

                // Each of the eight codes assigns its own tblTrnBook.ReportCode. Codes 2885, 2886
                // and 2898 also restyle the layout.
                if (OptionType.Equals("brMarginPled2885"))
                {
                    // For 2885, the grid group switches to tabs, with a second Zoom Data tab. The
                    // ignore-date check box is repurposed as Include DP Balance and is enabled
                    // only when CurrentCompany.CDSLSoftware or NSDLSoftware is set.
                    lytGrpTrans.View = LayoutGroupView.Tabs;

                    lyGrid1.Header = "Pledgor-Repledge";
                    lyGrid2.Header = "Zoom Data";
                    lyGrid2.Visibility = lblIgnoreDate.Visibility = System.Windows.Visibility.Visible;

                    lblIgnoreDate.Label = "Include DP Balance";

                    lblIgnoreDate.IsEnabled = false;

                    if (CurrentCompany.CDSLSoftware || CurrentCompany.NSDLSoftware)
                        lblIgnoreDate.IsEnabled = true;

                    tblTrnBook.ReportCode = "1036";
                    this.lblIgnoreDate.Margin = new Thickness(220, 0, 0, 0);
                    lblTransDate.Margin = new Thickness(-330, 0, 0, 0);
                }
                else if (OptionType.Equals("brMarginPled2899"))
                    tblTrnBook.ReportCode = "1051";
                else if (OptionType.Equals("brMarginPled2886"))
                {
                    lytGrpTrans.View = LayoutGroupView.Tabs;
                    lyGrid1.Header = "POA - Pledge";
                    lyGrid2.Header = "Zoom Data";
                    // For 2886, the selection combo, Zoom Data tab and three DP-related check
                    // boxes are shown. The PSN break box starts disabled and becomes enabled only
                    // through chkInclIntlDp_EditValueChanged.
                    lytSelection.Visibility = lyGrid2.Visibility = lblInclDp.Visibility = lblInclIntlDp.Visibility =
                        lblPSNBrk.Visibility = lblIgnoreDate.Visibility = System.Windows.Visibility.Visible;
                    lblPSNBrk.IsEnabled = false;

                    lytSelection.Label = "Selection Criteria";

                    lstEcode = new List<tblld>();
                    lstEcode.Add(new tblld() { Str1 = "Margin Pledge" });
                    lstEcode.Add(new tblld() { Str1 = "Margin Repledge" });

                    cboSelection.ValueMember = "Str1";
                    cboSelection.DisplayMember = "Str1";
                    cboSelection.ItemsSource = lstEcode;

                    cboSelection.SelectedIndex = 0;
                    // The handler is attached after SelectedIndex is set, so that initial
                    // assignment does not run it. Export is first recomputed when the user changes
                    // the selection.
                    cboSelection.SelectedIndexChanged += new System.Windows.RoutedEventHandler(cboSelection_SelectedIndexChanged);
                    BtnBasic.ShowClearData = true;

                    lblIgnoreDate.Label = "Show Only Difference";

                    tblTrnBook.ReportCode = "1037";
                    this.lblIgnoreDate.Margin = new Thickness(200, 0, 0, 0);
                    lblTransDate.Margin = new Thickness(-340, 0, 0, 0);

                    // Without either software flag, the Include DP handler is not attached.
                    // Toggling that box then neither changes Export nor clears the internal DP
                    // box.
                    if (CurrentCompany.CDSLSoftware || CurrentCompany.NSDLSoftware)
                    {
                        lblInclDp.IsEnabled = true;
                        chkInclDp.EditValueChanged += new EditValueChangedEventHandler(chkInclDp_EditValueChanged);
                    }

                    chkInclIntlDp.EditValueChanged += new EditValueChangedEventHandler(chkInclIntlDp_EditValueChanged);
                    chkPSNBrk.EditValueChanged += new EditValueChangedEventHandler(chkPSNBrk_EditValueChanged);
                }
                else if (OptionType.Equals("brMarginPled2888"))
                    tblTrnBook.ReportCode = "1038";
                else if (OptionType.Equals("brAddonUtili2892"))
                    tblTrnBook.ReportCode = "1046";
                else if (OptionType.Equals("brclistats2894"))
                    tblTrnBook.ReportCode = "1047";
                else if (OptionType.Equals("brGeneralDed2895"))
                    tblTrnBook.ReportCode = "1048";
                else if (OptionType.Equals("brMarginPled2898"))
                {
                    // For 2898, the date range defaults to the company's start and end dates, and
                    // a market date defaults to today. The selection combo is relabelled Valuation
                    // Method with three choices.
                    lblTransDate.Label = "Start Date";
                    lblToTransDate.Label = "End Date";
                    lblentrydt.Label = "Market Date";

                    // The chained assignment gives both controls a width of 170.
                    lblToTransDate.Width = lblentrydt.Width = 170;
                    lytSelection.Visibility = lblToTransDate.Visibility = lblentrydt.Visibility = System.Windows.Visibility.Visible;

                    dtTransaction.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtToTransaction.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtEntrydate.EditValue = DateTime.Today;

                    lytSelection.Label = "Valuation Method";

                    lstEcode = new List<tblld>();
                    lstEcode.Add(new tblld() { Str1 = "Pledgee Master" });
                    lstEcode.Add(new tblld() { Str1 = "Company Var" });
                    lstEcode.Add(new tblld() { Str1 = "Exchange Hair-Cut" });

                    cboSelection.ValueMember = "Str1";
                    cboSelection.DisplayMember = "Str1";


                    cboSelection.SelectedIndex = 0;
                    cboSelection.ItemsSource = lstEcode;
                    tblTrnBook.ReportCode = "1050";
                }

                else
                    tblTrnBook.ReportCode = "905";

                // This runs after the branches. For 2888 the start date becomes the global start
                // date. 2894 is excluded so it keeps the date set in its own branch. Every other
                // code gets today at midnight.
                if (OptionType.Equals("brMarginPled2888"))
                    dtTransaction.DateTime = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                else if (!OptionType.Equals("brclistats2894"))
                    dtTransaction.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // The grid columns are built last, once the report code and the visible filters
                // for the code are in place.
                GridColGen_2885(grdTrnBook);
            }
            #endregion
        }
        #endregion

        #region Events
        /// <summary>
        /// The two DP boxes are kept mutually exclusive: checking this one clears chkInclDp, and
        /// chkInclDp's handler clears this one. Unchecking disables the PSN break option and clears
        /// its box.
        /// </summary>
        void chkInclIntlDp_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (chkInclIntlDp.IsChecked == true)
            {
                chkInclDp.IsChecked = false;
                lblPSNBrk.IsEnabled = true;
            }
            else
            {
                lblPSNBrk.IsEnabled = false;
                chkPSNBrk.IsChecked = false;
            }

        }

        void chkPSNBrk_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // The NMAINDPTRANSACTIONNO column is visible exactly while the PSN break box is
            // checked. Checking also disables Export; unchecking leaves Export unchanged.
            grdTrnBook.Columns["NMAINDPTRANSACTIONNO"].Visible = chkPSNBrk.IsChecked.Value;

            if (chkPSNBrk.IsChecked.Value)
                BtnBasic.EnableButton(ButtonType.Export, false);
        }

        /// <summary>
        /// Checking disables Export and clears the internal DP box. Unchecking re-enables Export
        /// only when the selection text contains "Margin Pledge". For example, "Margin Pledge"
        /// enables it, while "Margin Repledge" does not, because that text does not contain the
        /// phrase.
        /// </summary>
        void chkInclDp_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (chkInclDp.IsChecked == true)
            {
                BtnBasic.EnableButton(ButtonType.Export, false);
                chkInclIntlDp.IsChecked = false;
            }
            else
                BtnBasic.EnableButton(ButtonType.Export, cboSelection.Text.Contains("Margin Pledge"));
        }

        /// <summary>
        /// This applies the same text test on every selection change, so Export is available only
        /// for the Margin Pledge choice.
        /// </summary>
        void cboSelection_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            BtnBasic.EnableButton(ButtonType.Export, cboSelection.Text.Contains("Margin Pledge"));
        }

        #endregion

        #region HELPERS
        /// <summary>
        /// Uses Visibility.Hidden rather than Collapsed, so the controls keep their layout space
        /// and the form does not reflow. This is the same set of controls that the 2888/2892 branch
        /// makes visible.
        /// </summary>
        private void HideNorRequired()
        {
            lkpPledgeTyp.Visibility = System.Windows.Visibility.Hidden;
            cbPledgeType.Visibility = System.Windows.Visibility.Hidden;

            lkpRecordType.Visibility = System.Windows.Visibility.Hidden;
            cbRecordType.Visibility = System.Windows.Visibility.Hidden;

            lytClientCode.Visibility = System.Windows.Visibility.Hidden;
            lytClientName.Visibility = System.Windows.Visibility.Hidden;

            lytScipCode.Visibility = System.Windows.Visibility.Hidden;
            lytScipName.Visibility = System.Windows.Visibility.Hidden;

            lblIgnoreDate.Visibility = System.Windows.Visibility.Hidden;
        }
        #endregion
    }


}
