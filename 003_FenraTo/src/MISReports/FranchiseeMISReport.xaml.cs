/*
 * Lets a user choose firms, products, branches, a date range, an option flag and six rising
 * brokerage thresholds. It then fetches four brokerage reports at once into separate grids and can
 * export the filled grids to Excel. The firm list comes from a SQL query on the generic data
 * service. Changing firms reruns product and branch queries whose shared completion handler
 * switches on a user-state tag. RefreshClick validates input, locks the inputs and fires the four
 * report calls; each completion handler unhooks itself, unlocks the inputs and binds its grid.
 * lRefreshedClicked, set while calls are out, blocks export, and Dispose aborts every client.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using AppControls;
using System.IO;
using DevExpress.Xpf.Grid;
using System.Collections.ObjectModel;
using System.Xml.Linq;
using System.ComponentModel;
using DevExpress.Office.Utils;
using FenraTo.ServiceReference1;
using TalteTra;
using Model;
using FenraTo.Common;
using System.Windows.Input;
using System.Globalization;
using LDErrWriter = FenraTo.LDErrorWriter.LDErrorWriter;

namespace FenraTo.MISReports
{
    public partial class FranchiseeMISReport : AppControls.BaseControl, IBaseControl
    {
        #region **Constructor**
        /// <summary>
        /// The order of steps matters. Shortcut info and the toolbar delegates are set up before
        /// the Refresh/Excel buttons are toggled. Then three lookups start without waiting: the
        /// firm query on the generic data service, the branch/product master fetch on the report
        /// service, and neither blocks the date defaults set at the end. The combos therefore fill
        /// later, inside their completion handlers. Any exception here is only logged, and the
        /// screen stays up with whatever was set up before the failure.
        /// </summary>
        public FranchiseeMISReport()
        {
            try
            {
                InitializeComponent();

                ShortCutBind();

                _CurrActionControl = navCrud;
                ThemeHandler.TabColor();

                // The toolbar delegates must exist before any button can be pressed.
                // BtnEnableDisable(true, false) leaves Refresh usable and Excel off, because no
                // grid holds report data yet.
                ButtonFuncCall();
                BtnEnableDisable(true, false);
                loWebSrv = ServiceFactory.CreateService1Client();

                // Space on any of the three combos opens its drop-down; see the KeyDown handlers
                // near the end.
                cboFirmSelection.KeyDown += cboFirmSelection_KeyDown;
                cboProduct.KeyDown += cboProduct_KeyDown;
                cboBranch.KeyDown += cboBranch_KeyDown;

                //Firm             
                string lcFirmSql = " Select tblFirmcreation.cUserfirmcode as STR1,tblFirmcreation.cFirmname as STR2 from tblFirmcreation,tblFirmoper tblFirmoper ";
                // The firm query joins the firm master to the per-operator table and skips rows
                // whose restrict flag is 'Y'. It keeps only rows for the logged-in user and the
                // current financial year, and both values pass through SqlText, which doubles
                // single quotes, before being spliced into the text. Rows come back as STR1 (firm
                // code) and STR2 (firm name), the two element names the completion handler reads
                // from the returned XML.
                lcFirmSql = lcFirmSql + " where tblFirmoper.cfirmnumber=tblFirmcreation.cUserFirmcode and tblFirmoper.crestrict!='Y' and tblFirmoper.cOperator='" + SqlText(app.gcUserid) + "' and tblFirmoper.cLdfy='" + SqlText(CurrentCompany.FinancialYear) + "' Order by tblFirmcreation.cFirmname ";

                // The handler is attached just before the call and detaches itself when it runs,
                // so the single firm load is handled once. The query is sent as UTF-16 bytes, and
                // p_Error is passed along and later refreshed from the response.
                loWebSrv.LD_DataSetCompleted += new EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
                loWebSrv.LD_DataSetAsync(Encoding.Unicode.GetBytes(lcFirmSql), p_Error);

                // A second client, for the report service, fetches the branch and product masters.
                // RefreshClick later replaces this field with a new client for the four report
                // calls.
                loWeb = ServiceFactory.CreateMISReportsClient();
                loWeb.getMisMasterDetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs>(loWeb_getMisMasterDetailsCompleted);
                loWeb.getMisMasterDetailsAsync();

                // Company period bounds are stored as dd/MM/yyyy text and parsed with the en-GB
                // culture. RefreshClick enforces the same bounds again when the user refreshes, so
                // the pickers start inside the allowed range.
                if (CurrentCompany.Startdate != null)
                {
                    dtpStartDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                {
                    // Formatting today as dd/MM/yyyy and parsing it back yields today at midnight,
                    // so with no company period both pickers default to a one-day range.
                    dtpStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            catch (Exception lxErr)
            {
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region **Global Declarations**
        /// <summary>
        /// Status string passed with each generic data service call and overwritten from successful
        /// responses. The handlers decide success from the copy inside the event arguments, not
        /// from this field.
        /// </summary>
        string p_Error;
        /// <summary>
        /// Generic data service client that runs raw SQL text for the firm, product and branch
        /// lists; its two completion handlers are detached in Dispose.
        /// </summary>
        ServiceReference1.Service1Client loWebSrv = null;
        /// <summary>
        /// Report service client, first used for the master lookup and then replaced by
        /// RefreshClick with a new client for each refresh.
        /// </summary>
        MISReportProxy.MISReportsServiceClient loWeb = null;
        /// <summary>
        /// Created on each confirmed export to record that export through the add-on service; its
        /// completion handler only detaches itself.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        public ObservableCollection<tblonoffbrk> Mylist = new ObservableCollection<tblonoffbrk>();
        public App app = (App)Application.Current;
        System.Windows.Forms.SaveFileDialog objSFD = null;
        StringBuilder strBuilder = null;
        GridControl dGrid = null;
        /// <summary>
        /// True from the moment RefreshClick fires the report calls until any one completion
        /// handler resets it; ExcelClick does nothing while it is true. Because the first handler
        /// to finish clears it, export can become possible while the other reports are still
        /// loading.
        /// </summary>
        bool lRefreshedClicked = false;
        public string lcFromToDate = string.Empty;
        /// <summary>
        /// Comma-separated filters built by RefreshClick and passed to every report call. Product
        /// and branch filters are sent as empty strings when every item in the combo is selected.
        /// </summary>
        string tcFirmFilter = string.Empty;
        string tcProdFilter = string.Empty;
        string tcBranchFilter = string.Empty;

        string lcSql = string.Empty;
        /// <summary>
        /// Working values for cboFirmSelection_SelectedIndexChanged: the joined firm codes and the
        /// OR clauses built from them for the product and branch queries.
        /// </summary>
        string lcFirmSelected = string.Empty;
        string lcProductFirmFilter = string.Empty;
        string lcBranchFirmFilter = string.Empty;
        string strFormat = string.Empty;
        string lcFinancialYear = string.Empty;
        string strValue = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        List<string> lstFields = null;
        /// <summary>
        /// Rows shown in the shortcut help grid, filled once by ShortCutBind and cleared in
        /// Dispose.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Product and branch lists rebuilt from SQL results each time the firm selection changes,
        /// replacing the lists first loaded from the master fetch.
        /// </summary>
        List<GetProductMaster> picsPro = null;
        List<GetBranchMaster> picsBr = null;

        /// <summary>
        /// Last result of each report call, kept until the next refresh or Dispose.
        /// FillFamilycrossmonth holds the raw container list, and FillFamilycrossmonth1 holds the
        /// rows unpacked from its first element.
        /// </summary>
        private List<Fambreakupbrokmth> FillFambreakupbrokmth = null;
        private List<ListContainer> FillFamilycrossmonth = null;
        private List<Familycrossmonth> FillFamilycrossmonth1 = null;
        private List<Robrokmth> FillRobrokmth = null;
        private List<Fambrokmth> FillFambrokmth = null;
        /// <summary>
        /// Grids and matching sheet names collected by ExcelClick. The entry at each index of one
        /// list pairs with the entry at the same index of the other.
        /// </summary>
        private List<GridControl> ListGrid = null;
        private List<string> ListsheetNames = null;
        #endregion
        #region ** Events **

        #region getMisMasterDetailsCompleted

        /// <summary>
        /// Only detaches itself. The export goes ahead without waiting for this call, and its
        /// result is never read.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Container list from the master fetch: element 0 holds the compressed branch list and
        /// element 1 the product list.
        /// </summary>
        private List<ListContainer> lo = null;
        /// <summary>
        /// Fills the branch and product combos from the master fetch and selects every item. By
        /// default this sends no product or branch narrowing, because RefreshClick turns a full
        /// selection into an empty filter. DeCompressor.ErrorHandle and DeCompressor.Execute gate
        /// the binding. When either returns false, the combos stay empty unless a later firm change
        /// refills them, and RefreshClick then stops at its product check.
        /// </summary>
        private void loWeb_getMisMasterDetailsCompleted(object sender, FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs e)
        {
            try
            {
                loWeb.getMisMasterDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs>(loWeb_getMisMasterDetailsCompleted);
                // IsLoading is cleared first, so it ends even when decoding below fails.
                IsLoading = false;
                lo = null;

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, e.Error, out lo))
                    {
                        // Branches display and bind by BRANCHCODE. Products display the
                        // description but bind to NPRODUCTCODE, the value RefreshClick reads from
                        // each selected item.
                        cboBranch.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(lo[0].ListItem);
                        cboBranch.DisplayMember = "BRANCHCODE";
                        cboBranch.ValueMember = "BRANCHCODE";
                        cboBranch.SelectAllItems();

                        cboProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(lo[1].ListItem);
                        cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                        cboProduct.ValueMember = "NPRODUCTCODE";
                        cboProduct.SelectAllItems();
                    }
                }
            }
            catch (Exception lxErr)
            {
                IsLoading = false;
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion getMisMasterDetailsCompleted

        #region loWebSrv_LD_DataSetCompleted
        /// <summary>
        /// Handles the single firm-list query sent by the constructor. A response whose p_Error
        /// starts with "99" is treated as success, and any other value is shown to the user as the
        /// message. A ZipName starting with "01~" is also shown and stops processing. Otherwise the
        /// payload is unzipped as XML. If p_Error is shorter than two characters, Substring throws
        /// and the exception is only logged.
        /// </summary>
        private void loWebSrv_LD_DataSetCompleted(object sender, FenraTo.ServiceReference1.LD_DataSetCompletedEventArgs e)
        {
            try
            {
                loWebSrv.LD_DataSetCompleted -= new EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string p_File = e.Result.ZipName;
                        if (p_File.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(p_File);
                            return;
                        }
                        // The zipped result is expanded to its .xml content in memory and loaded
                        // as one XDocument whose root holds the result tables.
                        MemoryStream M1 = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        StreamReader streamReader1 = new StreamReader(M1);
                        p_Error = e.p_Error;
                        XElement list1 = XDocument.Load(streamReader1).Root;
                        // Walks result tables Ldtbl0 to Ldtbl2 by element name, but only table 0,
                        // the firm list, is bound. Each row needs STR1 and STR2 child elements. A
                        // missing one makes .Value throw, and the whole load is then logged and
                        // abandoned.
                        for (int xlp1 = 0; xlp1 <= 2; xlp1++)
                        {
                            string lp = "Ldtbl" + xlp1;
                            if (list1.Elements(lp) != null)
                            {
                                List<tblbrk> loBID = (from xmldata in list1.Descendants(lp)
                                                      select new tblbrk
                                                      {
                                                          Str1 = xmldata.Element("STR1").Value,
                                                          Str2 = xmldata.Element("STR2").Value
                                                      }).ToList<tblbrk>();
                                if (xlp1 == 0)
                                {
                                    // The firm code is displayed and the firm name is the value
                                    // member. The loop preselects the current company's firm. If
                                    // several rows match, the last one wins; if none does, nothing
                                    // is selected and RefreshClick asks for a firm.
                                    cboFirmSelection.ItemsSource = loBID;
                                    this.cboFirmSelection.DisplayMember = "Str1";
                                    this.cboFirmSelection.ValueMember = "Str2";
                                    for (int xlp2 = 0; xlp2 <= loBID.Count - 1; xlp2++)
                                    {
                                        if (loBID[xlp2].Str1.ToString() == CurrentCompany.Firmnumber)
                                        {
                                            cboFirmSelection.SelectedIndex = xlp2;
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }
            }
            catch (Exception lxErr)
            {
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region loWebSrv_LD_DatatableCompleted
        /// <summary>
        /// Shared completion handler for every LD_DatatableAsync call, told apart by UserState.
        /// "FirmSelection" rebinds the firm combo, "Firm" rebuilds the product list and "Branch"
        /// the branch list. Unlike the data-set handler, it stays attached, because each firm
        /// change sends two calls through it. Every path except the "01~" early return ends by
        /// hiding the zonal grid's loading panel and re-enabling the inputs, the catch block
        /// included.
        /// </summary>
        private void loWebSrv_LD_DatatableCompleted(object sender, FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs e)
        {
            try
            {
                // Same success test as the firm-list handler: a "99" prefix on p_Error, then a
                // ZipName starting with "01~" is a server message to show. A null Result shows
                // p_Error instead.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string p_File = e.Result.ZipName;
                        if (p_File.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(p_File);
                            return;
                        }
                        MemoryStream M1 = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        StreamReader streamReader1 = new StreamReader(M1);
                        XDocument doc = XDocument.Load(streamReader1);
                        List<tblbrk> loBID = null;
                        // Only elements named Ldtbl are read, and each one becomes a tblbrk
                        // carrying its STR1 and STR2 values.
                        loBID = (from xmldata in doc.Root.Descendants("Ldtbl")
                                 select new tblbrk
                                 {
                                     Str1 = xmldata.Element("STR1").Value,
                                     Str2 = xmldata.Element("STR2").Value
                                 }).ToList<tblbrk>();

                        if (e.UserState.Equals("FirmSelection"))
                        {
                            cboFirmSelection.ItemsSource = loBID;
                            this.cboFirmSelection.DisplayMember = "Str1";
                            this.cboFirmSelection.ValueMember = "Str2";
                            for (int xlp2 = 0; xlp2 <= loBID.Count - 1; xlp2++)
                            {
                                if (loBID[xlp2].Str1.ToString() == CurrentCompany.Firmnumber)
                                {
                                    cboFirmSelection.SelectedIndex = xlp2;
                                }
                            }
                        }
                        else if (e.UserState.Equals("Firm"))
                        {
                            // Product rows carry the description in STR1 and the code in STR2. The
                            // code goes through Convert.ToInt32, so a non-numeric code throws
                            // before the combo is rebound. All products are selected again after
                            // each firm change, which resets the product filter to empty.
                            picsPro = new List<GetProductMaster>();
                            foreach (tblbrk s in loBID)
                            {
                                picsPro.Add(new GetProductMaster { NPRODUCTCODE = Convert.ToInt32(s.Str2), CPRODUCTDESCRIPTION = s.Str1 });
                            }
                            cboProduct.ItemsSource = picsPro;
                            cboProduct.SelectAllItems();

                        }
                        else if (e.UserState.Equals("Branch"))
                        {
                            // Branch rows carry the code in STR1 and the name in STR2. The branch
                            // list is fully selected again, so the branch filter also resets to
                            // empty after every firm change.
                            picsBr = new List<GetBranchMaster>();
                            foreach (tblbrk w in loBID)
                            {
                                picsBr.Add(new GetBranchMaster { BRANCHCODE = w.Str1, BRANCHNAME = w.Str2 });
                            }
                            cboBranch.ItemsSource = "";
                            cboBranch.ItemsSource = picsBr;
                            cboBranch.SelectAllItems();
                        }
                    }
                    else
                    {
                        MessageHelper.Show(e.p_Error);
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }
                // Reached after any of the three tag cases and after the error messages. It hides
                // the zonal grid's loading panel and unlocks the inputs, whatever the outcome.
                this.grdRobrokmth.ShowLoadingPanel = false;
                EnableDisable(true);
            }
            catch (Exception lxErr)
            {
                this.grdRobrokmth.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Row type for every SQL lookup in this screen: the handlers copy the STR1 and STR2 XML
        /// elements into Str1 and Str2, and the firm combo binds to those properties by name, so
        /// renaming one breaks that binding and the casts in RefreshClick and the firm change
        /// handler.
        /// </summary>
        public class tblbrk
        {
            private String mcStr1;
            public String Str1
            {
                get { return mcStr1; }
                set { mcStr1 = value; }
            }
            private String mcStr2;
            public String Str2
            {
                get { return mcStr2; }
                set { mcStr2 = value; }
            }
            private String mcStr3;
            public String Str3
            {
                get { return mcStr3; }
                set { mcStr3 = value; }
            }
        }

        #endregion loWebSrv_LD_DatatableCompleted

        #region FambreakupbrokmthCompleted
        /// <summary>
        /// Binds the hierarchy month-breakup grid. Unhooking happens before the try, so a failure
        /// cannot leave the handler attached. lRefreshedClicked is cleared and the inputs unlocked
        /// at once, whatever the outcome. With rows, Excel is enabled and the criteria panel
        /// collapses; with zero rows, a message appears and Excel is disabled again. All four
        /// handlers run this sequence, so the Excel button ends in the state set by whichever
        /// report completes last.
        /// </summary>
        private void loWeb_FambreakupbrokmthCompleted(object sender, FenraTo.MISReportProxy.FambreakupbrokmthCompletedEventArgs e)
        {
            this.loWeb.FambreakupbrokmthCompleted -= new EventHandler<FenraTo.MISReportProxy.FambreakupbrokmthCompletedEventArgs>(loWeb_FambreakupbrokmthCompleted);
            lRefreshedClicked = false;
            EnableDisable(true);
            try
            {
                FillFambreakupbrokmth = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out FillFambreakupbrokmth, true))
                    {
                        BtnEnableDisable(true, true);
                        this.IsLoading = false;

                        if (FillFambreakupbrokmth.Count == 0)
                        {
                            MessageHelper.Show("Heirarcy Month Breakup Data does not exist for Criteria Specified");
                            BtnEnableDisable(true, false);
                            return;
                        }

                        // Band headers are rewritten by column index from the threshold boxes'
                        // display text, two per band, FO then REM. With thresholds 100 to 600,
                        // column 8 reads "FO First Total Brokerage <=100" and column 20 reads "FO
                        // Other Total Brokerage >600". The indexes follow the column order
                        // declared in the layout, so inserting a column there shifts these headers
                        // onto the wrong columns.
                        grdFambreakupbrokmth.Columns[8].Header = "FO First Total Brokerage <=" + ntxtBrokLessThan1.DisplayText; ;
                        grdFambreakupbrokmth.Columns[9].Header = "REM First Total Brokerage <=" + ntxtBrokLessThan1.DisplayText; ;

                        grdFambreakupbrokmth.Columns[10].Header = "FO Second Total Brokerage <=" + ntxtBrokLessThan2.DisplayText;
                        grdFambreakupbrokmth.Columns[11].Header = "REM Second Total Brokerage <=" + ntxtBrokLessThan2.DisplayText;

                        grdFambreakupbrokmth.Columns[12].Header = "FO Third Total Brokerage <=" + ntxtBrokLessThan3.DisplayText; ;
                        grdFambreakupbrokmth.Columns[13].Header = "REM Third Total Brokerage <=" + ntxtBrokLessThan3.DisplayText; ;

                        grdFambreakupbrokmth.Columns[14].Header = "FO Fourth Total Brokerage <=" + ntxtBrokLessThan4.DisplayText; ;
                        grdFambreakupbrokmth.Columns[15].Header = "REM Fourth Total Brokerage <=" + ntxtBrokLessThan4.DisplayText; ;

                        grdFambreakupbrokmth.Columns[16].Header = "FO Fifth Total Brokerage <=" + ntxtBrokLessThan5.DisplayText; ;
                        grdFambreakupbrokmth.Columns[17].Header = "REM Fifth Total Brokerage <=" + ntxtBrokLessThan5.DisplayText; ;

                        grdFambreakupbrokmth.Columns[18].Header = "FO Sixth Total Brokerage <=" + ntxtBrokLessThan6.DisplayText; ;
                        grdFambreakupbrokmth.Columns[19].Header = "REM Sixth Total Brokerage <=" + ntxtBrokLessThan6.DisplayText; ;

                        grdFambreakupbrokmth.Columns[20].Header = "FO Other Total Brokerage >" + ntxtBrokLessThan6.DisplayText; ;
                        grdFambreakupbrokmth.Columns[21].Header = "REM Other Total Brokerage >" + ntxtBrokLessThan6.DisplayText;

                        // The criteria panel collapses only when data arrives, so an empty or
                        // failed result leaves it open for another try.
                        grdFambreakupbrokmth.ItemsSource = FillFambreakupbrokmth;
                        lyoutTop.IsCollapsed = true;
                    }
                    else
                    {
                        this.IsLoading = false;
                        EnableDisable(true);
                        BtnEnableDisable(true, false);
                    }
                }
                else
                {
                    this.IsLoading = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }
                this.IsLoading = false;
            }
            catch (Exception lxErr)
            {
                this.grdRobrokmth.ShowLoadingPanel = false;
                this.grdFambrokmth.ShowLoadingPanel = false;
                this.grdFamilycrossmonth.ShowLoadingPanel = false;
                this.IsLoading = false;
                EnableDisable(true);
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion FambreakupbrokmthCompleted

        #region FamilycrossmonthCompleted
        /// <summary>
        /// Follows the same sequence as the other report handlers, but the payload is a container
        /// list whose first element holds the compressed cross-month rows, unpacked with a second
        /// DeCompressor.Execute. An empty container list makes index 0 throw. The catch logs it
        /// after resetting the loading panels and the inputs.
        /// </summary>
        private void loWeb_FamilycrossmonthCompleted(object sender, FenraTo.MISReportProxy.FamilycrossmonthCompletedEventArgs e)
        {
            this.loWeb.FamilycrossmonthCompleted -= new EventHandler<FenraTo.MISReportProxy.FamilycrossmonthCompletedEventArgs>(loWeb_FamilycrossmonthCompleted);
            lRefreshedClicked = false;
            EnableDisable(true);
            try
            {
                FillFamilycrossmonth = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out FillFamilycrossmonth, true))
                    {
                        BtnEnableDisable(true, true);
                        grdFamilycrossmonth.ShowLoadingPanel = false;
                        FillFamilycrossmonth1 = DeCompressor.Execute<List<Familycrossmonth>>(FillFamilycrossmonth[0].ListItem);

                        if (FillFamilycrossmonth1.Count == 0)
                        {
                            MessageHelper.Show("Cross Month Data does not exist for Criteria Specified");
                            BtnEnableDisable(true, false);
                            return;
                        }

                        grdFamilycrossmonth.ItemsSource = FillFamilycrossmonth1;
                        lyoutTop.IsCollapsed = true;
                    }
                    else
                    {
                        grdFamilycrossmonth.ShowLoadingPanel = false;
                        EnableDisable(true);
                        BtnEnableDisable(true, false);
                    }
                }
                else
                {
                    grdFamilycrossmonth.ShowLoadingPanel = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }
                grdFamilycrossmonth.ShowLoadingPanel = false;
            }
            catch (Exception lxErr)
            {
                this.grdRobrokmth.ShowLoadingPanel = false;
                this.grdFambrokmth.ShowLoadingPanel = false;
                this.grdFamilycrossmonth.ShowLoadingPanel = false;
                this.IsLoading = false;
                EnableDisable(true);
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion FamilycrossmonthCompleted

        #region RobrokmthCompleted

        /// <summary>
        /// Binds the zonal summary grid with the common sequence: unhook, clear the refresh flag,
        /// unlock the inputs, then enable Excel and collapse the criteria panel only when rows
        /// arrive. An empty list shows the "Zonal Summary" message and leaves Excel off.
        /// </summary>
        private void loWeb_RobrokmthCompleted(object sender, FenraTo.MISReportProxy.RobrokmthCompletedEventArgs e)
        {
            this.loWeb.RobrokmthCompleted -= new EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs>(loWeb_RobrokmthCompleted);
            lRefreshedClicked = false;
            EnableDisable(true);
            try
            {
                FillRobrokmth = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out FillRobrokmth, true))
                    {
                        BtnEnableDisable(true, true);
                        grdRobrokmth.ShowLoadingPanel = false;

                        if (FillRobrokmth.Count == 0)
                        {
                            MessageHelper.Show("Zonal Summary Data does not exist for Criteria Specified");
                            BtnEnableDisable(true, false);
                            return;
                        }

                        grdRobrokmth.ItemsSource = FillRobrokmth;
                        lyoutTop.IsCollapsed = true;
                    }
                    else
                    {
                        grdRobrokmth.ShowLoadingPanel = false;
                        EnableDisable(true);
                        BtnEnableDisable(true, false);
                    }
                }
                else
                {
                    grdRobrokmth.ShowLoadingPanel = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }
                grdRobrokmth.ShowLoadingPanel = false;
            }
            catch (Exception lxErr)
            {
                this.grdRobrokmth.ShowLoadingPanel = false;
                this.grdFambrokmth.ShowLoadingPanel = false;
                this.grdFamilycrossmonth.ShowLoadingPanel = false;
                this.IsLoading = false;
                EnableDisable(true);
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion RobrokmthCompleted

        #region FambrokmthCompleted
        /// <summary>
        /// Binds the month-breakup grid. Its band headers sit at columns 1 to 14: the same seven
        /// FO/REM pairs as the hierarchy grid, but starting at column 1 instead of column 8. The
        /// last pair uses "&gt;" with the sixth threshold, naming everything above the top band.
        /// </summary>
        private void loWeb_FambrokmthCompleted(object sender, FenraTo.MISReportProxy.FambrokmthCompletedEventArgs e)
        {
            this.loWeb.FambrokmthCompleted -= new EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs>(loWeb_FambrokmthCompleted);
            lRefreshedClicked = false;
            EnableDisable(true);
            try
            {
                FillFambrokmth = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out FillFambrokmth, true))
                    {
                        BtnEnableDisable(true, true);
                        grdFambrokmth.ShowLoadingPanel = false;

                        if (FillFambrokmth.Count == 0)
                        {
                            MessageHelper.Show("Month Breakup Data does not exist for Criteria Specified");
                            BtnEnableDisable(true, false);
                            return;
                        }

                        grdFambrokmth.Columns[1].Header = "FO First Total Brokerage <=" + ntxtBrokLessThan1.DisplayText; ;
                        grdFambrokmth.Columns[2].Header = "REM First Total Brokerage <=" + ntxtBrokLessThan1.DisplayText; ;

                        grdFambrokmth.Columns[3].Header = "FO Second Total Brokerage <=" + ntxtBrokLessThan2.DisplayText;
                        grdFambrokmth.Columns[4].Header = "REM Second Total Brokerage <=" + ntxtBrokLessThan2.DisplayText;

                        grdFambrokmth.Columns[5].Header = "FO Third Total Brokerage <=" + ntxtBrokLessThan3.DisplayText; ;
                        grdFambrokmth.Columns[6].Header = "REM Third Total Brokerage <=" + ntxtBrokLessThan3.DisplayText; ;

                        grdFambrokmth.Columns[7].Header = "FO Fourth Total Brokerage <=" + ntxtBrokLessThan4.DisplayText; ;
                        grdFambrokmth.Columns[8].Header = "REM Fourth Total Brokerage <=" + ntxtBrokLessThan4.DisplayText; ;

                        grdFambrokmth.Columns[9].Header = "FO Fifth Total Brokerage <=" + ntxtBrokLessThan5.DisplayText; ;
                        grdFambrokmth.Columns[10].Header = "REM Fifth Total Brokerage <=" + ntxtBrokLessThan5.DisplayText; ;

                        grdFambrokmth.Columns[11].Header = "FO Sixth Total Brokerage <=" + ntxtBrokLessThan6.DisplayText; ;
                        grdFambrokmth.Columns[12].Header = "REM Sixth Total Brokerage <=" + ntxtBrokLessThan6.DisplayText; ;

                        grdFambrokmth.Columns[13].Header = "FO Other Total Brokerage >" + ntxtBrokLessThan6.DisplayText; ;
                        grdFambrokmth.Columns[14].Header = "REM Other Total Brokerage >" + ntxtBrokLessThan6.DisplayText;

                        grdFambrokmth.ItemsSource = FillFambrokmth;
                        lyoutTop.IsCollapsed = true;
                    }
                    else
                    {
                        grdFambrokmth.ShowLoadingPanel = false;
                        EnableDisable(true);
                        BtnEnableDisable(true, false);
                    }
                }
                else
                {
                    grdFambrokmth.ShowLoadingPanel = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }
                grdFambrokmth.ShowLoadingPanel = false;
            }
            catch (Exception lxErr)
            {
                this.grdRobrokmth.ShowLoadingPanel = false;
                this.grdFambrokmth.ShowLoadingPanel = false;
                this.grdFamilycrossmonth.ShowLoadingPanel = false;
                this.IsLoading = false;
                EnableDisable(true);
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion FambrokmthCompleted

        #region Five CLicks Related
        /// <summary>
        /// Gives navCrud the actions for its Refresh, Excel and Info buttons, and each delegate
        /// returns true. Refresh always runs with "Screen", which clears all four grids before any
        /// validation.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {

                RefreshClick("Screen");
                return true;
            };

            navCrud.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };

            navCrud.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Only sets ShowShortcutKeyInfo; the Info button has no other effect in this screen.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #region ShortCutBind
        /// <summary>
        /// Shortcutkey Info to show for Modules
        /// </summary>
        private void ShortCutBind()
        {
            // Two rows describe Alt+X for Excel and Alt+R for Refresh. The list is only passed to
            // ShortcutKeyInfo.FillGrid for display.
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

        }
        #endregion
        /// <summary>
        /// The first flag drives Refresh and the second drives Excel. It is called with (false,
        /// false) while reports load, (true, true) when a report returns rows and (true, false)
        /// otherwise.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Excel)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Refresh, Refresh);
                navCrud.EnableButton(ButtonType.Excel, Excel);
            }
            catch (Exception lxErr)
            {
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private static bool ValidateDate2(string DateString)
        {
            try
            {
                string[] date = DateString.Split(new string[] { "/" }, StringSplitOptions.None);
                if (date.GetUpperBound(0) == 2)
                {
                    DateTime TestDate = new DateTime(Convert.ToInt32(date[2]), Convert.ToInt32(date[0]), Convert.ToInt32(date[1]));
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception lxErr)
            {
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Validates the criteria in a fixed order and returns at the first failure with a message
        /// focused on the offending control: firm, dates, period bounds, firm again, product,
        /// branch, then brokerage thresholds. Only when every check passes does it lock the inputs,
        /// show the loading panels and start four report calls on a new report client. The zonal
        /// and cross-month calls get the option flag; the two breakup calls get the six thresholds
        /// instead.
        /// </summary>
        private void RefreshClick(string p_Opt)
        {
            try
            {
                // Filters are reset at entry, so nothing from an earlier refresh reaches this one,
                // even if validation stops partway.
                tcFirmFilter = string.Empty;
                tcProdFilter = string.Empty;
                tcBranchFilter = string.Empty;
                int lnOption = 0;
                double lnBrokLessThan1 = 0, lnBrokLessThan2 = 0, lnBrokLessThan3 = 0, lnBrokLessThan4 = 0, lnBrokLessThan5 = 0, lnBrokLessThan6 = 0;

                if (p_Opt == "Screen")
                {
                    // Grids are cleared before validation, so a failed validation still leaves
                    // them empty, and ExcelClick then skips them because their ItemsSource is
                    // null.
                    grdRobrokmth.ItemsSource = null;
                    grdFambrokmth.ItemsSource = null;
                    grdFamilycrossmonth.ItemsSource = null;
                    grdFambreakupbrokmth.ItemsSource = null;
                }

                lRefreshedClicked = false;

                #region Firm Validation
                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm Number to Retrieve Data", "", cboFirmSelection);
                    return;
                }

                #endregion

                #region PeriodFrom/To DATE Validation

                if (dtpStartDate.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("Start Date Cannot be Empty", "", dtpStartDate);
                    return;
                }

                if (dtpEndDate.Text.ToString().Trim() == string.Empty)
                {
                    MessageHelper.Show("End Date Cannot be Empty", "", dtpEndDate);
                    return;
                }

                // Dates are compared as DateTime values, so equal start and end dates pass and
                // give a one-day range.
                if (Convert.ToDateTime(dtpEndDate.EditValue) < Convert.ToDateTime(dtpStartDate.EditValue))
                {
                    MessageHelper.Show("End Date Cannot be Less then Start Date", "", dtpEndDate);
                    return;
                }

                // When a company period exists, the chosen range must lie inside it. Both bounds
                // are inclusive, because only a start before the period start or an end after the
                // period end shows the message.
                if (CurrentCompany.Startdate != null)
                {
                    string lctemp = "";
                    lctemp = " From Date/To Date Should be in the Range ( " + CurrentCompany.Startdate.ToString() + " - " + CurrentCompany.Enddate.ToString() + " ) ";
                    if (Convert.ToDateTime(dtpStartDate.EditValue) < DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                    {
                        MessageHelper.Show(lctemp, "", dtpStartDate);
                        return;
                    }
                    else if (Convert.ToDateTime(dtpEndDate.EditValue) > DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                    {
                        MessageHelper.Show(lctemp, "", dtpStartDate);
                        return;
                    }
                }


                #endregion

                #region FIRM Selection CHECK and Retrieve Selected ITEMS

                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm number to Retrieve Data", "", cboFirmSelection);
                    return;
                }

                // Firm codes are joined with commas and the trailing comma is dropped, so firms 01
                // and 02 give "01,02".
                for (int inbr = 0; inbr <= cboFirmSelection.SelectedItems.Count - 1; inbr++)
                {
                    tcFirmFilter = tcFirmFilter + (cboFirmSelection.SelectedItems[inbr] as tblbrk).Str1.ToString().Trim() + ",";
                }

                if (tcFirmFilter.Length > 2)
                    tcFirmFilter = tcFirmFilter.Substring(0, tcFirmFilter.Length - 1);

                #endregion

                #region Product Selection CHECK and Retrieve Selected ITEMS

                if (cboProduct.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Product to Retrieve Data", "", cboProduct);
                    return;
                }

                // When every product is selected, the loop stops on its first pass and sends an
                // empty filter. Otherwise the codes are joined, so codes 10 and 20 out of five
                // products give "10,20" once the trailing comma is cut. The test compares counts
                // only, against the combo's current item list.
                IList Listcboi = (IList)cboProduct.ItemsSource;
                for (int inbr = 0; inbr <= cboProduct.SelectedItems.Count - 1; inbr++)
                {
                    if (Listcboi.Count == cboProduct.SelectedItems.Count)
                    {
                        tcProdFilter = "";
                        break;
                    }
                    tcProdFilter = tcProdFilter + (cboProduct.SelectedItems[inbr] as GetProductMaster).NPRODUCTCODE.ToString().Trim() + ",";
                }

                if (tcProdFilter.Length >= 2)
                    tcProdFilter = tcProdFilter.Substring(0, tcProdFilter.Length - 1);

                #endregion

                #region Branch Selection CHECK and Retrieve Selected ITEMS

                if (cboBranch.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Branch to Retrieve Data", "", cboBranch);
                    return;
                }

                // Branches use the same all-selected rule: a full selection gives an empty filter,
                // and a partial one gives a comma list of branch codes.
                IList cboList = (IList)cboBranch.ItemsSource;
                for (int inbr = 0; inbr <= cboBranch.SelectedItems.Count - 1; inbr++)
                {
                    if (cboList.Count == cboBranch.SelectedItems.Count)
                    {
                        tcBranchFilter = "";
                        break;
                    }
                    tcBranchFilter = tcBranchFilter + (cboBranch.SelectedItems[inbr] as GetBranchMaster).BRANCHCODE.ToString().Trim() + ",";
                }

                if (tcBranchFilter.Length > 2)
                    tcBranchFilter = tcBranchFilter.Substring(0, tcBranchFilter.Length - 1);

                #endregion


                // Both dates are rebuilt from the pickers' display text, passed through
                // Helper.year4Dig and parsed as dd/MM/yyyy. These DateTime values, not EditValue,
                // are what the service receives.
                DateTime lcDateperiod1 = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime lcDateperiod2 = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Public text form of the range, built from the first ten characters of each
                // EditValue's string form.
                lcFromToDate = "From " + dtpStartDate.EditValue.ToString().Substring(0, 10) + " To Date " + dtpEndDate.EditValue.ToString().Substring(0, 10);

                #region Option Check and Display Firm

                // The option checkbox becomes 1 or 0, and the value goes only to the zonal and
                // cross-month calls.
                if (nchkInclstkprice.IsChecked == true)
                {
                    lnOption = 1;
                }
                else
                {
                    lnOption = 0;
                }

                #endregion

                #region Brokerage Validation

                // Blank boxes count as zero. Each threshold must exceed the one before, which is
                // checked after the per-box checks. This means boxes two to six must all be filled
                // with strictly rising values, and only the first may be blank. With 100, 200,
                // 300, 400, 500 and 600 every check passes. Leaving the third blank makes it 0,
                // and 0 <= 200 stops at the third-brokerage message.
                if ((ntxtBrokLessThan1.DisplayText == "") &&
                    (ntxtBrokLessThan2.DisplayText == "") &&
                    (ntxtBrokLessThan3.DisplayText == "") &&
                    (ntxtBrokLessThan4.DisplayText == "") &&
                    (ntxtBrokLessThan5.DisplayText == "") &&
                    (ntxtBrokLessThan6.DisplayText == ""))
                {
                    MessageHelper.Show("All Parameters of Brokerage cannot be kept Zero", "", ntxtBrokLessThan1);
                    return;
                }

                if (ntxtBrokLessThan1.DisplayText != "")
                {
                    lnBrokLessThan1 = Convert.ToDouble(ntxtBrokLessThan1.Text);
                    if (lnBrokLessThan1 <= 0)
                    {
                        MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan1);
                        return;
                    }
                }
                else
                {
                    lnBrokLessThan1 = 0;
                }

                if (ntxtBrokLessThan2.DisplayText != "")
                {
                    lnBrokLessThan2 = Convert.ToDouble(ntxtBrokLessThan2.Text);
                    if (lnBrokLessThan2 <= 0)
                    {
                        MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan2);
                        return;
                    }
                    if (ntxtBrokLessThan1.DisplayText != "")
                    {
                        lnBrokLessThan1 = Convert.ToDouble(ntxtBrokLessThan1.Text);
                    }
                }
                else
                {
                    lnBrokLessThan2 = 0;
                }

                if (ntxtBrokLessThan3.DisplayText != "")
                {
                    lnBrokLessThan3 = Convert.ToDouble(ntxtBrokLessThan3.Text);
                    if (lnBrokLessThan3 <= 0)
                    {
                        MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan3);
                        return;
                    }
                }
                else
                {
                    lnBrokLessThan3 = 0;
                }


                if (ntxtBrokLessThan4.DisplayText != "")
                {
                    lnBrokLessThan4 = Convert.ToDouble(ntxtBrokLessThan4.Text);
                    if (lnBrokLessThan4 <= 0)
                    {
                        MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan4);
                        return;
                    }
                }
                else
                {
                    lnBrokLessThan4 = 0;
                }


                if (ntxtBrokLessThan5.DisplayText != "")
                {
                    lnBrokLessThan5 = Convert.ToDouble(ntxtBrokLessThan5.Text);
                    if (lnBrokLessThan5 <= 0)
                    {
                        MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan5);
                        return;
                    }
                }
                else
                {
                    lnBrokLessThan5 = 0;
                }

                if (ntxtBrokLessThan6.DisplayText != "")
                {
                    lnBrokLessThan6 = Convert.ToDouble(ntxtBrokLessThan6.Text);
                    if (lnBrokLessThan6 <= 0)
                    {
                        MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan6);
                        return;
                    }
                }
                else
                {
                    lnBrokLessThan6 = 0;
                }

                // Comparisons are strict, so equal neighbours such as 200 and 200 fail just like
                // descending ones.
                if (lnBrokLessThan2 <= lnBrokLessThan1)
                {
                    MessageHelper.Show("Second Brokerage cannot be Less Than or Equal to First Brokerage", "", ntxtBrokLessThan2);
                    return;
                }

                if (lnBrokLessThan3 <= lnBrokLessThan2)
                {
                    MessageHelper.Show("Third Brokerage cannot be Less Than or Equal to Second Brokerage", "", ntxtBrokLessThan3);
                    return;
                }

                if (lnBrokLessThan4 <= lnBrokLessThan3)
                {
                    MessageHelper.Show("Fourth Brokerage cannot be Less Than or Equal to Third Brokerage", "", ntxtBrokLessThan4);
                    return;
                }

                if (lnBrokLessThan5 <= lnBrokLessThan4)
                {
                    MessageHelper.Show("Fifth Brokerage cannot be Less Than or Equal to Fourth Brokerage", "", ntxtBrokLessThan5);
                    return;
                }

                if (lnBrokLessThan6 <= lnBrokLessThan5)
                {
                    MessageHelper.Show("Sixth Brokerage cannot be Less Than or Equal to Fifth Brokerage", "", ntxtBrokLessThan6);
                    return;
                }

                #endregion

                // From here the screen is busy: both toolbar buttons are off, three grids show
                // loading panels, the inputs are locked, and lRefreshedClicked is true, so
                // ExcelClick is ignored until a handler clears it.
                BtnEnableDisable(false, false);
                grdRobrokmth.ShowLoadingPanel = true;
                grdFambrokmth.ShowLoadingPanel = true;
                grdFamilycrossmonth.ShowLoadingPanel = true;


                this.IsLoading = true;
                EnableDisable(false);

                lRefreshedClicked = true;

                // A new client per refresh means each handler is attached exactly once per run,
                // and each handler unhooks itself when it fires. The four calls run concurrently
                // and can complete in any order, each binding only its own grid.
                loWeb = ServiceFactory.CreateMISReportsClient();
                loWeb.RobrokmthCompleted += new EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs>(loWeb_RobrokmthCompleted);
                loWeb.RobrokmthAsync(tcFirmFilter, lcDateperiod1, lcDateperiod2, tcBranchFilter, tcProdFilter, lnOption);

                loWeb.FambrokmthCompleted += new EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs>(loWeb_FambrokmthCompleted);
                loWeb.FambrokmthAsync(tcFirmFilter, lcDateperiod1, lcDateperiod2, tcBranchFilter, tcProdFilter, lnBrokLessThan1, lnBrokLessThan2, lnBrokLessThan3, lnBrokLessThan4, lnBrokLessThan5, lnBrokLessThan6);

                loWeb.FamilycrossmonthCompleted += new EventHandler<FenraTo.MISReportProxy.FamilycrossmonthCompletedEventArgs>(loWeb_FamilycrossmonthCompleted);
                loWeb.FamilycrossmonthAsync(tcFirmFilter, lcDateperiod1, lcDateperiod2, tcBranchFilter, tcProdFilter, lnOption);

                loWeb.FambreakupbrokmthCompleted += new EventHandler<FenraTo.MISReportProxy.FambreakupbrokmthCompletedEventArgs>(loWeb_FambreakupbrokmthCompleted);
                loWeb.FambreakupbrokmthAsync(tcFirmFilter, lcDateperiod1, lcDateperiod2, tcBranchFilter, tcProdFilter, lnBrokLessThan1, lnBrokLessThan2, lnBrokLessThan3, lnBrokLessThan4, lnBrokLessThan5, lnBrokLessThan6);
            }
            catch (Exception lxErr)
            {
                // Hides the three loading panels and clears IsLoading before logging a failure
                // raised while building or sending the calls.
                this.grdRobrokmth.ShowLoadingPanel = false;
                this.grdFambrokmth.ShowLoadingPanel = false;
                this.grdFamilycrossmonth.ShowLoadingPanel = false;
                this.IsLoading = false;
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ExcelClick

        /// <summary>
        /// Runs only when no refresh is pending; otherwise the click does nothing. After the user
        /// confirms, it records the export through the add-on service without waiting for that
        /// call. It then collects each grid that currently has data, in zonal, month, cross-month
        /// and hierarchy order, each with a fixed sheet name, and exports them to one workbook. The
        /// wait cursor covers the export call.
        /// </summary>
        private void ExcelClick()
        {
            if (!lRefreshedClicked)
            {
                ConfirmationWindow loConfirm = new ConfirmationWindow("Would you Wish To Download the Excel file ?", "Confirmation Window");
                loConfirm.WorkDone += (bool paraFlag) =>
                {
                    if (paraFlag)
                    {
                        this.Cursor = Cursors.Wait;
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                        mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Franchisee MIS Report - Excel Click", 2069);

                        ListGrid = new List<GridControl>();
                        ListsheetNames = new List<string>();

                        if (grdRobrokmth.ItemsSource != null)
                        {
                            ListGrid.Add(grdRobrokmth);
                            ListsheetNames.Add("ZonalSumm");
                        }
                        if (grdFambrokmth.ItemsSource != null)
                        {
                            ListGrid.Add(grdFambrokmth);
                            ListsheetNames.Add("MonthBreakup");
                        }
                        if (grdFamilycrossmonth.ItemsSource != null)
                        {
                            ListGrid.Add(grdFamilycrossmonth);
                            ListsheetNames.Add("CrossMonth");
                        }
                        if (grdFambreakupbrokmth.ItemsSource != null)
                        {
                            ListGrid.Add(grdFambreakupbrokmth);
                            ListsheetNames.Add("HeirarchyBreakup");
                        }
                        // The header line carries the financial year, the firm and product combo
                        // text, the displayed date range and the option flag as Yes or No.
                        sRepHdr = "FRANCHISEE MIS REPORT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "| Firm Number : " + cboFirmSelection.Text + " Product Description : " + cboProduct.Text + " Date From : " + dtpStartDate.DisplayText + " To: " + dtpEndDate.DisplayText + " Option on/Price + Premium " + (nchkInclstkprice.IsChecked == true ? "Yes" : "No");

                        // A non-blank string returned by the export is shown under the "Excel"
                        // caption; a blank one shows nothing.
                        lcStr = ExportToExcel.ExportDataGrids(ListGrid, "FranchiseeMISRpt", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                        if (!string.IsNullOrWhiteSpace(lcStr))
                        {
                            MessageHelper.Show(lcStr, "Excel");
                        }
                        this.Cursor = Cursors.Arrow;
                    }
                };
                loConfirm.Show();
            }
        }
        /// <summary>
        /// Locks or unlocks every criteria input together, with true meaning unlocked. The toolbar
        /// buttons are not touched here; BtnEnableDisable handles them.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            cboFirmSelection.IsEnabled = p_Opt;
            cboProduct.IsEnabled = p_Opt;
            cboBranch.IsEnabled = p_Opt;
            dtpStartDate.IsEnabled = p_Opt;
            dtpEndDate.IsEnabled = p_Opt;
            nchkInclstkprice.IsEnabled = p_Opt;
            ntxtBrokLessThan1.IsEnabled = p_Opt;
            ntxtBrokLessThan2.IsEnabled = p_Opt;
            ntxtBrokLessThan3.IsEnabled = p_Opt;
            ntxtBrokLessThan4.IsEnabled = p_Opt;
            ntxtBrokLessThan5.IsEnabled = p_Opt;
            ntxtBrokLessThan6.IsEnabled = p_Opt;

        }

        #endregion

        #region cboFirmSelection_SelectedIndexChanged
        /// <summary>
        /// Doubles every single quote so that a value embedded in a quoted SQL literal keeps its
        /// quotes, so ab'c becomes ab''c. A null value gives an empty string through
        /// Convert.ToString.
        /// </summary>
        private static string SqlText(object value)
        {
            return Convert.ToString(value).Replace("'", "''");
        }

        /// <summary>
        /// Reloads the product and branch combos for the firms now selected. The selected codes are
        /// joined by commas and quote-doubled, and each comma is replaced with an OR comparison, so
        /// firms 01 and 02 give " (tblProduct.cfirmnumber='01' Or tblProduct.cfirmnumber='02') ".
        /// With no firm selected, both queries fall back to the current company's firm. The two
        /// calls share one completion handler and are told apart by the "Firm" and "Branch" tags.
        /// </summary>
        private void cboFirmSelection_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                lcSql = string.Empty;

                lcFirmSelected = string.Empty;
                lcProductFirmFilter = string.Empty;
                lcBranchFirmFilter = string.Empty;

                for (int lxRow = 0; lxRow <= cboFirmSelection.SelectedItems.Count - 1; lxRow++)
                {
                    lcFirmSelected = lcFirmSelected + (cboFirmSelection.SelectedItems[lxRow] as tblbrk).Str1.ToString().Trim() + ",";
                }

                // The trailing comma must go before commas become OR comparisons; otherwise the
                // clause would end with a comparison against an empty code.
                if (lcFirmSelected.Length > 2)
                    lcFirmSelected = lcFirmSelected.Substring(0, lcFirmSelected.Length - 1);
                if (lcFirmSelected.Trim() != string.Empty)
                {
                    lcProductFirmFilter = lcProductFirmFilter + " (tblProduct.cfirmnumber='" + SqlText(lcFirmSelected).Replace(",", @"' Or tblProduct.cfirmnumber='") + "') ";
                    lcBranchFirmFilter = lcBranchFirmFilter + " (Branch.Firmnumber='" + SqlText(lcFirmSelected).Replace(",", @"' Or Branch.Firmnumber='") + "') ";
                }

                if ((lcProductFirmFilter.Trim() == string.Empty))
                {
                    lcSql = "Select Distinct tblproduct.cProductdescription as STR1, tblproduct.nProductcode as STR2 from tblproduct where cFirmnumber='" + SqlText(CurrentCompany.Firmnumber) + "' Order by nProductcode";
                }
                else
                {
                    // Across several firms the same product code can appear more than once, so
                    // rows are grouped by code and Max picks one description. The single-firm
                    // fallback uses Distinct instead.
                    lcSql = "Select Max(tblproduct.cProductdescription) as STR1, tblproduct.nProductcode as STR2 from tblproduct where " + lcProductFirmFilter + "  Group by tblproduct.nProductcode Order by nProductcode";
                }

                // Removing before adding keeps exactly one subscription however often the firm
                // selection changes, since this handler never unhooks itself.
                loWebSrv.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                loWebSrv.LD_DatatableCompleted += new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                loWebSrv.LD_DatatableAsync(Encoding.Unicode.GetBytes(lcSql), p_Error, "Firm");

                lcSql = "";

                if (lcBranchFirmFilter.Trim() == string.Empty)
                {
                    // In the fallback, branch codes are trimmed and padded to four characters by
                    // Rpad. The multi-firm query groups by code and takes Max of the branch name.
                    lcSql = "Select Distinct Rpad(trim(Branch.Branchcode),4) as STR1, Branch.Branchname as STR2 from Branch Where Firmnumber='" + SqlText(CurrentCompany.Firmnumber) + "' Order by STR1";
                }
                else
                {
                    lcSql = "Select Branch.Branchcode as STR1, Max(Branch.Branchname) as STR2 from Branch Where " + lcBranchFirmFilter + " Group by Branch.Branchcode Order by STR1";
                }

                loWebSrv.LD_DatatableAsync(Encoding.Unicode.GetBytes(lcSql), p_Error, "Branch");
            }
            catch (Exception lxErr)
            {
                LDErrWriter.WriteToErrorLog(lxErr.Message, lxErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region cboFirmSelection Space Key
        private void cboFirmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            cboFirmSelection.KeyDown -= cboFirmSelection_KeyDown;
            // Space opens the firm drop-down; other keys are left to the editor.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                this.cboFirmSelection.ShowPopup();
            }
        }
        private void cboProduct_KeyDown(object sender, KeyEventArgs e)
        {
            cboProduct.KeyDown -= cboProduct_KeyDown;
            // Space opens the product drop-down; other keys are left to the editor.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                this.cboProduct.ShowPopup();
            }
        }
        private void cboBranch_KeyDown(object sender, KeyEventArgs e)
        {
            cboBranch.KeyDown -= cboBranch_KeyDown;
            // Space opens the branch drop-down; other keys are left to the editor.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                this.cboBranch.ShowPopup();
            }
        }
        #endregion
        #endregion ** Events **

        public string GetTitle()
        {
            // Title text returned through IBaseControl for this screen.
            return "Franchisee MIS Report";
        }

        /// <summary>
        /// Names the firm combo as the default focus target, the same field RefreshClick validates
        /// first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.cboFirmSelection; }
        }

        #region Dispose
        /// <summary>
        /// Aborts each service client and detaches its completion handlers, then clears the lists,
        /// drops the combo sources and grid summaries, and sets every field and named element to
        /// null, ending with DataContext and Content. Each grid's columns and summaries are cleared
        /// before its field is set to null, because only the live reference can reach them.
        /// </summary>
        public void Dispose()
        {
            // The add-on client exists only after a confirmed export, hence the null check before
            // aborting it.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            if (loWebSrv != null)
            {
                // Both generic data service handlers are detached here, including the data-set
                // handler that normally unhooks itself after the firm load.
                loWebSrv.Abort();
                loWebSrv.LD_DataSetCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
                loWebSrv.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                loWebSrv = null;
            }

            if (loWeb != null)
            {
                // All five report handlers are detached from the current client. Handlers attached
                // to a client replaced by an earlier refresh were already removed when those calls
                // completed.
                loWeb.Abort();
                loWeb.getMisMasterDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getMisMasterDetailsCompletedEventArgs>(loWeb_getMisMasterDetailsCompleted);
                loWeb.FambreakupbrokmthCompleted -= new EventHandler<FenraTo.MISReportProxy.FambreakupbrokmthCompletedEventArgs>(loWeb_FambreakupbrokmthCompleted);
                loWeb.FamilycrossmonthCompleted -= new EventHandler<FenraTo.MISReportProxy.FamilycrossmonthCompletedEventArgs>(loWeb_FamilycrossmonthCompleted);
                loWeb.RobrokmthCompleted -= new EventHandler<FenraTo.MISReportProxy.RobrokmthCompletedEventArgs>(loWeb_RobrokmthCompleted);
                loWeb.FambrokmthCompleted -= new EventHandler<FenraTo.MISReportProxy.FambrokmthCompletedEventArgs>(loWeb_FambrokmthCompleted);
                loWeb = null;
            }

            // Unhooks the firm selection handler and the three Space handlers before the combos
            // themselves are set to null below.
            cboFirmSelection.SelectedIndexChanged -= cboFirmSelection_SelectedIndexChanged;
            cboFirmSelection.KeyDown -= cboFirmSelection_KeyDown;
            cboProduct.KeyDown -= cboProduct_KeyDown;
            cboBranch.KeyDown -= cboBranch_KeyDown;

            this.p_Error = null;
            this.lRefreshedClicked = false;
            lcFromToDate = null;
            tcFirmFilter = null;
            tcProdFilter = null;
            tcBranchFilter = null;

            lcSql = null;
            lcFirmSelected = null;
            lcProductFirmFilter = null;
            lcBranchFirmFilter = null;
            strFormat = null;
            lcFinancialYear = null;
            strValue = null;
            sRepHdr = null;
            lcStr = null;
            // Each list is emptied before its field is set to null, so anything else still holding
            // the same list instance sees it empty too.
            if (lstFields != null) lstFields.Clear();
            lstFields = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            if (lo != null) lo.Clear();
            lo = null;
            if (picsPro != null) picsPro.Clear();
            picsPro = null;
            if (picsBr != null) picsBr.Clear();
            picsBr = null;
            if (FillFambreakupbrokmth != null) FillFambreakupbrokmth.Clear();
            FillFambreakupbrokmth = null;
            if (FillFamilycrossmonth != null) FillFamilycrossmonth.Clear();
            FillFamilycrossmonth = null;
            if (FillFamilycrossmonth1 != null) FillFamilycrossmonth1.Clear();
            FillFamilycrossmonth1 = null;
            if (FillRobrokmth != null) FillRobrokmth.Clear();
            FillRobrokmth = null;
            if (FillFambrokmth != null) FillFambrokmth.Clear();
            FillFambrokmth = null;
            if (ListGrid != null) ListGrid.Clear();
            ListGrid = null;
            if (ListsheetNames != null) ListsheetNames.Clear();
            ListsheetNames = null;

            // Combo sources are dropped while the combo fields are still set; the combos
            // themselves are set to null further down.
            cboFirmSelection.ItemsSource = null;
            cboProduct.ItemsSource = null;
            cboBranch.ItemsSource = null;

            // The zonal grid's columns and source are cleared here, while the field still points
            // at the grid; its summaries are cleared just before the field is set to null.
            grdRobrokmth.Columns.Clear();
            grdRobrokmth.ItemsSource = null;
            
            Mylist = null;
            app = null;

            objSFD = null;
            strBuilder = null;
            dGrid = null;

            LayoutRoot = null;
            lyoutTop = null;
            lblFirmnumber = null;
            cboFirmSelection = null;
            lblProduct = null;
            cboProduct = null;
            lblBranch = null;
            cboBranch = null;
            lblDateFrom = null;
            dtpStartDate = null;
            lblDateTo = null;
            dtpEndDate = null;
            lblOptionOn = null;
            nchkInclstkprice = null;
            navCrud = null;
            _CurrActionControl = null;
            lblBrokLessThan1 = null;
            ntxtBrokLessThan1 = null;
            lblBrokLessThan2 = null;
            ntxtBrokLessThan2 = null;
            lblBrokLessThan3 = null;
            ntxtBrokLessThan3 = null;
            lblBrokLessThan4 = null;
            ntxtBrokLessThan4 = null;
            lblBrokLessThan6 = null;
            ntxtBrokLessThan6 = null;
            lyoutGrid = null;
            tbFranchiseeMISRpt = null;
            tbZonalSummary = null;
            Col1 = null;
            Col2 = null;
            Col3 = null;
            Col4 = null;
            Col5 = null;
            Col6 = null;
            Col7 = null;
            Col8 = null;
            grdRobrokmth.GroupSummary.Clear();
            grdRobrokmth.TotalSummary.Clear();
            grdRobrokmth = null;
            grvwRobrokmth = null;
            tbMonthBreakup = null;
            Col9 = null;
            Col10 = null;
            Col11 = null;
            Col12 = null;
            Col13 = null;
            Col14 = null;
            Col15 = null;
            Col16 = null;
            Col17 = null;
            Col18 = null;
            Col19 = null;
            Col20 = null;
            Col21 = null;
            Col22 = null;
            Col23 = null;
            grdFambrokmth.GroupSummary.Clear();
            grdFambrokmth.TotalSummary.Clear();
            grdFambrokmth = null;
            grvwFambrokmth = null;
            tbCrossMonth = null;
            Col24 = null;
            Col25 = null;
            Col26 = null;
            Col27 = null;
            Col28 = null;
            Col29 = null;
            Col30 = null;
            Col31 = null;
            Col32 = null;
            Col33 = null;
            Col34 = null;
            Col35 = null;
            Col36 = null;
            Col37 = null;
            Col38 = null;
            Col39 = null;
            Col40 = null;
            Col41 = null;
            Col42 = null;
            Col43 = null;
            Col44 = null;
            Col45 = null;
            Col46 = null;
            Col47 = null;
            Col48 = null;
            Col49 = null;
            Col50 = null;
            Col51 = null;
            Col52 = null;
            Col53 = null;
            Col54 = null;
            Col55 = null;
            Col56 = null;
            Col57 = null;
            Col58 = null;
            Col59 = null;
            Col60 = null;
            Col61 = null;
            Col62 = null;
            Col63 = null;
            Col64 = null;
            Col65 = null;
            Col66 = null;
            Col67 = null;
            Col68 = null;
            Col69 = null;
            Col70 = null;
            Col71 = null;
            Col72 = null;
            Col73 = null;
            Col74 = null;
            Col75 = null;
            Col76 = null;
            Col77 = null;
            Col78 = null;
            Col79 = null;
            Col80 = null;
            Col81 = null;
            Col82 = null;
            Col83 = null;
            Col84 = null;
            Col85 = null;
            Col86 = null;
            Col87 = null;
            Col88 = null;
            Col89 = null;
            Col90 = null;
            Col91 = null;
            Col92 = null;
            Col93 = null;
            Col94 = null;
            Col95 = null;
            Col96 = null;
            Col97 = null;
            Col98 = null;
            Col99 = null;
            Col100 = null;
            Col101 = null;
            Col102 = null;
            Col103 = null;
            Col104 = null;
            Col105 = null;
            Col106 = null;
            Col107 = null;
            Col108 = null;
            Col109 = null;
            Col110 = null;
            Col111 = null;
            Col112 = null;
            Col113 = null;
            Col114 = null;
            Col115 = null;
            Col116 = null;
            Col117 = null;
            Col118 = null;
            Col119 = null;
            Col120 = null;
            Col121 = null;
            Col122 = null;
            Col123 = null;
            Col124 = null;
            Col125 = null;
            Col126 = null;
            Col127 = null;
            Col128 = null;
            Col129 = null;
            Col130 = null;
            Col131 = null;
            Col132 = null;
            Col133 = null;
            Col134 = null;
            Col135 = null;
            Col136 = null;
            Col137 = null;
            Col138 = null;
            Col139 = null;
            Col140 = null;
            Col141 = null;
            Col142 = null;
            Col143 = null;
            Col144 = null;
            Col145 = null;
            Col146 = null;
            Col147 = null;
            Col148 = null;
            Col149 = null;
            Col150 = null;
            Col151 = null;
            Col152 = null;
            Col153 = null;
            Col154 = null;
            Col155 = null;
            Col156 = null;
            Col157 = null;
            Col158 = null;
            Col159 = null;
            Col160 = null;
            Col161 = null;
            Col162 = null;
            Col163 = null;
            Col164 = null;
            Col165 = null;
            Col166 = null;
            Col167 = null;
            Col168 = null;
            Col169 = null;
            Col170 = null;
            Col171 = null;
            Col172 = null;
            Col173 = null;
            Col174 = null;
            Col175 = null;
            Col176 = null;
            Col177 = null;
            Col178 = null;
            Col179 = null;
            Col180 = null;
            Col181 = null;
            Col182 = null;
            Col183 = null;
            Col184 = null;
            Col185 = null;
            Col186 = null;
            Col187 = null;
            Col188 = null;
            Col189 = null;
            Col190 = null;
            Col191 = null;
            Col192 = null;
            Col193 = null;
            Col194 = null;
            Col195 = null;
            Col196 = null;
            Col197 = null;
            Col198 = null;
            Col199 = null;
            Col200 = null;
            Col201 = null;
            Col202 = null;
            Col203 = null;
            Col204 = null;
            Col205 = null;
            Col206 = null;
            Col207 = null;
            Col208 = null;
            Col209 = null;
            Col210 = null;
            Col211 = null;
            Col212 = null;
            Col213 = null;
            Col214 = null;
            Col215 = null;
            Col216 = null;
            Col217 = null;
            Col218 = null;
            Col219 = null;
            Col220 = null;
            Col221 = null;
            Col222 = null;
            Col223 = null;
            Col224 = null;
            Col225 = null;
            Col226 = null;
            Col227 = null;
            Col228 = null;
            Col229 = null;
            Col230 = null;
            Col231 = null;
            Col232 = null;
            Col233 = null;
            Col234 = null;
            Col235 = null;
            Col236 = null;
            Col237 = null;
            Col238 = null;
            Col239 = null;
            Col240 = null;
            Col241 = null;
            Col242 = null;
            Col243 = null;
            Col244 = null;
            Col245 = null;
            Col246 = null;
            Col247 = null;
            Col248 = null;
            Col249 = null;
            Col250 = null;
            Col251 = null;
            Col252 = null;
            Col253 = null;
            Col254 = null;
            Col255 = null;
            Col256 = null;
            Col257 = null;
            Col258 = null;
            Col259 = null;
            Col260 = null;
            Col261 = null;
            Col262 = null;
            Col263 = null;
            Col264 = null;
            Col265 = null;
            Col266 = null;
            Col267 = null;
            Col268 = null;
            Col269 = null;
            Col270 = null;
            Col271 = null;
            Col272 = null;
            Col273 = null;
            Col274 = null;
            Col275 = null;
            Col276 = null;
            Col277 = null;
            Col278 = null;
            Col280 = null;
            Col281 = null;
            Col282 = null;
            Col283 = null;
            Col284 = null;
            Col285 = null;
            Col286 = null;
            Col287 = null;
            Col288 = null;
            Col289 = null;
            Col290 = null;
            Col291 = null;
            Col292 = null;
            Col293 = null;
            Col294 = null;
            Col295 = null;
            Col296 = null;
            Col297 = null;
            Col298 = null;
            Col299 = null;
            Col300 = null;
            Col301 = null;
            Col302 = null;
            Col303 = null;
            Col304 = null;
            Col305 = null;
            Col306 = null;
            Col307 = null;
            Col308 = null;
            Col309 = null;
            Col310 = null;
            Col311 = null;
            grdFamilycrossmonth.GroupSummary.Clear();
            grdFamilycrossmonth.TotalSummary.Clear();
            grdFamilycrossmonth = null;
            grvwFamilycrossmonth = null;
            tbHeirarchyMonth = null;
            Col312 = null;
            Col313 = null;
            Col314 = null;
            Col315 = null;
            Col316 = null;
            Col317 = null;
            Col318 = null;
            Col319 = null;
            Col320 = null;
            Col321 = null;
            Col322 = null;
            Col323 = null;
            Col324 = null;
            Col325 = null;
            Col326 = null;
            Col327 = null;
            Col328 = null;
            Col329 = null;
            Col330 = null;
            Col331 = null;
            Col332 = null;
            Col333 = null;
            NCol1 = null;
            NCol2 = null;
            NCol3 = null;
            NCol4 = null;
            NCol5 = null;
            NCol6 = null;
            NCol7 = null;
            NCol8 = null;
            NCol9 = null;
            NCol10 = null;
            NCol11 = null;
            NCol12 = null;
            grdFambreakupbrokmth.GroupSummary.Clear();
            grdFambreakupbrokmth.TotalSummary.Clear();
            grdFambreakupbrokmth = null;
            grvwFambreakupbrokmth = null;

            // DataContext and Content are released last, after every named element has been set to
            // null.
            DataContext = null;
            Content = null;
        } 
        #endregion
 
    }


}
