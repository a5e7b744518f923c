/*
 * Sets up a report screen whose layout, buttons, grids and data requests depend on the menu option
 * string passed to the constructor. Options "brPersonalAd2761" and "brInspection2760" take one
 * branch; every other option takes the second branch and is matched against a chain of option
 * codes. Some branches start async service calls and fill combo boxes when they complete. At the
 * end, three options also run a role check, after all layout changes have been applied.
 */
using System;
using System.Collections.Generic;
using System.IO.Compression;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Effects;
using AppControls;
using Model;
using FenraTo.CustomControl;
using System.Globalization;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.XtraPrinting;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Grid;
using FenraTo.MainReportProxy;
using DevExpress.Data.Filtering;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for MTFStockMovement.xaml
    /// </summary>
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {



        public UsrBillPrintOptions UsrBillPrintOpt
        {get;set;}
        /// <summary>
        /// Builds the screen for one menu option, and every later branch keys off tcoptionname.
        /// Unknown option strings are not rejected: they fall through to the final else of the
        /// chain and get the generic layout with the code picker shown.
        /// </summary>
        public MTFStockMovement(String menuname)
        {
            // tcoptionname and ActAsTabControl are set before InitializeComponent, so they are
            // already in place when the XAML-defined controls are created.
            tcoptionname = menuname;
            if (tcoptionname == "brclistats2918" || tcoptionname == "brPersonalAd2850")
                ActAsTabControl = false;
            else
                ActAsTabControl = true;
            // Every named control used below is created here, so no control may be touched above
            // this call.
            InitializeComponent();
             _CurrActionControl = btnBasic;
            // FillData runs for every option before any option-specific layout, so each branch
            // below can override what it sets.
            FillData();

            // The inner checks separate these two options: 2761 builds the four section grids and
            // hides the main grid, while 2760 keeps the main grid and loads the product list from
            // the service.
            if (tcoptionname == "brPersonalAd2761" || tcoptionname == "brInspection2760")
            {
                if (tcoptionname == "brPersonalAd2761")
                {
                    btnBasic.ShowExport = true;
                    tcOpt = "CanaraClient";
                    // The four client, bank, DP and product grids are laid out by section name.
                    // The names must match what GridColumnGeneratorSelvetoBank expects, or the grid
                    // gets no columns.
                    GridColumnGeneratorSelvetoBank("Client", gridCanaraclient);
                    GridColumnGeneratorSelvetoBank("ClientBank", gridCanaraclientbnk);
                    GridColumnGeneratorSelvetoBank("DP", gridCanaradp);
                    GridColumnGeneratorSelvetoBank("ProductDetails", gridProductDet);
                    // The client-bank group replaces the main grid for this option, so exactly one
                    // of the two is visible.
                    lygclientbnk.Visibility = Visibility.Visible;
                    lygridmtf.Visibility = Visibility.Collapsed;
                }
                else
                {
                    lygclientbnk.Visibility = Visibility.Collapsed;
                    GridColumnGenerator5(grdmtfstock);
                    lytClientName.Visibility = lyversion.Visibility = System.Windows.Visibility.Collapsed;
                    lyProduc.Visibility = Visibility.Visible;
                    // For this option the two range fields are relabelled as an account code
                    // range, and both dates default to the current date and time.
                    dtStart.DateTime = DateTime.Now; layoutItem15.Label = "Account Code From"; layoutItem16.Label = "Account Code To"; dtEnd.DateTime = DateTime.Now;
                    lbldtEnd.VerticalAlignment = System.Windows.VerticalAlignment.Bottom; lbldtStart.Margin = new Thickness(0, -30, 0, 0); lbldtEnd.Margin = new Thickness(-160, 0, 0, 10);
                    viewmtfstockmovre.ReportCode = "883";
                    // The product combo stays disabled until the async product list arrives and
                    // fills it.
                    cbcProduct.IsEnabled = false;
                    // IsLoading is raised before the request and cleared as the first step of the
                    // completion handler, so it is reset on both the success and the error path.
                    IsLoading = true;  
                    mClient1 = ServiceFactory.CreateMainReportsClient();
                    mClient1.getTrialBalanceDetailsCompleted += (src, e) =>
                    {
                        IsLoading = false;
                        List<ListContainer> _lstContainer = new List<ListContainer>();
                        // A completed callback can arrive after mClient1 has been cleared, so the
                        // handler bails out and leaves the combo untouched.
                        if (mClient1 == null)
                            return;
                        // Because of the short-circuit &&, decompression only runs when
                        // ErrorHandle returns true. Any failure leaves the product combo empty.
                        if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result,e.Error, out  _lstContainer))
                        {
                            // The product master list is taken from the third container,
                            // _lstContainer[2], of the decompressed result. Display and value
                            // members bind description and code.
                            cbcProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(_lstContainer[2].ListItem, "");
                            cbcProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                            cbcProduct.ValueMember = "NPRODUCTCODE";
                            // Index 0 is selected first and SelectAllItems then selects the whole
                            // list, so by default the report covers every product.
                            cbcProduct.SelectedIndex = 0;
                            cbcProduct.SelectAllItems();
                        }
                    };
                    // The handler is attached before the request is sent, so the completion cannot
                    // be missed.
                    mClient1.getTrialBalanceDetailsAsync("");
                }
                // This line runs for both 2761 and 2760, so both show the account range fields and
                // the entire-clients option.
                layoutItem15.Visibility = layoutItem16.Visibility = lyentireclients.Visibility = Visibility.Visible;
                btnBasic.ShowExportToExcel = true;

                // Only 2760 builds a report header. 2761 instead hides the date, code, client and
                // version fields on the next line.
                if(tcoptionname == "brInspection2760")
                    GenerateReportHeader();

                if (tcoptionname != "brInspection2760")
                    lbldtStart.Visibility = liccode.Visibility = liccodebtn.Visibility = lbldtEnd.Visibility = lytClientName.Visibility = lyversion.Visibility = System.Windows.Visibility.Collapsed;

                // Both options drop OK and Save in favour of Refresh, so data is loaded through
                // the refresh action.
                btnBasic.ShowOk = false;
                btnBasic.ShowRefresh = true;
                btnBasic.ShowSave = false;
                CrudNavigation();
                ShortCutBind();
                // The search window's close and completion events are wired here for both options.
                search.Closed += new EventHandler(search_Closed);
                search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            }
            else
            {
                 // Every option in this branch starts with both date pickers on the transaction
                 // date. Later option blocks may relabel, hide or reset them.
                 dtStart.EditValue = tdTransactiondate;
                dtEnd.EditValue = tdTransactiondate;
                // The search window starts hidden. Its Closed and SearchDone handlers are attached
                // once here for every option in this branch.
                search.Hide();
                search.Closed += new EventHandler(search_Closed);
                search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
                CrudNavigation();
                // brperadd22984 skips the default column generation and builds its layout in its
                // own block below.
                if (tcoptionname != "brperadd22984")
                    GridColumnGenerator("");
                ShortCutBind();
                // This option is not in the else-if chain that follows, so it also reaches the
                // final else there. That else checks for it, so the OK button enabled here stays
                // visible.
                if (tcoptionname == "brPersonalAd2850")
                {
                    // The layout binds to objrmslookup and shows the cheque number group instead
                    // of the main grid.
                    LayoutRoot.DataContext = objrmslookup;
                    lgchequeno.Visibility = Visibility.Visible;
                    lygridmtf.Visibility = Visibility.Collapsed;
                    lbldtStart.Visibility = lbldtEnd.Visibility = lytClientName.Visibility = lyversion.Visibility = liccode.Visibility = liccodebtn.Visibility = Visibility.Collapsed;
                    btnBasic.ShowOk = true;
                    btnBasic.ShowRefresh = btnBasic.ShowSave = false;
                }
                if (tcoptionname == "brAsianCERCF1403")
                {
                    btnBasic.ShowOk = true;
                    btnBasic.ShowRefresh = false;
                    btnBasic.ShowSave = false;
                    liccode.Visibility = liccodebtn.Visibility = System.Windows.Visibility.Collapsed;
                    // Several blocks set their own ReportCode on the main grid view, e.g.
                    // brAsianCERCF1403 uses "765" and brInspection2962 uses "1084".
                    viewmtfstockmovre.ReportCode = "765";
                }
                else if (tcoptionname == "brOmnesys2744")
                {
                    btnBasic.ShowOk = true;
                    btnBasic.ShowRefresh = false;
                    btnBasic.ShowSave = false;
                    liccode.Visibility = liccodebtn.Visibility = lytClientName.Visibility = System.Windows.Visibility.Collapsed;
                    // Only this option shows the active-clients-only switch. It also hides the
                    // client name and code picker.
                    LayActiveClientsOnly.Visibility = Visibility.Visible;
                }
                else if (tcoptionname == "brMISReports2780")
                {
                    // The MIS option turns the screen into five statistics tabs, with a timer and
                    // a firm selector, and hides the single main grid.
                    tabDefault5.Visibility = lyttimer.Visibility = lblFirm.Visibility = lycrocine1.Visibility = lycrocine2.Visibility = System.Windows.Visibility.Visible;
                    lbldtEnd.Visibility = lytClientName.Visibility = lygridmtf.Visibility = lyversion.Visibility = layoutItem14.Visibility = layoutItem18.Visibility = System.Windows.Visibility.Collapsed;
                    btnBasic.ShowOk = btnBasic.ShowSave = false;
                    lygclientbnk.Header = "Live Statistics";
                    lygclientbnk.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
                    lbldtStart.Label = "Transaction Date";
                    grpSelection.IsCollapsible = true;
                    lytGrpOption.Margin = new Thickness(0, -5, 0, 0);
                    tabDefault.Header = "Branch Statistics";
                    tabDefault2.Header = "Region Statistics";
                    tabDefault3.Header = "Zonal Statistics";
                    tabDefault4.Header = "Family Statistics";
                    lygclientbnk.Visibility = Visibility.Visible;
                    // Each of the five statistics grid views gets its own report code, and each
                    // grid is then laid out from a matching section name.
                    dgvcaneraclient.ReportCode = "976";
                    dgvcaneraclientbnk.ReportCode = "977";
                    dgvCaneradp.ReportCode = "978";
                    dgvProdctDet.ReportCode = "979";
                    dgvIntro.ReportCode = "980";
                    GridColumnGeneratorSelvetoBank("BranchStat", gridCanaraclient);
                    GridColumnGeneratorSelvetoBank("RegionStat", gridCanaraclientbnk);
                    GridColumnGeneratorSelvetoBank("ZonalStat", gridCanaradp);
                    GridColumnGeneratorSelvetoBank("FamilyStat", gridProductDet);
                    GridColumnGeneratorSelvetoBank("IntroStat", gridIntro);
                    ShortCutBind();
                    // FillFirm is called first, and the transaction date is then reapplied to the
                    // start date picker, now labelled "Transaction Date".
                    FillFirm(); dtStart.EditValue = tdTransactiondate;
                    spintimer.LostFocus += new System.Windows.RoutedEventHandler(spintimer_LostFocus);
                    // The data client and its completion handler are only created for this option.
                    // The handler is attached here, but nothing in this constructor sends a
                    // request.
                    loqwry = ServiceFactory.CreateQuanevoDataClient();
                    loqwry.getregofsecCompleted += new EventHandler<getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                    // The timer spinner starts at zero. Later edits are picked up through the
                    // LostFocus handler attached above.
                    spintimer.Value = 0;
                }
                else if (tcoptionname == "brDpPoolDeta2910")
                {
                    lytClientName.Visibility = Visibility.Collapsed;
                    lypledgeeid.Visibility = lypledgecontrol.Visibility = System.Windows.Visibility.Visible;
                    lyversion.Label = "Instruction Type";
                    // The version combo is reused as an instruction-type selector. Display and
                    // value both bind to STr1, so choosing "Re-Pledge" yields the value
                    // "Re-Pledge".
                    list = new List<tbllds>();
                    list.Add(new tbllds() { STr1 = "Pledge" });
                    list.Add(new tbllds() { STr1 = "Re-Pledge" });
                    ccboVersionControl.ItemsSource = list;
                    ccboVersionControl.DisplayMember = "STr1";
                    ccboVersionControl.ValueMember = "STr1";
                    btnBasic.ShowOk = btnBasic.ShowSave = false;
                    btnBasic.ShowExportToExcel = true;
                }
                else if (tcoptionname == "brperadd22948")
                {
                    lytGrpOption.Visibility = lytClientName.Visibility = lyversion.Visibility = Visibility.Collapsed;
                    btnBasic.ShowOk = false;
                    // This option also renames the first tab. That cast expects TabControl to hold
                    // at least one item and its first item to be a DXTabItem.
                    btnBasic.ShowPrint = btnBasic.ShowExport = btnBasic.ShowSave = true;
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header="Upfront Reversal";
                }
                else if (tcoptionname == "brexpindfl2982")
                {
                    lytGrpOption.Visibility = lytClientName.Visibility = lbldtStart.Visibility = lbldtEnd.Visibility = Visibility.Collapsed;
                    lyExch.Visibility = lyapdates.Visibility = lyversion.Visibility = Visibility.Visible;
                    btnBasic.ShowOk = btnBasic.ShowSave = false;
                    btnBasic.ShowExport = true;
                    // ParseExact requires the company global start and end dates to be in
                    // dd/MM/yyyy form. Any other format throws a FormatException while the
                    // constructor is still running.
                    dtAPStart.DateTime = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtAPEnd.DateTime = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lyversion.Label = "Data Criteria";
                    // The version combo becomes a data-criteria selector with two entries, Branch
                    // and Family. Value equals the displayed text.
                    list = new List<tbllds>();
                    list.Add(new tbllds() { STr1 = "Branch" });
                    list.Add(new tbllds() { STr1 = "Family" });
                    ccboVersionControl.ItemsSource = list;
                    ccboVersionControl.DisplayMember = "STr1";
                    ccboVersionControl.ValueMember = "STr1";
                    ccboVersionControl.VerticalAlignment = dtAPStart.VerticalAlignment = dtAPEnd.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                    lyversion.Width = 160;
                    lyversion.Margin = new Thickness(0, 37, 0, 0);
                    lyExch.Margin = new Thickness(0, 42, 0, 0);
                    btnBasic.Margin = new Thickness(0, 15, 0, 0);
                    // IsLoading is raised before the exchange master request. The reply is handled
                    // by _master_getExchangeMasterCompleted.
                    IsLoading = true;
                    _master = ServiceFactory.CreateMasterClient();
                    _master.getExchangeMasterCompleted += new EventHandler<getExchangeMasterCompletedEventArgs>(_master_getExchangeMasterCompleted);
                    _master.getExchangeMasterAsync(null, true, "", "");
                }
                else if (tcoptionname == "brPersonalAd2923")
                {
                       lbldtEnd.Visibility = lytClientName.Visibility = lyversion.Visibility = Visibility.Collapsed;
                    liccode.Visibility = liccodebtn.Visibility = lblExchangeBooktype.Visibility = Visibility.Visible;
                    btnBasic.ShowOk = btnBasic.ShowSave = false;
                    btnBasic.ShowExportToExcel = true;
                }
                else if (tcoptionname == "brperadd22972")
                {
                    lyversion.Visibility = System.Windows.Visibility.Collapsed;
                    liccode.Visibility = liccodebtn.Visibility = System.Windows.Visibility.Visible;
                    lggst.Visibility = System.Windows.Visibility.Visible;
                    lytClientName.Visibility = System.Windows.Visibility.Collapsed;
                    // This block attaches the search window's Closed and SearchDone handlers
                    // again, on top of the ones wired at the start of this branch.
                    search.Closed += new EventHandler(search_Closed);
                    search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
                    btnBasic.ShowOk = btnBasic.ShowSave = false;
                    // The code picker is reused and relabelled as a deposit account selector for
                    // this option.
                    liccode.Label = "Deposit Account";
                    btnBasic.ShowExportToExcel = true;
                    viewmtfstockmovre.ReportCode = "1092";
                }
                else if (tcoptionname == "brclistats2918")
                {
                    // For brclistats2918 the options group, dates, client name and version are
                    // hidden. ActAsTabControl was already set to false for it in the first lines
                    // of the constructor.
                    lytGrpOption.Visibility = lbldtStart.Visibility = lbldtEnd.Visibility = lytClientName.Visibility = lyversion.Visibility = Visibility.Collapsed;
                    btnBasic.ShowOk = false;
                    btnBasic.ShowRefresh = true;
                    btnBasic.ShowSave = false;
                }
                else if (tcoptionname == "brperadd22984")
                {
                    // This option shows DP ID, code picker, DP code, transaction date and the
                    // POA/non-POA choice. The client name box is shown but disabled.
                    lytGrpOption.Visibility = lyapdates.Visibility = lggst.Visibility = Visibility.Collapsed;
                    lypledgeeid.Visibility = liccode.Visibility = liccodebtn.Visibility = lytDpCode.Visibility = lbldtStart.Visibility = Visibility.Visible;
                    lblFirm.Visibility = lyttimer.Visibility = lyversion.Visibility = lbldtEnd.Visibility = Visibility.Collapsed;
                    lyPoatoNonPoa.Visibility = Visibility.Visible;
                    btnBasic.ShowOk = false;
                    // Export is disabled here instead of hidden, unlike other options that toggle
                    // ShowExport.
                    btnBasic.EnableButton(ButtonType.Export,false);
                    lypledgeeid.Label = "DP ID";
                    txtClName.IsEnabled = false;
                    lbldtStart.Label = "Transaction Date";
                    // The POA/non-POA client list is created empty before the main client request
                    // is sent. The reply goes to _master_GetMainClientCompleted.
                    _listPoanonpoaclient = new List<CLDetMasterSC>();
                    IsLoading = true;
                    _master = ServiceFactory.CreateMasterClient();
                    _master.GetMainClientCompleted += new EventHandler<GetMainClientCompletedEventArgs>(_master_GetMainClientCompleted);
                    _master.GetMainClientAsync("", "ClientSerch");
                }
                else if ((tcoptionname == "brInspection2962") || (tcoptionname == "brInspection2963") || (tcoptionname == "brInspection2964") || (tcoptionname == "brInspection2969"))
                {
                   liccode.Visibility = lyversion.Visibility = lytClientName.Visibility = System.Windows.Visibility.Collapsed;
                   lysegment.Visibility = Visibility.Visible;
                    btnBasic.ShowSave = false; btnBasic.ShowOk = false;

                    // Only brInspection2969 keeps its default date labels. The other three relabel
                    // the range as inspection start and end dates.
                    if(tcoptionname != "brInspection2969")
                    {
                        lbldtStart.Label = "Inspection Start Date"; lbldtEnd.Label = "Inspection End Date";
                    }

                   if(tcoptionname == "brInspection2962")
                    viewmtfstockmovre.ReportCode = "1084";

                   // For 2963 the segment selector turned on above is hidden again. The two
                   // account-opening date ranges are shown, both starting at the current time.
                   if (tcoptionname == "brInspection2963")
                   {
                       viewmtfstockmovre.ReportCode = "1085";
                       lyaccopenedt.Visibility = System.Windows.Visibility.Visible;
                       lyaccopeninstdt.Visibility = Visibility.Visible;
                       dtStartCreationDate.DateTime = System.DateTime.Now;
                       dtEndCreationDate.DateTime = System.DateTime.Now;
                       lysegment.Visibility = System.Windows.Visibility.Collapsed;
                   }

                   if (tcoptionname == "brInspection2964")
                   {
                       viewmtfstockmovre.ReportCode = "1086";
                       lysegment.Visibility = System.Windows.Visibility.Collapsed;
                       lblSelectionCriteria.Visibility = Visibility.Visible;
                   }
                   if (tcoptionname == "brInspection2969")
                   {
                       // 2969 shows the UCC modification group instead of the main grid, and also
                       // hides the segment selector.
                       lysegment.Visibility = System.Windows.Visibility.Collapsed;
                       lguccmod.Visibility = Visibility.Visible;
                       lygridmtf.Visibility = System.Windows.Visibility.Collapsed;
                       viewmtfstockmovre.ReportCode = "1087";
                   }
                }

               else 
                {
                   // The final fallback reaches every option not matched by the chain above. It
                   // hides OK and shows the code picker, except for brPersonalAd2850, which keeps
                   // the OK button set earlier.
                   if (tcoptionname != "brPersonalAd2850")
                    {
                        btnBasic.ShowOk = false;
                        liccodebtn.Visibility = liccode.Visibility = System.Windows.Visibility.Visible;
                    }
                }
            }

            // CheckRole runs last, after every visibility and button change above, and only for
            // these three options.
            if (tcoptionname == "brAsianCERCF1403" || tcoptionname == "brPersonalAd2850" || tcoptionname == "brperadd22984")
                CheckRole();
        }



    }






}
