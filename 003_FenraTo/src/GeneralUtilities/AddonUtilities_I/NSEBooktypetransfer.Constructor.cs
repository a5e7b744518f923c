/*
 * Sets up one shared screen for many import and upload utilities, chosen by the option code passed
 * to the constructor. The constructor does common setup first and then runs one branch for that
 * code. Each branch shows or collapses layout groups, relabels the file prompt and picks btnbasic,
 * crud or actCtrl as the active action bar. Branches may also fill exchange lists, set date
 * editors to today and start asynchronous service requests whose Completed handlers fill data when
 * replies arrive. Some branches finish with CheckTradeRole and others never call it here. The
 * fields below hold service clients, file names and per-option state used by the class's other
 * members.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.MainReportProxy;
using FenraTo.SystemSupportProxy;

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    public partial class NSEBooktypetransfer : BaseControl
        {        
        /// <summary>
        /// Service clients start null. The constructor creates only the addon, main-report, master
        /// and day-to-day clients, each through ServiceFactory and only in the branches that need
        /// it, and it subscribes the Completed event before starting the call.
        /// </summary>
        UtilityServiceProxy.UtilityServiceClient loUtilitySrv = null;
        MainReportProxy.MainReportsServiceClient loMainWebSrv = null;
        ImportProxy.ImportServiceClient loWebSrv = null;
        AddonProxy.AddonServiceClient mOptionHistory = null;
        QueryDataProxy.QuanevoDataServiceClient loqwry = null;
        MasterProxy.MasterServiceClient objMaster = null;
        DayToDayProxy.DayToDayServiceClient proxyday = null;
        SystemSupportServiceClient mClient = null;

        List<Model.getSettlementMaster> lstStlemntMstr = new List<Model.getSettlementMaster>();
        /// <summary>
        /// Created with the control, but only the brImpindfile2949 branch subscribes to its Closed
        /// and SearchDone events.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Stays null unless the brImpindfile2949 branch creates it. It differs only in letter case
        /// from grdcolumnGenerate further down, which is created at once; C# treats them as two
        /// separate fields.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        string CsvFileName = string.Empty;
        /// <summary>
        /// Null until assigned outside this constructor; code reading it before then must allow for
        /// null.
        /// </summary>
        List<Model.getClientlisttable> listClient = null;

        /// <summary>
        /// Not assigned in this constructor, so it stays null until another member sets it.
        /// </summary>
        FenraTo.SystemSupport.TransactionUpload.AutoTransUpload objAutoTrade = null;

        /// <summary>
        /// File names start as empty strings instead of null, so string operations on them do not
        /// throw before a file is chosen.
        /// </summary>
        string lcNseTranferfile = string.Empty;
        string lcAutoposFile = string.Empty;
        string lcExistingposFile = string.Empty;
        string lcSegresponsefile = string.Empty;
        DownloadEngine DownloadEngine = new DownloadEngine();
        string lcBSExmlFile = string.Empty;
        string lcCSVxmlFile = string.Empty;
        string lcNseAuctionFile = string.Empty;
        string lcNseReportFile = string.Empty;

        /// <summary>
        /// Holds the option code from the constructor argument; every branch below compares against
        /// it with exact, case-sensitive string equality.
        /// </summary>
        string OptionName = string.Empty;
        string tcExchOperation = string.Empty;
        /// <summary>
        /// Starts at zero; nothing in this constructor changes it.
        /// </summary>
        int tnCorporateaction = 0;

        string lcMainFileName = string.Empty;
        string lcGroupCode = string.Empty;
        string _SelectedSettlement = string.Empty;
        string lcNseFilePathName = string.Empty;
        string lcBseFilePathName = string.Empty;
        bool flag = false;
        string lcExchangecode = string.Empty;
        string lcBooktype = string.Empty;
        string lcSegmentPermitted = string.Empty;
        string lcExchOperation = string.Empty;
        string lcExchange = string.Empty;
        int lnSettlement = 0;
        string lcBookType = string.Empty;
        string strRoleName = string.Empty;
        /// <summary>
        /// One file dialog instance is created per control and can be reused across file
        /// selections.
        /// </summary>
        Microsoft.Win32.OpenFileDialog objDialog = new Microsoft.Win32.OpenFileDialog();
        Uploader UploadVar = null;
        string tcFobgfile = string.Empty;
        string lcFieldHeader = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcFileTyp = string.Empty;
        SearchBox grdcolumnGenerate = new SearchBox();
        /// <summary>
        /// These lists stay null until filled; the constructor fills none of them directly.
        /// </summary>
        List<Model.ExchangeMaster> _listExchange = null;
        List<Model.getExchangemaster> lstExchange = null;
        List<Model.ExchSpanMarginSC> _ExchSpanMar = null;
        List<Model.dealerpsw> listregsec = null;
        List<Model.dealerpsw> listregsec1 = null;

        /// <summary>
        /// OptionType is matched against fixed codes. A code that matches no branch gets only the
        /// common setup in the first lines: default action bar, progress style, Actionfunction,
        /// first exchange selected and shortcuts.
        /// </summary>
        public NSEBooktypetransfer(string OptionType)
        {
            // Must run before any named control is touched, because it creates the controls the
            // rest of the constructor configures.
            InitializeComponent();
            OptionName = OptionType;
            // Default action bar; many branches replace it with crud or actCtrl, and the last
            // assignment wins.
            _CurrActionControl = btnbasic;

            // A marquee style makes the progress bar run an indeterminate animation instead of
            // showing a fixed percentage.
            prgrBar.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();

            // Runs for every option before the branches. Several branches call Actionfunction
            // again after changing visibility, so it can run twice for one screen.
            Actionfunction();
            // Runs before the SelectedIndexChanged subscription below, so this first selection
            // does not reach CboExch_SelectedIndexChanged. Combo changes made inside the branches
            // happen with the handler already attached.
            CboExch.SelectedIndex = 0;
            ShortCutBind();

            CboExch.SelectedIndexChanged += new RoutedEventHandler(CboExch_SelectedIndexChanged);

            // A standalone if, not part of the else-if chain that follows. After it runs, the
            // chain is still checked, but none of its codes equals brSEBIInspec2993, so this block
            // is the only option-specific setup for that code.
            if (OptionName == "brSEBIInspec2993")
            {

                _CurrActionControl = crud;

                // Formats today's date and parses it back with the same pattern under en-GB, so
                // the editor gets today with no time part. Day 5 of month 3 becomes 05/03 and
                // reads back as that same day, not the fifth of March swapped. Later branches
                // repeat this pattern.
                dtTransDate1.EditValue = DateTime.ParseExact(
                                                                        DateTime.Today.ToString("dd/MM/yyyy"),
                                                                        "dd/MM/yyyy",
                                                                        new System.Globalization.CultureInfo("en-GB"));

                // Shows the clearing-code lookup and transaction-date rows and hides the exchange,
                // margin-date, exchange-CC, strike and selection-criteria groups.
                lblCCLookup.Visibility = lytrans1.Visibility = System.Windows.Visibility.Visible;
                lblExch.Visibility = lytransmg.Visibility = lyExchCC.Visibility = lystrikepricemodi.Visibility = lytgSelctCriteria.Visibility = Visibility.Collapsed;
                lblNSETrf.Label = "Response File";
                // Loads this option's data once the layout is set.
                Filldata();
                btnbasic.ShowSampleFile = true;
                // Role check runs last, after the labels and visibility for this option are in
                // place.
                CheckTradeRole();
            }

            // Book type transfer: shows the checkbox row and the grid tab, builds the grid columns
            // and asks the addon service for the file names of both exchanges.
            if (OptionName == "brAddonUtili1135") // NSE BOOK TYPE TRANSFER ITEM                            
            {
                lytgSelctCriteria.Visibility = Visibility.Collapsed;
                lblchk.Visibility = lygrid.Visibility = Visibility.Visible;
                tbiAuction.Visibility = Visibility.Visible;
                tbiAuction.Header = "Booktype Details";
                tbiAuction.Width = 120;

                lblNSETrf.Label = "Txt File Downloaded from Exchange";
                lblExch.Label = "Enter the Default Exchange";

                //Funcation for Column Generator...                
                GridColumnGenerator(OptionName);

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Subscribed before either async call starts, so no completion is missed.
                mOptionHistory.getExchfilenameCompleted += new EventHandler<AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                // Both requests use one client and one Completed handler. The handler runs once
                // per reply, and this code does not fix the order in which the NSE and BSE replies
                // arrive.
                mOptionHistory.getExchfilenameAsync("NSE", DateTime.Now, "Booktype Transfer", "", "", "", 0, "NSE");
                mOptionHistory.getExchfilenameAsync("BSE", DateTime.Now, "Booktype Transfer", "", "", "", 0, "BSE");
            }
            else if (OptionName == "brAddonUtili1507" || OptionName == "brAddonUtili2503") // OBRETRO LIEN FILE                
            {

                // Lien and Fatca files use the crud action bar. crudcall sets it up after the grid
                // columns are generated and the grid row is shown.
                crud.ShowSampleFile = true;

                _CurrActionControl = crud;

                lblExch.Visibility = Visibility.Collapsed;
                lblNSETrf.Label = "ObreTro Lien File";

                GridColumnGenerator(OptionName);
                lygrid.Visibility = lycrud.Visibility = System.Windows.Visibility.Visible;
                lyAction.Visibility = lgmainstrikeprice.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;

                crudcall();

                tbiAuction.Visibility = Visibility.Visible;
                tbiAuction.Header = "Details";
                tbiAuction.Width = 80;

                if (OptionName == "brAddonUtili2503")
                {
                    lblNSETrf.Label = "Fatca Guardian POA File";
                }

                // Always true inside this branch, so both codes get the grid pulled up by 20
                // units.
                if (OptionName == "brAddonUtili1507" || OptionName == "brAddonUtili2503")
                {
                    lygrid.Margin = new Thickness(0, -20, 0, 0);
                }
            }
            else if (OptionName == "brPersonalAd2877")
            {
                lblExch.Visibility = Visibility.Visible;
                Actionfunction();
                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lyStrikeCtrl.Visibility = Visibility.Collapsed;
                lyExch.Visibility = Visibility.Collapsed;
                lygrid.Visibility = lystrikepricemodi.Visibility = lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";



                // Clearing the items and adding only BSE limits this option to that one exchange.
                CboExch.Items.Clear();
                CboExch.Items.Add("BSE");
                CboExch.Text = "BSE";
                CheckTradeRole();
            }
            else if (OptionName == "brImpindfile2949") // F&O Transfer Cash and Stock Import
            {

                btnbasic.ShowSampleFile = true;
                _CurrActionControl = btnbasic;

                lytransmg.Visibility = lyacccode.Visibility = lyaccname.Visibility = Visibility.Visible;

                Actionfunction();

                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lblExch.Visibility = lblExchmg.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;
                lyExch.Visibility = Visibility.Collapsed;
                lygrid.Visibility = lystrikepricemodi.Visibility = lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";

                lytransmg.Label = "Opening Date";

                dtTransDatemg.EditValue = DateTime.ParseExact(
                                        DateTime.Today.ToString("dd/MM/yyyy"),
                                        "dd/MM/yyyy",
                                        new System.Globalization.CultureInfo("en-GB"));

                // Created just before SearchColumnGenerator runs. This is the only branch that
                // assigns grdColumnGenerate.
                grdColumnGenerate = new SearchBox();

                SearchColumnGenerator();

                // The search window's events are wired here only, so other options never react to
                // that window closing or finishing a search.
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            }
            else if (OptionName == "braddon33000" || OptionName == "braddon33002") //F&O BAF and Losses Upload and missing Terminal
            {

                btnbasic.ShowSampleFile = true;
                _CurrActionControl = btnbasic;

                lytransmg.Visibility = lytcCode.Visibility = lySeg.Visibility = Visibility.Visible;

                Actionfunction();

                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = lyacccode.Visibility = lyaccname.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lblExch.Visibility = lblExchmg.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;
                lyExch.Visibility = Visibility.Collapsed;
                lygrid.Visibility = lystrikepricemodi.Visibility = lgCharges.Visibility = lgNseFileCon.Visibility = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";

                dtTransDatemg.EditValue = DateTime.ParseExact(
                                        DateTime.Today.ToString("dd/MM/yyyy"),
                                        "dd/MM/yyyy",
                                        new System.Globalization.CultureInfo("en-GB"));

                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                loMainWebSrv.GetExchangeCompleted += new EventHandler<MainReportProxy.GetExchangeCompletedEventArgs>(loMainWebSrv_GetExchangeCompleted);
                loMainWebSrv.GetExchangeAsync("brSegregatio2974");

                // Only braddon33000 shows the Missing Terminal Code grid tab; only braddon33002
                // runs the role check. So in this constructor 33000 gets no role check and 33002
                // gets no grid tab.
                if (OptionName == "braddon33000")
                {
                    tbiAuction.Visibility = Visibility.Visible;
                    lygrid.Visibility = Visibility.Visible;
                    tbiAuction.Width = 150;
                    tbiAuction.Header = "Missing Terminal Code";
                }

                if (OptionName == "braddon33002") CheckTradeRole();
            }
            else if (OptionName == "brImpindfile2878") // Import Physical Cash
            {

                lyExch.Visibility = lystrikepricemodi.Visibility = Visibility.Visible;
                lytrans.Visibility = Visibility.Visible;
                lgmainstrikeprice.Orientation = Orientation.Horizontal;
                lblExch.Visibility = lysymbol.Visibility = Visibility.Collapsed;

                Actionfunction();

                btnbasic.ShowSampleFile = true;

                // Centres the exchange row and fixes its width and margin along with the date and
                // file-name boxes. The next three import branches repeat these same sizes.
                lyExch.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                lyExch.Width = 315;
                dtTransDate.Width = 110;
                txtFileName2.Width = 240;
                lyExch.Margin = new Thickness(0, 0, 0, 0);

                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;

                lygrid.Visibility = lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";
                dtTransDate.EditValue = DateTime.ParseExact(
                        DateTime.Today.ToString("dd/MM/yyyy"),
                        "dd/MM/yyyy",
                        new System.Globalization.CultureInfo("en-GB"));

                lcFileTyp = "exchcashmg13";

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getExchfilenameCompleted += new EventHandler<AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                mOptionHistory.getExchfilenameAsync("NSE", DateTime.Now, "MG13 File", "", "", "", 0, "NSE");

                CheckTradeRole();

            }
            else if (OptionName == "brImpindfile2926") // Import Physical Cash
            {

                lyNseBookType.Visibility = lblcontract.Visibility = dtTransDatemg.Visibility = lytransmg.Visibility = Visibility.Visible;
                lblExchmg.Visibility = lytrans.Visibility = Visibility.Collapsed;

                lyExch.Visibility = lystrikepricemodi.Visibility = Visibility.Collapsed;
                lgmainstrikeprice.Orientation = Orientation.Horizontal;
                lblExch.Visibility = lysymbol.Visibility = Visibility.Collapsed;

                Actionfunction();

                btnbasic.ShowSampleFile = true;

                lyExch.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                lyExch.Width = 315;
                dtTransDate.Width = 110;
                txtFileName2.Width = 240;
                lyExch.Margin = new Thickness(0, 0, 0, 0);


                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;

                lygrid.Visibility = lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";
                // lygrid was collapsed in the group assignment just above; this line makes it
                // visible again, so the grid does show for this option.
                lygrid.Visibility = Visibility.Visible;
                tbiAuction.Visibility = Visibility.Visible;
                tbiAuction.Header = "QR Response Details";
                tbiAuction.Width = 130;

                dtTransDatemg.EditValue = DateTime.ParseExact(
                        DateTime.Today.ToString("dd/MM/yyyy"),
                        "dd/MM/yyyy",
                        new System.Globalization.CultureInfo("en-GB"));

                lcFileTyp = "exchcashmg13";

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getExchfilenameCompleted += new EventHandler<AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                mOptionHistory.getExchfilenameAsync("NSE", DateTime.Now, "MG13 File", "", "", "", 0, "NSE");

                CheckTradeRole();

            }
            else if (OptionName == "brImpindfile2901") // eprs confirm Upload
            {

                btnbasic.ShowSampleFile = true;
                _CurrActionControl = btnbasic;

                lblchk.Visibility = lytrans.Visibility = lblExch.Visibility = lystrikepricemodi.Visibility = lygrid.Visibility = Visibility.Visible;
                tbiAuction.Visibility = Visibility.Visible;

                lblchk.Label = "Used Common Scrip Master";
                // Removing with a new delegate instance works because delegates compare by target
                // and method. If no such handler is attached, the removal does nothing, so
                // checkbox changes no longer reach chkcorpact_EditValueChanged either way.
                chkcorpact.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkcorpact_EditValueChanged);
                tbiAuction.Header = "EP Response Details";
                tbiAuction.Width = 130;
                lyExch.Visibility = lysymbol.Visibility = Visibility.Collapsed;
                lgmainstrikeprice.Orientation = Orientation.Horizontal;

                Actionfunction();

                lyExch.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                lyExch.Width = 315;
                dtTransDate.Width = 110;
                txtFileName2.Width = 240;
                lyExch.Margin = new Thickness(0, 0, 0, 0);

                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;

                lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";
                dtTransDate.EditValue = DateTime.ParseExact(
                        DateTime.Today.ToString("dd/MM/yyyy"),
                        "dd/MM/yyyy",
                        new System.Globalization.CultureInfo("en-GB"));

                // Exchange list reduced to BSE and NSE, with BSE preselected.
                CboExch.Items.Clear();
                CboExch.Items.Add("BSE");
                CboExch.Items.Add("NSE");
                CboExch.Text = "BSE";

                CheckTradeRole();
            }
            else if (OptionName == "brImpindfile2955" || OptionName == "braddon32990") // BSE Security Wise Position Limit                        
            {
                lytgSelctCriteria.Visibility = Visibility.Collapsed;
                lblExch.Visibility = Visibility.Visible;
                btnbasic.ShowSampleFile = true;

                if (OptionName == "braddon32990")
                {
                    lblClear.Visibility = Visibility.Visible;
                    lblExch.Visibility = Visibility.Collapsed;
                    lblClear.Label = "Exchange";
                    cboClear.Items.Clear();
                    cboClear.Items.Add("BSE");
                    cboClear.Items.Add("NSE");
                    cboClear.Text = "BSE";
                }

                if (OptionName == "brImpindfile2955")
                {
                    lysegment.Visibility = Visibility.Visible;
                    myFlipper.Visibility = Visibility.Visible;
                    lygrid.Visibility = Visibility.Visible;
                    lygbseallocsec.Visibility = Visibility.Collapsed;

                    GridColumnGenerator(OptionName);

                    // Default segment text is set before the Validate handler is attached, so this
                    // assignment is not checked by CboSegment_Validate.
                    CboSegment.Text = "Cash Segment";
                    CboSegment.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(CboSegment_Validate);

                    tbiAuction.Visibility = System.Windows.Visibility.Visible;

                    AssignColor();
                    tbiAuction.Header = "Success Record";

                    // Save and Export to Excel are shown on btnbasic while Help and Print stay
                    // disabled.
                    btnbasic.ShowSave = btnbasic.ShowExportToExcel = true;
                    btnbasic.EnableButton(ButtonType.Help, false);
                    btnbasic.EnableButton(ButtonType.Print, false);

                    lyAction.Width = 250;

                    CboExch.Items.Clear();
                    CboExch.Items.Add("BSE");
                    CboExch.Items.Add("NSE");
                    CboExch.Text = "BSE";
                }

                lblNSETrf.Label = "File Name";
            }
            else if (OptionName == "brImpindfile2941") //Booktype File(XML) Import
            {

                navCrud1.Visibility = navCrud2.Visibility = navCrud3.Visibility = Visibility.Visible;
                navCrud1.ButtonInfoGlyphKind = navCrud2.ButtonInfoGlyphKind = navCrud3.ButtonInfoGlyphKind = DevExpress.Xpf.Editors.GlyphKind.SpinDown;

                lyNseBookType.Orientation = Orientation.Vertical;

                lblBSEFile.Visibility = btnPathBSE.Visibility =
                                                                    lytcsv.Visibility = Visibility.Visible;

                lblExch.Visibility = Visibility.Collapsed;
                lystrikepricemodi.Visibility = Visibility.Visible;
                tbiAuction.Visibility = Visibility.Visible;
                tbiAuction.Header = "EP Response Details";
                tbiAuction.Width = 130;

                lyExch.Visibility = lysymbol.Visibility = lygrid.Visibility = Visibility.Collapsed;
                lgmainstrikeprice.Orientation = Orientation.Horizontal;
                // Both the transaction-date row and its editor are hidden, so this option has no
                // date input.
                lytrans.Visibility = dtTransDate.Visibility = Visibility.Collapsed;

                Actionfunction();

                lyExch.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                lyExch.Width = 315;
                lyExch.Margin = new Thickness(0, 0, 0, 0);

                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;

                lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "NSE File Name";

                CboExch.Items.Clear();
                CboExch.Items.Add("BSE");
                CboExch.Items.Add("NSE");
                CboExch.Text = "BSE";

            }
            else if (OptionName == "brImpindfile2902" || OptionName == "brImpindfile2916") // pledge breakup and details
            {

                layoutgrp1.Orientation = Orientation.Horizontal;
                lblPledDp.Visibility = lytrans.Visibility = lystrikepricemodi.Visibility = lygrid.Visibility = Visibility.Visible;
                tbiAuction.Visibility = Visibility.Visible;
                if (OptionName == "brImpindfile2916") lyDepo.Visibility = Visibility.Visible;
                if (OptionName == "brImpindfile2902") lblClear.Visibility = Visibility.Visible;
                tbiAuction.Header = OptionName == "brImpindfile2916" ? "DP Pledge Security Stocks Details" : "CC Pledge Security Stocks Details";
                tbiAuction.Width = 155;
                lyExch.Visibility = lysymbol.Visibility = Visibility.Collapsed;
                lgmainstrikeprice.Orientation = Orientation.Horizontal;

                Actionfunction();

                lyExch.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                lyExch.Width = 315;
                dtTransDate.Width = 110;
                txtFileName2.Width = 240;
                lyExch.Margin = new Thickness(0, 0, 0, 0);

                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = lblExch.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;

                lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";
                dtTransDate.EditValue = DateTime.ParseExact(
                        DateTime.Today.ToString("dd/MM/yyyy"),
                        "dd/MM/yyyy",
                        new System.Globalization.CultureInfo("en-GB"));

                // The role check runs before the option-specific grid setup below, not after it as
                // in most other branches.
                CheckTradeRole();

                if (OptionName == "brImpindfile2916")
                {
                    // Hides the pledge row that was made visible above, but only for the DP
                    // variant.
                    lblPledDp.Visibility = Visibility.Collapsed;
                    GridColumnGenerator("brImpindfile2916");
                }
                else
                {
                    GridColumnGenerator("brImpindfile2902");
                    // IsLoading is raised before the pledge details request starts. This
                    // constructor never lowers it; that is left for later code such as the
                    // completion handler.
                    IsLoading = true;
                    proxyday = ServiceFactory.CreateDayToDayClient();
                    proxyday.GetPledgeDetailsCompleted += new EventHandler<DayToDayProxy.GetPledgeDetailsCompletedEventArgs>(proxyday_GetPledgeDetailsCompleted);
                    proxyday.GetPledgeDetailsAsync("");
                }

                btnbasic.ShowSampleFile = true;

            }
            else if (OptionName == "brImpindfile2961") //Import Exchange UCC Pan Status  
            {
                tbiAuction.Visibility = Visibility.Visible;

                layoutgrp1.Orientation = Orientation.Horizontal;

                lygrid.Visibility = Visibility.Visible;
                lyExch.Visibility = lysymbol.Visibility = Visibility.Collapsed;
                lblExchmg.Visibility = Visibility.Visible;
                lyExch.Visibility = lblPledDp.Visibility = lytrans.Visibility = lystrikepricemodi.Visibility =
                    Visibility.Collapsed;
                CboExchmg.Items.Clear();
                CboExchmg.Items.Add("BSE");
                CboExchmg.Items.Add("NSE");
                CboExchmg.Items.Add("NCDX");
                CboExchmg.Items.Add("CALTATRA");
                CboExchmg.Text = "BSE";
                Actionfunction();

                tbiAuction.Header = "Exchange UCC Pan Status";
                btnbasic.ShowSampleFile = true;

                lyAction.Visibility = Visibility.Visible;
                crud.Visibility = lblExch.Visibility = Visibility.Collapsed;
                lycrud.Visibility = lyStrikeCtrl.Visibility = System.Windows.Visibility.Collapsed;

                lgCharges.Visibility = lgNseFileCon.Visibility
                    = lytgAdjPosFile.Visibility = lytgStrikeFile.Visibility = Visibility.Collapsed;

                lblNSETrf.Label = "File Name";
                tbiAuction.Width = 158;
            }
            else if (OptionName == "brAddonUtili2438" || OptionName == "brPersonalAd2778" || OptionName == "braddon32807" || OptionName == "brImpindfile2818" || OptionName == "braddon32986")
            {

                if (OptionName == "braddon32986")
                {
                    lblNSETrf.Label = "Company Bond Scrips";
                    btnbasic.ShowSampleFile = true;
                }

                if (OptionName == "brImpindfile2818")
                {
                    lblNSETrf.Label = "Import Token Master";
                    btnbasic.ShowSampleFile = true;
                }


                if (OptionName == "brPersonalAd2778" || OptionName == "braddon32807")
                {
                    // Only brPersonalAd2778 shows a sample-file button on crud.
                    if (OptionName == "brPersonalAd2778") crud.ShowSampleFile = true;

                    lblExch.Visibility = lyAction.Visibility = Visibility.Collapsed;

                    lblNSETrf.Label = "Import File";

                    lycrud.Visibility = Visibility.Visible;
                    lygbseallocsec.Margin = new Thickness(0, -40, 0, 0);

                    // Only brPersonalAd2778 reaches this: it gets the allocation grid, its columns
                    // and callgrid. braddon32807 gets the crud row without that grid.
                    if (OptionName != "braddon32807")
                    {
                        lygbseallocsec.Visibility = Visibility.Visible;
                        GridColumnGenerator(OptionName);
                        callgrid();
                    }

                    // Inside this block OptionName is either 2778 or 32807, so the 2818 test never
                    // matches here. For 2818 the role check runs at the end of this branch.
                    if (OptionName == "brPersonalAd2778" || OptionName == "brImpindfile2818" || OptionName == "braddon32807")
                    {
                        CheckTradeRole();
                    }

                    // Hides Import on btnbasic before crudcall sets up crud for these two codes.
                    btnbasic.ShowImport = false;
                    crudcall();

                    btnPath.Margin = new Thickness(0, -22, 0, 0);
                    lycrud.Margin = new Thickness(0, 0, 0, 0);

                }
                else
                {

                    // braddon32986 hides the exchange row and sets the same label as at the top of
                    // the branch. brAddonUtili2438 and brImpindfile2818 keep the exchange row
                    // visible.
                    if (OptionName == "braddon32986")
                    {
                        lblExch.Visibility = Visibility.Collapsed; lblNSETrf.Label = "Company Bond Scrips";
                    }
                    else lblExch.Visibility = Visibility.Visible;

                    Actionfunction();

                    lyAction.Visibility = Visibility.Visible;
                    lycrud.Visibility = Visibility.Collapsed;
                    lygrid.Visibility = Visibility.Collapsed;
                }

                if (OptionName == "brAddonUtili2438" || OptionName == "brImpindfile2818")
                {
                    if (OptionName == "brImpindfile2818")
                    {
                        // brImpindfile2818 loads exchange details from the master service.
                        // brAddonUtili2438 instead asks the addon service for the NSE book type
                        // transfer file name.
                        objMaster = ServiceFactory.CreateMasterClient();
                        objMaster.getExchangeDetailsCompleted += new EventHandler<MasterProxy.getExchangeDetailsCompletedEventArgs>(objMaster_getExchangeDetailsCompleted);
                        objMaster.getExchangeDetailsAsync();
                    }
                    else
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.getExchfilenameCompleted += new EventHandler<AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                        mOptionHistory.getExchfilenameAsync("NSE", DateTime.Now, "NSE Booktype Transfer", "", "", "", 0, "NSE");
                    }
                }

                lgmainstrikeprice.Visibility = lyStrikeCtrl.Visibility = Visibility.Collapsed;

                // Runs for all five codes, so btnbasic is the active action bar even for the two
                // codes whose crud row is shown.
                _CurrActionControl = btnbasic;

                if (OptionName == "brAddonUtili2438" || OptionName == "brImpindfile2818") CheckTradeRole();
            }
            else if (OptionName == "brSystemSupp2608" || OptionName == "brSEBIInspec2641")
            {
                lystrikefile.Visibility = Visibility.Visible;
                lytgStrikeFile.Visibility = Visibility.Collapsed;

                if (OptionName == "brSystemSupp2608") lblAdjusted.Label = "License Import";
                else lblAdjusted.Label = "Import Bank Balance";

                _CurrActionControl = crud;
                lgNseFileCon.Visibility = lysymbol.Visibility = lgCharges.Visibility = lgNseFileCon.Visibility = lyExch.Visibility
                    = lystrikepricemodi.Visibility = lgCharges.Visibility = lgNseFileCon.Visibility = lyNseBookType.Visibility = lyAction.Visibility
                    = tbiAuction.Visibility = tbiTrade.Visibility = lgtradeupload.Visibility = Visibility.Collapsed;
                // Calls CrudCall, which C# treats as a method separate from crudcall used in other
                // branches.
                CrudCall();
                CheckTradeRole();
            }
            else if (OptionName == "braddonpart21783" || OptionName == "brAddonUtili1544" || OptionName == "brAddonUtili1139")
            {
                lyoutTop.Orientation = Orientation.Vertical;

                lgmainstrikeprice.Visibility = Visibility.Visible;
                lblExch.Visibility = lyNseBookType.Visibility = lyAction.Visibility = Visibility.Collapsed;
                lyStrikeCtrl.Visibility = lygrid.Visibility = Visibility.Visible;
                lyExch.Width = 417;

                // braddonpart21783 differs by adding a sample-file button and a member row, and by
                // shrinking the exchange row from 417 to 245 units to make room.
                if (OptionName == "braddonpart21783")
                {
                    actCtrl.ShowSampleFile = true;
                    _CurrActionControl = actCtrl;

                    lyStrikeCtrl.Width = 180;
                    lyMember.Visibility = Visibility.Visible;
                    lyExch.Width = 245;
                }
                else _CurrActionControl = actCtrl;

                GridColumnGenerator(OptionName);
                CrudCall();

                dtTransDate.EditValue = DateTime.ParseExact(
                        DateTime.Today.ToString("dd/MM/yyyy"),
                        "dd/MM/yyyy",
                        new System.Globalization.CultureInfo("en-GB"));


                // brAddonUtili1544 relabels the two file rows for the NSE report and the NSE
                // auction CSV. It shows the charges, trade-upload and both grid tabs, builds a
                // second grid's columns and runs the role check.
                if (OptionName == "brAddonUtili1544")
                {
                    lygrid.Margin = new Thickness(0, -15, 0, 0);
                    lgNseFileCon.Visibility = lyFobli.Visibility = Visibility.Visible;

                    lysymbol.Visibility = Visibility.Collapsed;
                    lgCharges.Visibility = Visibility.Visible;
                    lyStrikeCtrl.VerticalAlignment = System.Windows.VerticalAlignment.Top;


                    tbiAuction.Visibility = tbiTrade.Visibility = lgtradeupload.Visibility = Visibility.Visible;

                    lyInclDollar.Visibility = Visibility.Visible;
                    lblAdjusted.Label = "NSE Report File";
                    lblExisting.Label = "NSE Auction CSV File";

                    // Function for Column Bind for Grid

                    GridcolumnGenerator1();
                    CheckTradeRole();
                }
                else if (OptionName == "braddonpart21783")
                {
                    lygrid.Margin = new Thickness(0, -15, 0, 0);
                    lgNseFileCon.Visibility = lgCharges.Visibility = Visibility.Collapsed;

                    tbiAuction.Visibility = Visibility.Visible;
                    lytgStrikeFile.Visibility = Visibility.Collapsed;
                    tbiAuction.Header = "Details";
                    tbiAuction.Width = 80;
                }
                else if (OptionName == "brAddonUtili1139")
                {
                    lgNseFileCon.Visibility = lysymbol.Visibility = lgCharges.Visibility = Visibility.Collapsed;
                    lystrikefile.Visibility = Visibility.Visible;
                    lytgStrikeFile.Visibility = Visibility.Collapsed;
                    lytgAdjPosFile.Visibility = Visibility.Visible;
                    lyStrikeCtrl.VerticalAlignment = System.Windows.VerticalAlignment.Top;
                    lblAdjusted.Label = "PRN File For Conversion";
                    lytgOtherDetails.Visibility = Visibility.Visible;
                    lygrid.Margin = new Thickness(0, -13, 0, 0);
                    lgtradeupload.Visibility = Visibility.Visible;
                    tbiAuction.Visibility = Visibility.Visible;
                    tbiAuction.Header = "Details";
                    tbiAuction.Width = 80;
                }
            }
            else if (OptionName == "braddon32740" || OptionName == "braddon32950" || OptionName == "braddon32951"
                || OptionName == "braddon32987" || OptionName == "braddon32989")
            {
                _CurrActionControl = crud;
                crud.ShowSampleFile = true;
                lcFileTyp = "Update Physical Flag";
                lblExch.Visibility = Visibility.Collapsed;
                lblNSETrf.Label = OptionName == "braddon32950" ? "BSE File" : "File: ";

                if (OptionName == "braddon32987") lblProvMar.Visibility = Visibility.Visible;

                lgmainstrikeprice.Visibility = lyStrikeCtrl.Visibility = lyAction.Visibility = Visibility.Collapsed;
                lycrud.Visibility = Visibility.Visible;
                crudcall();

                // Four of the five codes share the margin-date row, set to today, and an
                // Import-only crud bar. braddon32740 alone goes to the else block with its
                // Physical Flag grid.
                if (OptionName == "braddon32950" || OptionName == "braddon32951" || OptionName == "braddon32987" || OptionName == "braddon32989")
                {

                    // braddon32987 and braddon32951 show the exchange-CC row, fill it and run the
                    // role check. braddon32987 also adds the Missing Terminal Code grid raised 50
                    // units.
                    if (OptionName == "braddon32987" || OptionName == "braddon32951")
                    {
                        lyExchCC.Visibility = Visibility.Visible;
                        FillExchange();
                        CheckTradeRole();

                        if (OptionName == "braddon32987")
                        {

                            tbiAuction.Visibility = lygrid.Visibility = Visibility.Visible;
                            lygrid.Margin = new Thickness(0, -50, 0, 0);
                            tbiAuction.Width = 150;
                            tbiAuction.Header = "Missing Terminal Code";
                        }
                    }

                    // braddon32951 also shows the segment row and requests the exchange list with
                    // the same fixed code the BAF branch uses.
                    if (OptionName == "braddon32951")
                    {
                        lySegRe.Visibility = System.Windows.Visibility.Visible;
                        loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                        loMainWebSrv.GetExchangeCompleted += new EventHandler<MainReportProxy.GetExchangeCompletedEventArgs>(loMainWebSrv_GetExchangeCompleted);
                        loMainWebSrv.GetExchangeAsync("brSegregatio2974");
                    }

                    lytransmg.Visibility = Visibility.Visible;
                    dtTransDatemg.EditValue = DateTime.ParseExact(
                                                DateTime.Today.ToString("dd/MM/yyyy"),
                                                "dd/MM/yyyy",
                                                new System.Globalization.CultureInfo("en-GB"));
                    // Import replaces OK on crud for these four codes.
                    crud.ShowImport = true;
                    crud.ShowOk = false;
                    // braddon32950 relabels the BSE file row as NSE File and shows the combined
                    // scrip file row. With this role check, braddon32989 is the only code in this
                    // group that gets no role check in the constructor.
                    if (OptionName == "braddon32950")
                    {
                        lblBSEFile.Visibility = btnPathBSE.Visibility = Visibility.Visible;
                        lblCombinescripfile.Visibility = Visibility.Visible;
                        lblBSEFile.Label = "NSE File";
                        CheckTradeRole();
                    }

                }
                else
                {

                    GridColumnGenerator(OptionName);
                    lygrid.Visibility = Visibility.Visible;
                    btnPath.VerticalAlignment = System.Windows.VerticalAlignment.Top;
                    lygrid.Margin = new Thickness(0, -30, 0, 0);

                    tbiAuction.Visibility = System.Windows.Visibility.Visible;
                    tbiAuction.Header = "Physical Flag";
                    tbiAuction.Width = 100;

                    CheckTradeRole();
                }
            }
        }
    }
}
