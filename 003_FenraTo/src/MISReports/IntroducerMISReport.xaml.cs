/*
 * Builds an introducer MIS screen where the user picks firms, products, branches, a date range, an
 * option-price flag and six ascending brokerage thresholds, and Refresh fills four report grids.
 * On construction a text SQL request fills the firm list and a master-details request fills branch
 * and product lists. Changing firms reissues product and branch queries, whose replies are routed
 * by a user-state tag. RefreshClick validates the criteria, locks the inputs and sends four report
 * calls on one client, each handler detaching itself and binding its grid. Excel export writes
 * each bound grid as a sheet, and Dispose aborts clients and drops references.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using FenraTo;
using FenraTo.Common;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using FenraTo.ServiceReference1;
using Microsoft.Win32;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Interop;
using System.Xml.Linq;
using Model;

namespace FenraTo.MISReports
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    #region class
    public partial class IntroducerMISReport : BaseControl, IBaseControl
    {
        /// <summary>
        /// Client for text SQL requests. The constructor uses it for the firm list, and
        /// cboFirmSelection_SelectedIndexChanged replaces it with a fresh client for each pair of
        /// product and branch queries.
        /// </summary>
        FenraTo.ServiceReference1.Service1Client loWebSrv = null;
        /// <summary>
        /// Client for the MIS reports service. The constructor uses it for master details, and
        /// RefreshClick replaces it with a new client before sending the four report calls.
        /// </summary>
        MISReportsServiceClient loWeb = null;
        /// <summary>
        /// Created in ExcelClick only to log the export through OptionHistoryAsync; Dispose aborts
        /// it when it has been set.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        public ObservableCollection<Model.tblonoffbrk> Mylist = new ObservableCollection<Model.tblonoffbrk>();
        /// <summary>
        /// Application object read for the user id, financial year, firm number and default dates;
        /// Dispose sets it to null.
        /// </summary>
        public App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Both are rebuilt each time a column header menu opens in _ShowGridMenu.
        /// </summary>
        private DxGridManipulation lo_GrdCls = null;
        private BarButtonItem lo_BarItm3 = null;
        /// <summary>
        /// Holds the status text from the last text-query reply, and is passed as it stands with
        /// each new text query.
        /// </summary>
        string p_Error;
        private StringBuilder strBuilder = null;
        private DevExpress.Xpf.Grid.GridControl dGrid = null;
        private SaveFileDialog objSFD = null;
        /// <summary>
        /// Period caption built in RefreshClick from the two date pickers.
        /// </summary>
        public string lcFromToDate = string.Empty;
        private string lcSql = string.Empty;
        private string lcFileName = string.Empty;
        /// <summary>
        /// Set in cboFirmSelection_SelectedIndexChanged: the comma list of selected firm codes and
        /// the product and branch WHERE clauses built from it.
        /// </summary>
        private string lcFirmSelected = string.Empty, lcProductFirmFilter = string.Empty, lcBranchFirmFilter = string.Empty;
        /// <summary>
        /// Comma lists sent to the report calls by RefreshClick; an empty product or branch list
        /// means every item in that combo was selected.
        /// </summary>
        private string tcFirmFilter = string.Empty, tcProdFilter = string.Empty, tcBranchFilter = string.Empty;
        /// <summary>
        /// Message text for the company date-range check in RefreshClick.
        /// </summary>
        private string lcDateRange = string.Empty;
        private string strFormat = string.Empty, lcFinancialYear = string.Empty, strValue = string.Empty;
        private string sRepHdr = string.Empty, lcStr=string.Empty;
        /// <summary>
        /// Master-details reply: element 0 carries the branch rows and element 1 the product rows,
        /// each still compressed.
        /// </summary>
        private List<ListContainer> lo = null;
        /// <summary>
        /// Last reply of each report call, kept until the next refresh or until Dispose clears it.
        /// </summary>
        private List<Introbreakupbrokmth> FillIntrobreakupbrokmth = null;
        private List<ListContainer> FillIntrocrossmonth = null;
        private List<Introbrokcompmth> FillIntrobrokcompmth = null;
        private List<Introbrokmth> FillIntrobrokmth = null;
        /// <summary>
        /// Rows for the shortcut help grid, built by ShortCutBind.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        List<string> lstFields = null; 
        /// <summary>
        /// Parallel lists filled by ExcelClick: the grid at each index is exported under the sheet
        /// name at the same index.
        /// </summary>
        private List<GridControl> ListGrid = null;
        private List<string> ListsheetNames = null;
        
        /// <summary>
        /// Sets up shortcuts, the navigation bar actions and button states, then starts two
        /// independent requests: a text SQL query for firms and a master-details call for branches
        /// and products. Their replies can arrive in either order.
        /// </summary>
        public IntroducerMISReport()
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            ThemeHandler.TabColor();
            ButtonFuncCall();

            // Refresh starts enabled and Excel disabled; Excel is enabled only once a report reply
            // decodes successfully.
            BtnEnableDisable(true, false);
            // Space-key handlers for the three combos; Dispose detaches them again.
            cboFirmSelection.KeyDown += new System.Windows.Input.KeyEventHandler(cboFirmSelection_KeyDown);
            cboProduct.KeyDown += new System.Windows.Input.KeyEventHandler(cboProduct_KeyDown);
            cboBranch.KeyDown += new System.Windows.Input.KeyEventHandler(cboBranch_KeyDown);
          
            lcSql = null;
            // Lists firm code as STR1 and firm name as STR2 for the current user and financial
            // year, joining tblFirmoper to tblFirmcreation and leaving out rows whose crestrict is
            // Y, ordered by firm name. The user id and year pass through SqlText, so any single
            // quote in them is doubled.
            lcSql = " Select tblFirmcreation.cUserfirmcode as STR1,tblFirmcreation.cFirmname as STR2 from tblFirmcreation,tblFirmoper tblFirmoper ";
            lcSql += " where tblFirmoper.cfirmnumber=tblFirmcreation.cUserFirmcode and tblFirmoper.crestrict!='Y' and tblFirmoper.cOperator='" + SqlText(app.gcUserid) + "' and tblFirmoper.cLdfy='" + SqlText(app.gcFinancialYear) + "'  Order by tblFirmcreation.cFirmname ";

            loWebSrv = ServiceFactory.CreateService1Client();
            loWebSrv.LD_DataSetCompleted += new EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
            // The query travels as UTF-16 bytes; loWebSrv_LD_DataSetCompleted reads the reply.
            loWebSrv.LD_DataSetAsync(System.Text.Encoding.Unicode.GetBytes(lcSql), p_Error);
            
            loWeb = ServiceFactory.CreateMISReportsClient();
            loWeb.getMisMasterDetailsCompleted+=new EventHandler<getMisMasterDetailsCompletedEventArgs>(loWeb_getMisMasterDetailsCompleted);
            // Handled in loWeb_getMisMasterDetailsCompleted. Both this reply and the SQL reply
            // bind the product and branch combos, so whichever arrives later leaves its lists
            // bound.
            loWeb.getMisMasterDetailsAsync();

            // With application dates set, both pickers take gcStartdate and gcEnddate in
            // dd/MM/yyyy form; otherwise both show today. Formatting today and parsing it back
            // yields today's date with a zero time part.
            if (app.gcStartdate != null)
            {
                dtpStartDate.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtpEndDate.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                
            }
            else
            {
                dtpStartDate.EditValue = DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtpEndDate.EditValue = DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }
        }

        #region method

        /// <summary>
        /// Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. A'B
        /// becomes A''B. A null value stays null, and concatenating null into the query adds
        /// nothing.
        /// </summary>
        private static string SqlText(object value)
        {
            return value == null ? null : value.ToString().Replace("'", "''");
        }

        /// <summary>
        /// Only detaches itself; the logging call made in ExcelClick needs nothing from its result.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        
        /// <summary>
        /// Binds branch and product lists from the master-details reply. Each list is decompressed
        /// from its own container element and every item is selected, which RefreshClick turns into
        /// an empty filter covering all branches or products. Exceptions clear the loading flag and
        /// are logged.
        /// </summary>
        void loWeb_getMisMasterDetailsCompleted(object sender, getMisMasterDetailsCompletedEventArgs e)
        {
            try
            {
                loWeb.getMisMasterDetailsCompleted -= new EventHandler<getMisMasterDetailsCompletedEventArgs>(loWeb_getMisMasterDetailsCompleted);
                // Loading is cleared before decoding, so a failed reply does not leave the control
                // waiting.
                IsLoading = false;
                lo = null;
                // Both DeCompressor calls must return true for the lists to be bound; otherwise
                // the combos keep what they had.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    cboBranch.ItemsSource = DeCompressor.Execute<List<Model.GetBranchMaster>>(lo[0].ListItem, "");
                    // Branch code is both shown and used as the value, matching the
                    // GetBranchMaster case in RefreshClick's branch filter.
                    cboBranch.DisplayMember = "BRANCHCODE";
                    cboBranch.ValueMember = "BRANCHCODE";
                    cboBranch.SelectAllItems();

                    cboProduct.ItemsSource = DeCompressor.Execute<List<Model.GetProductMaster>>(lo[1].ListItem, "");
                    cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                    // Description is shown and the numeric product code is the value; RefreshClick
                    // reads NPRODUCTCODE from these rows.
                    cboProduct.ValueMember = "NPRODUCTCODE";
                    cboProduct.SelectAllItems();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Reads the reply to the constructor's SQL request. When p_Error starts with "99" and a
        /// result exists, the zip is unpacked to XML and tables Ldtbl0, Ldtbl1 and Ldtbl2 are read
        /// into the firm, product and branch combos. Any other status is shown as a message, and
        /// exceptions, including a row lacking STR1 or STR2, are only logged.
        /// </summary>
        void loWebSrv_LD_DataSetCompleted(object sender, LD_DataSetCompletedEventArgs e)
        {
            try
            {
                loWebSrv.LD_DataSetCompleted -= new System.EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);

                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string lcFileName = e.Result.ZipName;

                        // A zip name starting with "01~" is shown as a message and nothing is
                        // bound.
                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lcFileName);
                            return;
                        }

                        // UnZip extracts the .xml content into memory, which XDocument then parses
                        // through a reader.
                        MemoryStream lomemoryStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        StreamReader loStreamReader = new StreamReader(lomemoryStream);

                        var Root = XDocument.Load(loStreamReader).Root;

                        // The table name is built from the index, and the same index picks the
                        // target combo below.
                        for (int tbcntr = 0; tbcntr <= 2; tbcntr++)
                        {
                            string lctbname = "Ldtbl" + tbcntr.ToString();
                            
                            if (Root.Elements(lctbname) != null)
                            {

                                // Every element with that name anywhere in the document becomes
                                // one row; an absent table yields an empty list, which still
                                // replaces the combo's source.
                                var List = (from xmldata in Root.Descendants(lctbname)
                                            select new tblbrk()
                                            {
                                                Str1 = xmldata.Element("STR1").Value,
                                                Str2 = xmldata.Element("STR2").Value
                                            }).ToList();


                                if (tbcntr == 0)
                                {
                                    cboFirmSelection.ItemsSource = List;
                                    cboFirmSelection.DisplayMember = "Str1";
                                    cboFirmSelection.ValueMember = "Str2";
                                    // The firm whose code equals app.gcFirmnumber becomes
                                    // selected. If several match the last wins, and if none match
                                    // nothing is selected, so RefreshClick stops at its firm
                                    // prompt.
                                    for (int recCntr = 0; recCntr <= List.Count - 1; recCntr++)
                                    {
                                        if (List[recCntr].Str1.ToString() == app.gcFirmnumber)
                                        {                                           
                                            cboFirmSelection.SelectedIndex = recCntr;
                                            
                                        }
                                    }
                                }
                                else if (tbcntr == 1)
                                {
                                    cboProduct.ItemsSource = List;
                                    cboProduct.DisplayMember = "Str1";
                                    cboProduct.ValueMember = "Str2";
                                    cboProduct.SelectAllItems();
                                }
                                else if (tbcntr == 2)
                                {
                                    // Binding an empty string first leaves the combo with no items
                                    // before the new list replaces it.
                                    cboBranch.ItemsSource = "";
                                    cboBranch.ItemsSource = List;
                                    cboBranch.DisplayMember = "Str1";
                                    // Code is both display and value for branches, so the selected
                                    // rows' Str1 feeds RefreshClick's branch filter.
                                    cboBranch.ValueMember = "Str1";
                                    cboBranch.SelectAllItems();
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
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the two text-query replies sent by cboFirmSelection_SelectedIndexChanged, one
        /// tagged "Firm" for products and one tagged "Branch" for branches; the UserState tag picks
        /// the combo. After every reply, success or not, loading is cleared and the inputs are
        /// re-enabled, so the first reply of a pair already unlocks the form.
        /// </summary>
        void loWebSrv_LD_DatatableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            try
            {
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        lcFileName = e.Result.ZipName;

                        if (lcFileName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lcFileName);
                            return;
                        }

                        MemoryStream lomemoryStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        StreamReader loStreamReader = new StreamReader(lomemoryStream);

                        List<tblbrk> List = null;

                        // This reply holds one table named Ldtbl; each element becomes a row with
                        // its STR1 and STR2 values.
                        List = (from xmldata in XDocument.Load(loStreamReader).Root.Descendants("Ldtbl")
                                select new tblbrk()
                                {
                                    Str1 = xmldata.Element("STR1").Value,
                                    Str2 = xmldata.Element("STR2").Value
                                }).ToList();

                        if (e.UserState.Equals("FirmSelection"))
                        {
                            cboFirmSelection.ItemsSource = List;
                            cboFirmSelection.DisplayMember = "Str1";
                            cboFirmSelection.ValueMember = "Str2";                            
                            // As in the constructor's reply, the last row matching
                            // app.gcFirmnumber becomes selected.
                            for (int recCntr = 0; recCntr <= List.Count - 1; recCntr++)
                            {
                                if (List[recCntr].Str1.ToString() == app.gcFirmnumber)
                                {                                    
                                    cboFirmSelection.SelectedIndex = recCntr;                                    
                                }
                            }
                        }
                        else if (e.UserState.Equals("Firm"))
                        {
                            cboProduct.ItemsSource = List;
                            cboProduct.DisplayMember = "Str1";
                            cboProduct.ValueMember = "Str2";                            
                            cboProduct.SelectAllItems();

                        }
                        else if (e.UserState.Equals("Branch"))
                        {
                            // Cleared first, as in the data-set reply, before the new branch rows
                            // are bound.
                            cboBranch.ItemsSource = "";
                            cboBranch.ItemsSource = List;
                            cboBranch.DisplayMember = "Str1";
                            cboBranch.ValueMember = "Str1";
                            cboBranch.SelectAllItems();
                        }
                    }
                    else
                    {
                        // A "99" status without a result is also shown as a message.
                        MessageHelper.Show(e.p_Error);
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }

                IsLoading = false;
                EnableDisable(true);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the hierarchy breakup report. Inputs are re-enabled before anything else, so they
        /// unlock even if the reply fails. On success Excel is enabled and columns 8 to 14 are
        /// relabelled from the six threshold boxes; an empty list only shows a message.
        /// </summary>
        void loWeb_IntrobreakupbrokmthCompleted(object sender, IntrobreakupbrokmthCompletedEventArgs e)
        {
            loWeb.IntrobreakupbrokmthCompleted -= new EventHandler<IntrobreakupbrokmthCompletedEventArgs>(loWeb_IntrobreakupbrokmthCompleted);
            EnableDisable(true);
            try
            {
                FillIntrobreakupbrokmth = null;
                // A reply error or a failed decode takes the else branch, which leaves Excel
                // disabled.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.Introbreakupbrokmth>>(e.Result,out FillIntrobreakupbrokmth, true, "", ""))
                {
                    BtnEnableDisable(true, true);
                    this.grdIntrobreakupbrokmth.ShowLoadingPanel = false;
                    // The empty check runs after Excel was enabled, so Excel stays available even
                    // when this report found no rows.
                    if (FillIntrobreakupbrokmth.Count == 0)
                    {
                        MessageHelper.Show("Client Month Breakup Data does not exist for Criteria Specified");
                        return;
                    }


                    // Headers depend on fixed column positions. With the first box showing 500,
                    // column 8 reads "FO First Total Brokerage <=500"; column 14 reuses the sixth
                    // value with ">" for everything above it.
                    this.grdIntrobreakupbrokmth.Columns[8].Header = "FO First Total Brokerage <=" + this.ntxtBrokLessThan1.DisplayText;
                    this.grdIntrobreakupbrokmth.Columns[9].Header = "FO Second Total Brokerage <=" + this.ntxtBrokLessThan2.DisplayText;
                    this.grdIntrobreakupbrokmth.Columns[10].Header = "FO Third Total Brokerage <=" + this.ntxtBrokLessThan3.DisplayText;
                    this.grdIntrobreakupbrokmth.Columns[11].Header = "FO Fourth Total Brokerage <=" + this.ntxtBrokLessThan4.DisplayText;
                    this.grdIntrobreakupbrokmth.Columns[12].Header = "FO Fifth Total Brokerage <=" + this.ntxtBrokLessThan5.DisplayText;
                    this.grdIntrobreakupbrokmth.Columns[13].Header = "FO Sixth Total Brokerage <=" + this.ntxtBrokLessThan6.DisplayText;
                    this.grdIntrobreakupbrokmth.Columns[14].Header = "FO Other Total Brokerage >" + this.ntxtBrokLessThan6.DisplayText;


                    // Headers are set before binding, so the grid appears with the current
                    // thresholds.
                    this.grdIntrobreakupbrokmth.ItemsSource = FillIntrobreakupbrokmth;
                    // Collapses the criteria area once rows are bound.
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    this.grdIntrobreakupbrokmth.ShowLoadingPanel = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }

                // The early return for an empty list skips this line, which is why the panel was
                // already cleared before the count check.
                this.grdIntrobreakupbrokmth.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                // Exceptions still release the loading panel and the inputs, then are logged.
                this.grdIntrobreakupbrokmth.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Binds the cross-month report. The reply is a list of containers whose first element
        /// holds the rows in compressed form, so the empty check counts containers, not rows.
        /// </summary>
        void loWeb_IntrocrossmonthCompleted(object sender, IntrocrossmonthCompletedEventArgs e)
        {
            loWeb.IntrocrossmonthCompleted -= new EventHandler<IntrocrossmonthCompletedEventArgs>(loWeb_IntrocrossmonthCompleted);
            EnableDisable(true);
            try
            {
                FillIntrocrossmonth = null;
                // Decoded into a container list rather than into report rows.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillIntrocrossmonth, true, "", ""))
                {
                    BtnEnableDisable(true, true);
                    this.grdIntrocrossmonth.ShowLoadingPanel = false;
                    if (FillIntrocrossmonth.Count == 0)
                    {
                        MessageHelper.Show("Cross Month Data does not exist for Criteria Specified");
                        return;
                    }
                    // The rows are decompressed from the first container here, and whatever that
                    // element yields is bound.
                    this.grdIntrocrossmonth.ItemsSource = DeCompressor.Execute<List<Model.Introcrossmonth>>(FillIntrocrossmonth[0].ListItem, "");
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    this.grdIntrocrossmonth.ShowLoadingPanel = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }

                this.grdIntrocrossmonth.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                this.grdIntrocrossmonth.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
   
        /// <summary>
        /// Binds the month breakup report with the same flow as the hierarchy breakup handler, but
        /// its threshold headers sit at columns 1 to 7.
        /// </summary>
        void loWeb_IntrobrokcompmthCompleted(object sender, IntrobrokcompmthCompletedEventArgs e)
        {
            loWeb.IntrobrokcompmthCompleted -= new EventHandler<IntrobrokcompmthCompletedEventArgs>(loWeb_IntrobrokcompmthCompleted);
            EnableDisable(true);
            try
            {
                FillIntrobrokcompmth = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillIntrobrokcompmth, true, "", ""))
                {
                    BtnEnableDisable(true, true);
                    this.grdIntrobrokcompmth.ShowLoadingPanel = false;
                    if (FillIntrobrokcompmth.Count == 0)
                    {
                        MessageHelper.Show("Month Breakup Data does not exist for Criteria Specified");
                        return;
                    }                                    
                    // Example: thresholds 100 to 600 give headers ending "<=100" through "<=600"
                    // on columns 1 to 6 and ">600" on column 7.
                    this.grdIntrobrokcompmth.Columns[1].Header = "FO First Total Brokerage <=" + this.ntxtBrokLessThan1.DisplayText;
                    this.grdIntrobrokcompmth.Columns[2].Header = "FO Second Total Brokerage <=" + this.ntxtBrokLessThan2.DisplayText;
                    this.grdIntrobrokcompmth.Columns[3].Header = "FO Third Total Brokerage <=" + this.ntxtBrokLessThan3.DisplayText;
                    this.grdIntrobrokcompmth.Columns[4].Header = "FO Fourth Total Brokerage <=" + this.ntxtBrokLessThan4.DisplayText;
                    this.grdIntrobrokcompmth.Columns[5].Header = "FO Fifth Total Brokerage <=" + this.ntxtBrokLessThan5.DisplayText;
                    this.grdIntrobrokcompmth.Columns[6].Header = "FO Sixth Total Brokerage <=" + this.ntxtBrokLessThan6.DisplayText;
                    this.grdIntrobrokcompmth.Columns[7].Header = "FO Other Total Brokerage >" + this.ntxtBrokLessThan6.DisplayText;

                    this.grdIntrobrokcompmth.ItemsSource = FillIntrobrokcompmth;
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    this.grdIntrobrokcompmth.ShowLoadingPanel = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }

                this.grdIntrobrokcompmth.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                this.grdIntrobrokcompmth.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the zonal summary report. This grid's wait state is the control-wide IsLoading
        /// flag rather than a grid loading panel, and it is this reply that clears the flag
        /// RefreshClick set.
        /// </summary>
        void loWeb_IntrobrokmthCompleted(object sender, IntrobrokmthCompletedEventArgs e)
        {
            loWeb.IntrobrokmthCompleted -= new EventHandler<IntrobrokmthCompletedEventArgs>(loWeb_IntrobrokmthCompleted);
            EnableDisable(true);
            try
            {
                FillIntrobrokmth = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillIntrobrokmth, true, "", ""))
                {
                    BtnEnableDisable(true, true);
                    IsLoading = false;
                    if (FillIntrobrokmth.Count == 0)
                    {
                        MessageHelper.Show("Zonal Summary Data does not exist for Criteria Specified");                        
                        return;
                    }
                    // Bound with no header changes; this report takes no thresholds.
                    this.grdIntrobrokmth.ItemsSource = FillIntrobrokmth;
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    IsLoading = false;
                    EnableDisable(true);
                    BtnEnableDisable(true, false);
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds product and branch lists for the selected firms. Selected codes are trimmed,
        /// their quotes doubled and joined with commas, then turned into OR conditions. Two text
        /// queries go out on a new client, and loWebSrv_LD_DatatableCompleted routes the replies by
        /// tag. Exceptions are only logged.
        /// </summary>
        private void cboFirmSelection_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {            
            try
            {
                // All filter state for this selection is rebuilt from scratch.
                lcSql = string.Empty;
                lcFirmSelected = string.Empty;
                lcProductFirmFilter = string.Empty;
                lcBranchFirmFilter = string.Empty;

                // A new client per selection change, so this selection's two replies come back on
                // their own client.
                loWebSrv = ServiceFactory.CreateService1Client();

                // Example: codes F01 and F02 build "F01,F02,", and the trailing comma is cut to
                // give "F01,F02".
                for (int recCntr = 0; recCntr <= cboFirmSelection.SelectedItems.Count - 1; recCntr++)
                {
                    lcFirmSelected = lcFirmSelected + (cboFirmSelection.SelectedItems[recCntr] as tblbrk).Str1.ToString().Trim().Replace("'", "''") + ",";
                }
                if (lcFirmSelected.Length > 2)
                    lcFirmSelected = lcFirmSelected.Substring(0, lcFirmSelected.Length - 1);
                
                if (lcFirmSelected.Trim() != string.Empty)
                {
                    // Each comma becomes a closing quote, "Or" and a new comparison: "F01,F02"
                    // gives (tblProduct.cfirmnumber='F01' Or tblProduct.cfirmnumber='F02'). The
                    // branch clause is built the same way on Branch.Firmnumber.
                    lcProductFirmFilter = lcProductFirmFilter + " (tblProduct.cfirmnumber='" + lcFirmSelected.Replace(",","' Or tblProduct.cfirmnumber='")+ "') ";
                    lcBranchFirmFilter = lcBranchFirmFilter + " (Branch.Firmnumber='" + lcFirmSelected.Replace(",", "' Or Branch.Firmnumber='") + "') ";
                }


                // With no firm selected, products come from the application's own firm. With a
                // filter, rows are grouped by product code and Max picks one description, so a
                // code shared by several firms appears once.
                if (lcProductFirmFilter.Trim() == string.Empty)
                {
                    lcSql = "Select Distinct tblproduct.cProductdescription as STR1, tblproduct.nProductcode as STR2 from tblproduct where cFirmnumber='" + SqlText(app.gcFirmnumber) + "' Order by nProductcode";
                }
                else
                {
                    lcSql = "Select Max(tblproduct.cProductdescription) as STR1, tblproduct.nProductcode as STR2 from tblproduct where " + lcProductFirmFilter + "  Group by tblproduct.nProductcode Order by nProductcode";
                }

                // This one subscription on the fresh client serves both the product and the branch reply.
                loWebSrv.LD_DatatableCompleted += new System.EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                // Tagged "Firm"; the completion handler binds these rows to the product combo.
                loWebSrv.LD_DatatableAsync(System.Text.Encoding.Unicode.GetBytes(lcSql), p_Error, "Firm");

                lcSql = string.Empty;
                // Without a filter, branch codes are trimmed and right-padded to four characters;
                // with one, codes are grouped so each appears once with one name.
                if (lcBranchFirmFilter.Trim() == string.Empty)
                {
                    lcSql = "Select Distinct Rpad(trim(Branch.Branchcode),4) as STR1, Branch.Branchname as STR2 from Branch Where Firmnumber='" + SqlText(app.gcFirmnumber) + "' Order by STR1";
                }
                else
                {
                    lcSql = "Select Branch.Branchcode as STR1, Max(Branch.Branchname) as STR2 from Branch Where " + lcBranchFirmFilter + " Group by Branch.Branchcode Order by STR1";
                }

                // Sent on the same client right after the product query; the two replies may
                // arrive in either order.
                loWebSrv.LD_DatatableAsync(System.Text.Encoding.Unicode.GetBytes(lcSql), p_Error, "Branch");


            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// Space opens the firm popup from the keyboard.
        /// </summary>
        private void cboFirmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            cboFirmSelection.KeyDown-=new KeyEventHandler(cboFirmSelection_KeyDown);

            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboFirmSelection.ShowPopup();
            }
        }

        /// <summary>
        /// Space opens the product popup from the keyboard.
        /// </summary>
        private void cboProduct_KeyDown(object sender, KeyEventArgs e)
        {
              cboProduct.KeyDown -= new KeyEventHandler(cboProduct_KeyDown);

              if (e.Key == System.Windows.Input.Key.Space)
              {                 
                  cboProduct.ShowPopup();
              }
        }

        /// <summary>
        /// Space opens the branch popup from the keyboard.
        /// </summary>
        private void cboBranch_KeyDown(object sender, KeyEventArgs e)
        {
            cboBranch.KeyDown -= new KeyEventHandler(cboBranch_KeyDown);

            if (e.Key == System.Windows.Input.Key.Space)
            {
            cboBranch.ShowPopup();
            }
        }
        
        /// <summary>
        /// Connects the navigation bar's Refresh, Excel and Info actions to this screen; each
        /// lambda returns true after calling its method.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                // The "Screen" option makes RefreshClick clear all four grids before validating.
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
                  InfoClick();
                  return true;
              };

        }

        /// <summary>
        /// Sets ShowShortcutKeyInfo; the rows it refers to are the ones ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Lists the two keyboard shortcuts, Excel and Refresh, each with its keys and a
        /// description, and hands them to the shortcut grid.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Sets the Refresh and Excel buttons together; failures are logged rather than thrown.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Excel)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Refresh, Refresh);
                navCrud.EnableButton(ButtonType.Excel, Excel);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// Checks that a slash-separated string has exactly three parts and forms a real date read
        /// as month, day, year. A first part above 12 fails as a month; a non-number or impossible
        /// day throws, which is logged and yields false.
        /// </summary>
        private static bool ValidateDate2(string DateString)
        {
            try
            {
                string[] dateparts;
                dateparts = DateString.Split(new string[] { "/" }, StringSplitOptions.None);
                if (dateparts.GetUpperBound(0) == 2)
                {
                    DateTime dteResult = new DateTime(Convert.ToInt32(dateparts[2]),
                                                      Convert.ToInt32(dateparts[0]),
                                                      Convert.ToInt32(dateparts[1]));
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            return false;
            }
        }

        /// <summary>
        /// Validates the criteria in order and, when all pass, starts the four report calls. Each
        /// failed check shows a message focused on the offending input and returns before anything
        /// is sent. The completion handlers bind the grids.
        /// </summary>
        private void RefreshClick(string p_Opt)
        {
             int ZFlag = 0;
            double  lo_BrokLessThan1 = 0;
            double lo_BrokLessThan2 = 0;
            double lo_BrokLessThan3 = 0;
            double lo_BrokLessThan4 = 0;
            double lo_BrokLessThan5 = 0;
            double lo_BrokLessThan6 = 0;

             // Filters are rebuilt from scratch on every refresh.
             tcFirmFilter = string.Empty;
                tcProdFilter = string.Empty;
                tcBranchFilter = string.Empty; 

            try
            {
                if (p_Opt == "Screen")
                {
                    // An empty string binds each grid to zero rows. Such a grid is not null, so
                    // ExcelClick still includes it as a sheet.
                    grdIntrobrokmth.ItemsSource = string.Empty;
                    this.grdIntrobrokcompmth.ItemsSource = string.Empty;
                    this.grdIntrocrossmonth.ItemsSource = string.Empty;
                    this.grdIntrobreakupbrokmth.ItemsSource = string.Empty;                   
                }

                // Checks run as firm, start date, end date, date order, company range, firm again,
                // product, branch, then thresholds; the first failure ends the refresh.
                if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm Number to Retrieve Data", "", cboFirmSelection);
                    return;
                }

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

                // Only an end date earlier than the start date is rejected; equal dates pass.
                if (Convert.ToDateTime(dtpEndDate.EditValue) < Convert.ToDateTime(dtpStartDate.EditValue))
                {
                      MessageHelper.Show("End Date Cannot be Less then Start Date", "", dtpEndDate);
                      return;
                    }
              
              
            // The company date range is enforced only when the application has a start date; both
            // bounds are parsed as dd/MM/yyyy.
            if (app.gcStartdate  != null)
            {
                lcDateRange = string.Empty;
                // The message shows both company bounds as stored strings.
                lcDateRange = " From Date/To Date Should be in the Range ( " + CurrentCompany.GlobalStartdate.ToString() + " - " + CurrentCompany.GlobalEnddate.ToString() + " ) ";

                if (Convert.ToDateTime(dtpStartDate.EditValue) < DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                {
                    MessageHelper.Show(lcDateRange, "", dtpStartDate);
                    return;
                }

                if (Convert.ToDateTime(dtpEndDate.EditValue) > DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                {
                    MessageHelper.Show(lcDateRange, "", dtpEndDate);
                    return;
                }
            }


            if (cboFirmSelection.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Firm number to Retrieve Data", "", cboFirmSelection);
                    return;
                }
                // Firm codes are trimmed and joined with commas, and the trailing comma is then
                // removed.
                for (int recCntr = 0; recCntr <= cboFirmSelection.SelectedItems.Count - 1; recCntr++)
                {
                    tcFirmFilter = tcFirmFilter + (cboFirmSelection.SelectedItems[recCntr] as tblbrk).Str1.ToString().Trim() + ",";
                }
                if (tcFirmFilter.Length > 2)
                    tcFirmFilter = tcFirmFilter.Substring(0, tcFirmFilter.Length - 1);
                
                // An empty product selection stops the refresh, while selecting all is sent as no
                // filter.
                if (cboProduct.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Product to Retrieve Data", "", cboProduct);
                    return;
                }
                
                // Product items can be GetProductMaster rows from master details or tblbrk rows
                // from a text query, so the code comes from NPRODUCTCODE or Str2 accordingly.
                IList lstProd = (IList)cboProduct.ItemsSource;

                for (int recCntr = 0; recCntr <= cboProduct.SelectedItems.Count - 1; recCntr++)
                {
                    // When every product is selected the filter stays empty and the loop ends, so
                    // the call covers all products. Example: 5 products with 5 selected give "",
                    // while codes 10 and 20 of 5 give "10,20".
                    if (lstProd.Count == cboProduct.SelectedItems.Count)
                    {
                        tcProdFilter = "";
                        break;
                    }
                    tcProdFilter = tcProdFilter + (cboProduct.SelectedItems[recCntr] is Model.GetProductMaster ? (cboProduct.SelectedItems[recCntr] as Model.GetProductMaster).NPRODUCTCODE.ToString() : (cboProduct.SelectedItems[recCntr] as tblbrk).Str2).Trim() + ",";
                }
                if (tcProdFilter.Length >= 2)
                                 tcProdFilter = tcProdFilter.Substring(0, tcProdFilter.Length - 1);
                
            
                if (cboBranch.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Branch to Retrieve Data", "", cboBranch);
                    return;
                }

                // Same rule for branches: all selected gives an empty filter; otherwise the code
                // comes from BRANCHCODE or Str1 depending on the row type.
                IList lstBranch = (IList)cboBranch.ItemsSource;
                for (int recCntr = 0; recCntr <= cboBranch.SelectedItems.Count - 1; recCntr++)
                {
                    if (lstBranch.Count == cboBranch.SelectedItems.Count)
                    {
                        tcBranchFilter = "";
                        break;
                    }
                    tcBranchFilter = tcBranchFilter + (cboBranch.SelectedItems[recCntr] is Model.GetBranchMaster ? (cboBranch.SelectedItems[recCntr] as Model.GetBranchMaster).BRANCHCODE.ToString() : (cboBranch.SelectedItems[recCntr] as tblbrk).Str1).Trim() + ",";
                }
                if (tcBranchFilter.Length > 2)
                    tcBranchFilter = tcBranchFilter.Substring(0 , tcBranchFilter.Length - 1);
              

                // Display text passes through Helper.year4Dig before parsing as dd/MM/yyyy; these
                // parsed dates, not the EditValue, are what the report calls receive.
                var lcStartDate = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                var lcEndDate = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Takes the first ten characters of each EditValue's text for the period caption.
                lcFromToDate = "From " + dtpStartDate.EditValue.ToString().Substring(0, 10) + " To Date " + dtpEndDate.EditValue.ToString().Substring(0, 10) + "";
          
       
            
                // ZFlag goes only to the zonal summary and cross-month calls; the other two
                // receive the thresholds instead.
                if (nchkInclstkprice.IsChecked == true)
                {
                    ZFlag = 1;
                }
                else
                {
                    ZFlag = 0;
                }

              
                // At least one threshold box must be filled, each filled box must be above zero,
                // and a blank box counts as zero. The later checks then require each value to be
                // no less than the one before it.
                if (ntxtBrokLessThan1.DisplayText == "" && ntxtBrokLessThan2.DisplayText == "" && ntxtBrokLessThan3.DisplayText == "" && ntxtBrokLessThan4.DisplayText == "" && ntxtBrokLessThan5.DisplayText == "" && ntxtBrokLessThan6.DisplayText == "")
                {
                    MessageHelper.Show("All Parameters of Brokerage cannot be kept Zero", "", ntxtBrokLessThan1);
                    return;
                }
                else
                {
                    if (ntxtBrokLessThan1.DisplayText != "")
                    {
                        lo_BrokLessThan1 = Convert.ToDouble(ntxtBrokLessThan1.Text);

                        if (lo_BrokLessThan1 <= 0)
                        {
                            MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan1);
                            return;
                        }

                    }
                    else
                    {
                        lo_BrokLessThan1 = 0;

                    }

                    if (ntxtBrokLessThan2.DisplayText != "")
                    {
                        lo_BrokLessThan2 = Convert.ToDouble(ntxtBrokLessThan2.Text);
                        if (lo_BrokLessThan2 <= 0)
                        {
                            MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan2);
                            return;
                        }

                        if (ntxtBrokLessThan1.DisplayText != "")
                        {
                            lo_BrokLessThan1 = Convert.ToDouble(ntxtBrokLessThan1.Text);
                        }

                    }
                    else
                    {
                        lo_BrokLessThan2 = 0;
                    }

                    if (ntxtBrokLessThan3.DisplayText != "")
                    {
                        lo_BrokLessThan3 = Convert.ToDouble(ntxtBrokLessThan3.Text);
                        if (lo_BrokLessThan3 <= 0)
                        {
                            MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan3);
                            return;
                        }


                    }
                    else
                    {
                        lo_BrokLessThan3 = 0;
                    }


                    if (ntxtBrokLessThan4.DisplayText != "")
                    {
                        lo_BrokLessThan4 = Convert.ToDouble(ntxtBrokLessThan4.Text);

                        if (lo_BrokLessThan4 <= 0)
                        {
                            MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan4);
                            return;
                        }


                    }
                    else
                    {
                        lo_BrokLessThan4 = 0;
                    }

                    if (ntxtBrokLessThan5.DisplayText != "")
                    {
                        lo_BrokLessThan5 = Convert.ToDouble(ntxtBrokLessThan5.Text);

                        if (lo_BrokLessThan5 <= 0)
                        {
                            MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan5);
                            return;
                        }

                    }
                    else
                    {
                        lo_BrokLessThan5 = 0;
                    }


                    if (ntxtBrokLessThan6.DisplayText != "")
                    {
                        lo_BrokLessThan6 = Convert.ToDouble(ntxtBrokLessThan6.Text);

                        if (lo_BrokLessThan6 <= 0)
                        {
                            MessageHelper.Show("Brokerage Less Than should be greater than Zero", "", ntxtBrokLessThan6);
                            return;
                        }


                    }
                    else
                    {
                        lo_BrokLessThan6 = 0;
                    }


                    // Because blanks count as zero, blanks may lead but not follow. Example:
                    // blank, blank, 100, 200, 300, 400 passes; 100, 200, blank fails at the third
                    // check since 0 is less than 200.
                    if (lo_BrokLessThan2 < lo_BrokLessThan1)
                    {
                        MessageHelper.Show("Second Brokerage cannot be Less Than First Brokerage", "", ntxtBrokLessThan2);
                        return;
                    }

                    if (lo_BrokLessThan3 < lo_BrokLessThan2)
                    {
                        MessageHelper.Show("Third Brokerage cannot be Less Than Second Brokerage", "", ntxtBrokLessThan3);
                        return;
                    }

                    if (lo_BrokLessThan4 < lo_BrokLessThan3)
                    {
                        MessageHelper.Show("Fourth Brokerage cannot be Less Than Third Brokerage", "", ntxtBrokLessThan4);
                        return;
                    }


                    if (lo_BrokLessThan5 < lo_BrokLessThan4)
                    {
                        MessageHelper.Show("Fifth Brokerage cannot be Less Than Fourth Brokerage", "", ntxtBrokLessThan5);
                        return;
                    }


                    if (lo_BrokLessThan6 < lo_BrokLessThan5)
                    {
                        MessageHelper.Show("Sixth Brokerage cannot be Less Than Fifth Brokerage", "", ntxtBrokLessThan6);
                        return;
                    }

                }

                // From here the criteria are locked and Refresh and Excel disabled until a reply
                // re-enables them.
                BtnEnableDisable(false, false);
                // IsLoading is cleared by the zonal summary reply; the other three grids show
                // their own loading panels, cleared by their handlers.
                IsLoading = true;
                this.grdIntrobrokcompmth.ShowLoadingPanel = true;
                this.grdIntrocrossmonth.ShowLoadingPanel = true;
                this.grdIntrobreakupbrokmth.ShowLoadingPanel = true;   
                
                EnableDisable(false);

             
               
                // One new client carries all four calls, each with its own handler that detaches
                // itself on completion. Replies can arrive in any order and each binds only its
                // own grid.
                loWeb = ServiceFactory.CreateMISReportsClient();
                loWeb.IntrobrokmthCompleted += new EventHandler<IntrobrokmthCompletedEventArgs>(loWeb_IntrobrokmthCompleted);
                loWeb.IntrobrokmthAsync(tcFirmFilter, lcStartDate, lcEndDate, tcBranchFilter, tcProdFilter, ZFlag);


                loWeb.IntrobrokcompmthCompleted += new EventHandler<IntrobrokcompmthCompletedEventArgs>(loWeb_IntrobrokcompmthCompleted);
                // The threshold calls receive all six values, with zero standing for a blank box.
                loWeb.IntrobrokcompmthAsync(tcFirmFilter, lcStartDate, lcEndDate, tcBranchFilter, tcProdFilter, lo_BrokLessThan1, lo_BrokLessThan2, lo_BrokLessThan3, lo_BrokLessThan4, lo_BrokLessThan5, lo_BrokLessThan6);

                loWeb.IntrocrossmonthCompleted += new EventHandler<IntrocrossmonthCompletedEventArgs>(loWeb_IntrocrossmonthCompleted);
                loWeb.IntrocrossmonthAsync(tcFirmFilter, lcStartDate, lcEndDate, tcBranchFilter, tcProdFilter, ZFlag);


                loWeb.IntrobreakupbrokmthCompleted += new EventHandler<IntrobreakupbrokmthCompletedEventArgs>(loWeb_IntrobreakupbrokmthCompleted);
                loWeb.IntrobreakupbrokmthAsync(tcFirmFilter, lcStartDate, lcEndDate, tcBranchFilter, tcProdFilter, lo_BrokLessThan1, lo_BrokLessThan2, lo_BrokLessThan3, lo_BrokLessThan4, lo_BrokLessThan5, lo_BrokLessThan6);
            }
            catch (Exception ex)
            {
                // Any exception during validation or sending is logged, with no message to the
                // user.
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Logs the export through the add-on service, then exports each report grid that has a
        /// bound source as its own sheet in a fixed order, under a header with the year, firms,
        /// products, dates and the option flag. A non-blank text returned by the export is shown to
        /// the user.
        /// </summary>
        private void ExcelClick()
        {
            // A new add-on client per export; its completion handler only detaches itself.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Introducer MIS Report - Excel Click", 2075);
            
            // The wait cursor is set before the export and restored after it returns.
            this.Cursor = Cursors.Wait;

            ListGrid = new List<GridControl>();
            ListsheetNames = new List<string>();
            // A sheet name is added only alongside its grid, so the two lists stay aligned by
            // index.
            if (grdIntrobrokmth.ItemsSource != null)
            {
                ListGrid.Add(grdIntrobrokmth);
                ListsheetNames.Add("ZonalSumm");
            }

            if (grdIntrobrokcompmth.ItemsSource != null)
            {
                ListGrid.Add(grdIntrobrokcompmth);
                ListsheetNames.Add("MonthBreakup");
            }

            if (grdIntrocrossmonth.ItemsSource != null)
            {
                ListGrid.Add(grdIntrocrossmonth);
                ListsheetNames.Add("CrossMonth");
            }

            if (grdIntrobreakupbrokmth.ItemsSource != null)
            {
                ListGrid.Add(grdIntrobreakupbrokmth);
                ListsheetNames.Add("HeirarchyBreakup");
            }



            // Firm and product parts come from the combos' display text, so the header shows
            // whatever they currently display.
            sRepHdr = "INTRODUCER MIS REPORT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear +
                 "| Firm Number : " + cboFirmSelection.Text + " Product Description : " + cboProduct.Text + " Date From : " + dtpStartDate.DisplayText + " To: " + dtpEndDate.DisplayText +
                 " Option on/Price + Premium " + (nchkInclstkprice.IsChecked == true ? "Yes" : "No");

            
            // Returns a text for the user; only a non-blank one is shown.
            lcStr = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "IntroMISRpt", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);

            if (!String.IsNullOrWhiteSpace(lcStr))
            {
                MessageHelper.Show(lcStr, "Excel");
            }

            this.Cursor = Cursors.Arrow;
        }

        /// <summary>
        /// Locks or unlocks every criteria input at once. Exceptions, such as from a control
        /// already set to null by Dispose, are logged rather than thrown.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            try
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
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Handles column header menus only; other menu types are left alone. The pipe-separated
        /// field list and grdIntrobrokmth go to a new DxGridManipulation, whose UploadHeaderMenu
        /// receives this menu event, and a "Save Grid Layout" item is appended.
        /// </summary>
        private void _ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            if (e.MenuType != GridMenuType.Column)
                return;

            // The field list is built piece by piece and passed whole to DxGridManipulation below.
            string str = "CZOCODE|CZONAME|NTOTALINTRODUCER|NTOTALCLIENTS|NTOTALTRADEDCLIENTS|NGROSSTURNOVER|NGROSSBROK|NSUBBROKERAGE|NNETBROKERAGE| ";
            str += "CMONTH|NFOFIRTOTAL|NFOSECTOTAL|NFOTHIRTOTAL|NFOFOURTOTAL|NFOFIFTHTOTAL|NFOSIXTHTOTAL|NFOOTHERTOTAL|CINTRODUCERCODE|CINTRODUCERNAME| ";
            str += "CBRANCHCODE|CROCODE|CRONAME|CZOCODE|CZONAME|NINTROCLIENTS|NAPRNORMALBROK|NAPRNORMALTURNOVER|NAPRNORMALREFUND|NAPRCLIENTTRADES| ";
            str += "NAPRDELIVERYBROK|NAPRDELIVERYTURNOVER|NAPRDELREFUND|NAPRFUTBROK|NAPRFUTTURNOVER|NAPRFUTREFUND|NAPROPTBROK|NAPROPTTURNOVER|NAPROPTREFUND| ";
            str += "NAPRCURRFUTBROK|NAPRCURRFUTTURNOVER|NAPRCURRFUTREFUND|NAPRCURROPTBROK|NAPRCURROPTTURNOVER|NAPRCURROPTREFUND|NAPRGROSSBROK| ";
            str += "NAPRGROSSTURNOVER|NAPRSUBBROKERAGE|NAPRNETBROKERAGE|NMAYNORMALBROK|NMAYNORMALTURNOVER|NMAYNORMALREFUND|NMAYCLIENTTRADES|NMAYDELIVERYBROK| ";
            str += "NMAYDELIVERYTURNOVER|NMAYDELREFUND|NMAYFUTBROK|NMAYFUTTURNOVER|NMAYFUTREFUND|NMAYOPTBROK|NMAYOPTTURNOVER|NMAYOPTREFUND|NMAYCURRFUTBROK| ";
            str += "NMAYCURRFUTTURNOVER|NMAYCURRFUTREFUND|NMAYCURROPTBROK|NMAYCURROPTTURNOVER|NMAYCURROPTREFUND|NMAYGROSSBROK|NMAYGROSSTURNOVER|NMAYSUBBROKERAGE| ";
            str += "NMAYNETBROKERAGE|NJUNNORMALBROK|NJUNNORMALTURNOVER|NJUNNORMALREFUND|NJUNCLIENTTRADES|NJUNDELIVERYBROK|NJUNDELIVERYTURNOVER|NJUNDELREFUND| ";
            str += "NJUNFUTBROK|NJUNFUTTURNOVER|NJUNFUTREFUND|NJUNOPTBROK|NJUNOPTTURNOVER|NJUNOPTREFUND|NJUNCURRFUTBROK|NJUNCURRFUTTURNOVER|NJUNCURRFUTREFUND| ";
            str += "NJUNCURROPTBROK|NJUNCURROPTTURNOVER|NJUNCURROPTREFUND|NJUNGROSSBROK|NJUNGROSSTURNOVER|NJUNSUBBROKERAGE|CINTRODUCERCODE|CBRANCHCODE| ";
            str += "NJUNNETBROKERAGE|NJULNORMALBROK|NJULNORMALTURNOVER|NJULNORMALREFUND|NJULCLIENTTRADES|NJULDELIVERYBROK|NJULDELIVERYTURNOVER|NJULDELREFUND| ";
            str += "NJULFUTBROK|NJULFUTTURNOVER|NJULFUTREFUND|NJULOPTBROK|NJULOPTTURNOVER|NJULOPTREFUND|NJULCURRFUTBROK|NJULCURRFUTTURNOVER|NJULCURRFUTREFUND| ";
            str += "NJULCURROPTBROK|NJULCURROPTTURNOVER|NJULCURROPTREFUND|NJULGROSSBROK|NJULGROSSTURNOVER|NJULSUBBROKERAGE|NJULNETBROKERAGE|NAUGNORMALBROK| ";
            str += "NAUGNORMALTURNOVER|NAUGNORMALREFUND|NAUGCLIENTTRADES|NAUGDELIVERYBROK|NAUGDELIVERYTURNOVER|NAUGDELREFUND|NAUGFUTBROK|NAUGFUTTURNOVER| ";
            str += "NAUGFUTREFUND|NAUGOPTBROK|NAUGOPTTURNOVER|NAUGOPTREFUND|NAUGCURRFUTBROK|NAUGCURRFUTTURNOVER|NAUGCURRFUTREFUND|NAUGCURROPTBROK|NAUGCURROPTTURNOVER| ";
            str += "NAUGCURROPTREFUND|NAUGGROSSBROK|NAUGGROSSTURNOVER|NAUGSUBBROKERAGE|NAUGNETBROKERAGE|NSEPNORMALBROK|NSEPNORMALTURNOVER|NSEPNORMALREFUND| ";
            str += "NSEPCLIENTTRADES|NSEPDELIVERYBROK|NSEPDELIVERYTURNOVER|NSEPDELREFUND|NSEPFUTBROK|NSEPFUTTURNOVER|NSEPFUTREFUND|NSEPOPTBROK|NSEPOPTTURNOVER| ";
            str += "NSEPOPTREFUND|NSEPCURRFUTBROK|NSEPCURRFUTTURNOVER|NSEPCURRFUTREFUND|NSEPCURROPTBROK|NSEPCURROPTTURNOVER|NSEPCURROPTREFUND|NSEPGROSSBROK| ";
            str += "NSEPGROSSTURNOVER|NSEPSUBBROKERAGE|NSEPNETBROKERAGE|NOCTNORMALBROK|NOCTNORMALTURNOVER|NOCTNORMALREFUND|NOCTCLIENTTRADES|NOCTDELIVERYBROK| ";
            str += "NOCTDELIVERYTURNOVER|NOCTDELREFUND|NOCTFUTBROK|NOCTFUTTURNOVER|NOCTFUTREFUND|NOCTOPTBROK|NOCTOPTTURNOVER|NOCTOPTREFUND|NOCTCURRFUTBROK| ";
            str += "NOCTCURRFUTTURNOVER|NOCTCURRFUTREFUND|NOCTCURROPTBROK|NOCTCURROPTTURNOVER|NOCTCURROPTREFUND|NOCTGROSSBROK|NOCTGROSSTURNOVER|NOCTSUBBROKERAGE| ";
            str += "NOCTNETBROKERAGE|NNOVNORMALBROK|NNOVNORMALTURNOVER|NNOVNORMALREFUND|NNOVCLIENTTRADES|NNOVDELIVERYBROK|NNOVDELIVERYTURNOVER|NNOVDELREFUND| ";
            str += "NNOVFUTBROK|NNOVFUTTURNOVER|NNOVFUTREFUND|NNOVOPTBROK|NNOVOPTTURNOVER|NNOVOPTREFUND|NNOVCURRFUTBROK|NNOVCURRFUTTURNOVER|NNOVCURRFUTREFUND| ";
            str += "NNOVCURROPTBROK|NNOVCURROPTTURNOVER|NNOVCURROPTREFUND|NNOVGROSSBROK|NNOVGROSSTURNOVER|NNOVSUBBROKERAGE|NNOVNETBROKERAGE|NDECNORMALBROK| ";
            str += "NDECNORMALTURNOVER|NDECNORMALREFUND|NDECCLIENTTRADES|NDECDELIVERYBROK|NDECDELIVERYTURNOVER|NDECDELREFUND|NDECFUTBROK|NDECFUTTURNOVER| ";
            str += "NDECFUTREFUND|NDECOPTBROK|NDECOPTTURNOVER|NDECOPTREFUND|NDECCURRFUTBROK|NDECCURRFUTTURNOVER|NDECCURRFUTREFUND|NDECCURROPTBROK|NDECCURROPTTURNOVER| ";
            str += "NDECCURROPTREFUND|NDECGROSSBROK|NDECGROSSTURNOVER|NDECSUBBROKERAGE|NDECNETBROKERAGE|NJANNORMALBROK|NJANNORMALTURNOVER|NJANNORMALREFUND| ";
            str += "NJANCLIENTTRADES|NJANDELIVERYBROK|NJANDELIVERYTURNOVER|NJANDELREFUND|NJANFUTBROK|NJANFUTTURNOVER|NJANFUTREFUND|NJANOPTBROK|NJANOPTTURNOVER| ";
            str += "NJANOPTREFUND|NJANCURRFUTBROK|NJANCURRFUTTURNOVER|NJANCURRFUTREFUND|NJANCURROPTBROK|NJANCURROPTTURNOVER|NJANCURROPTREFUND|NJANGROSSBROK| ";
            str += "NJANGROSSTURNOVER|NJANSUBBROKERAGE|NJANNETBROKERAGE|NFEBNORMALBROK|NFEBNORMALTURNOVER|NFEBNORMALREFUND|NFEBCLIENTTRADES|NFEBDELIVERYBROK| ";
            str += "NFEBDELIVERYTURNOVER|NFEBDELREFUND|NFEBFUTBROK|NFEBFUTTURNOVER|NFEBFUTREFUND|NFEBOPTBROK|NFEBOPTTURNOVER|NFEBOPTREFUND|NFEBCURRFUTBROK| ";
            str += "NFEBCURRFUTTURNOVER|NFEBCURRFUTREFUND|NFEBCURROPTBROK|NFEBCURROPTTURNOVER|NFEBCURROPTREFUND|NFEBGROSSBROK|NFEBGROSSTURNOVER|NFEBSUBBROKERAGE| ";
            str += "NFEBNETBROKERAGE|NMARNORMALBROK|NMARNORMALTURNOVER|NMARNORMALREFUND|NMARCLIENTTRADES|NMARDELIVERYBROK|NMARDELIVERYTURNOVER|NMARDELREFUND| ";
            str += "NMARFUTBROK|NMARFUTTURNOVER|NMARFUTREFUND|NMAROPTBROK|NMAROPTTURNOVER|NMAROPTREFUND|NMARCURRFUTBROK|NMARCURRFUTTURNOVER|NMARCURRFUTREFUND| ";
            str += "NMARCURROPTBROK|NMARCURROPTTURNOVER|NMARCURROPTREFUND|NMARGROSSBROK|NMARGROSSTURNOVER|NMARSUBBROKERAGE|NMARNETBROKERAGE|NGROSSTURNOVER| ";
            str += "NGROSSBROK|NSUBBROKERAGE|NNETBROKERAGE";

            // Built over the zonal summary grid whatever grid raised the menu; sender and event
            // are passed on unchanged.
            lo_GrdCls = new DxGridManipulation(grdIntrobrokmth, str);
            lo_GrdCls.UploadHeaderMenu(sender, e);

            // A new item is created each time the menu opens and added to that menu's
            // customizations.
            lo_BarItm3 = new BarButtonItem();
            lo_BarItm3.Content = "Save Grid Layout";

            e.Customizations.Add(lo_BarItm3);
        }
         
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Introducer MIS Report";
        }

        /// <summary>
        /// The firm combo receives focus by default, as the first criterion.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return cboFirmSelection; }
        }

        /// <summary>
        /// Tears the screen down: aborts each service client and detaches its handlers, clears
        /// cached lists, unbinds the combos and grids and sets control fields to null. Grid
        /// summaries and columns are cleared before the grid fields are nulled, since those fields
        /// are needed to reach them.
        /// </summary>
        public void Dispose()
        {
            // Abort ends any call in flight before the handlers are detached, and each client is
            // checked for null because it may never have been created.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.LD_DataSetCompleted -= new System.EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
                loWebSrv.LD_DatatableCompleted -= new System.EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                loWebSrv = null;

            }
            if (loWeb != null)
            {
                loWeb.Abort();
                loWeb.getMisMasterDetailsCompleted -= new EventHandler<getMisMasterDetailsCompletedEventArgs>(loWeb_getMisMasterDetailsCompleted);
                loWeb.IntrobreakupbrokmthCompleted -= new EventHandler<IntrobreakupbrokmthCompletedEventArgs>(loWeb_IntrobreakupbrokmthCompleted);
                loWeb.IntrocrossmonthCompleted -= new EventHandler<IntrocrossmonthCompletedEventArgs>(loWeb_IntrocrossmonthCompleted);
                loWeb.IntrobrokcompmthCompleted -= new EventHandler<IntrobrokcompmthCompletedEventArgs>(loWeb_IntrobrokcompmthCompleted);
                loWeb.IntrobrokmthCompleted -= new EventHandler<IntrobrokmthCompletedEventArgs>(loWeb_IntrobrokmthCompleted);

                loWeb = null;
            }




            // Criteria and filter strings are released.
            p_Error = null;
            lcFromToDate = null;
            lcSql = null;
            lcFileName = null;
            lcFirmSelected = null;
            lcProductFirmFilter = null;
            lcBranchFirmFilter = null;
            tcFirmFilter = null;
            tcProdFilter = null;
            tcBranchFilter = null;
            lcDateRange = null;
            strFormat = null;
            lcFinancialYear = null;
            strValue = null;

            // Combo handlers are detached before the combo fields are set to null below.
            cboFirmSelection.SelectedIndexChanged -= new RoutedEventHandler(cboFirmSelection_SelectedIndexChanged);
            cboFirmSelection.KeyDown -= new KeyEventHandler(cboFirmSelection_KeyDown);
            cboProduct.KeyDown -= new KeyEventHandler(cboProduct_KeyDown);
            cboBranch.KeyDown -= new KeyEventHandler(cboBranch_KeyDown);

            // Each list is cleared when present; the null assignment runs either way.
            if (lo != null) lo.Clear(); lo = null;
            if (FillIntrobreakupbrokmth != null) FillIntrobreakupbrokmth.Clear(); FillIntrobreakupbrokmth = null;
            if (FillIntrocrossmonth != null) FillIntrocrossmonth.Clear(); FillIntrocrossmonth = null;
            if (FillIntrobrokcompmth != null) FillIntrobrokcompmth.Clear(); FillIntrobrokcompmth = null;
            if (FillIntrobrokmth != null) FillIntrobrokmth.Clear(); FillIntrobrokmth = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (lstFields != null) lstFields.Clear(); lstFields = null;
            if (ListGrid != null) ListGrid.Clear(); ListGrid = null;
            if (ListsheetNames != null) ListsheetNames.Clear(); ListsheetNames = null;
            
            
            // The combos are unbound before their fields are set to null.
            cboFirmSelection.ItemsSource = null;
            cboProduct.ItemsSource = null;
            cboBranch.ItemsSource = null;
            Mylist = null;
            app = null;
            lo_GrdCls = null;
            lo_BarItm3 = null;


            strBuilder = null;
            dGrid = null;
            objSFD = null;
            LayoutRoot = null;
            lyoutTop = null;
            lblFirmNumber = null;
            cboFirmSelection = null;
            lblProduct = null;
            cboProduct = null;
            lblBranch = null;
            cboBranch = null;
            lblDateFrom = null;
            dtpStartDate = null;
            lblTo = null;
            dtpEndDate = null;
            lblOptionOn = null;
            nchkInclstkprice = null;
            navCrud = null;
            _CurrActionControl = null;
            layoutGroup5 = null;
            lblBrokLessThan1 = null;
            ntxtBrokLessThan1 = null;
            lblBrokLessThan2 = null;
            ntxtBrokLessThan2 = null;
            lblBrokLessThan3 = null;
            ntxtBrokLessThan3 = null;
            lblBrokLessThan4 = null;
            ntxtBrokLessThan4 = null;
            lblBrokLessThan5 = null;
            ntxtBrokLessThan5 = null;
            lblBrokLessThan6 = null;
            ntxtBrokLessThan6 = null;
            lyoutGrid = null;
            tbIntroducerMISRpt = null;
            tbZonalSummary = null;
            Col1 = null;
            Col2 = null;
            Col3 = null;
            Col4 = null;
            Col5 = null;
            Col6 = null;
            Col7 = null;
            Col8 = null;
            Col9 = null;
            // The grid field must still be set while its summaries, columns and source are
            // cleared; it is nulled only afterwards.
            grdIntrobrokmth.GroupSummary.Clear();
            grdIntrobrokmth.TotalSummary.Clear();
            grdIntrobrokmth.Columns.Clear();
            grdIntrobrokmth.ItemsSource = null;
            grdIntrobrokmth = null;
            grvwIntrobrokmth = null;
            tbMonthBreakup = null;
            Col10 = null;
            Col11 = null;
            Col12 = null;
            Col13 = null;
            Col14 = null;
            Col15 = null;
            Col16 = null;
            Col17 = null;
            grdIntrobrokcompmth.GroupSummary.Clear();
            grdIntrobrokcompmth.TotalSummary.Clear();
            grdIntrobrokcompmth.Columns.Clear();
            grdIntrobrokcompmth.ItemsSource = null;
            grdIntrobrokcompmth = null;
            grvwIntrobrokcompmth = null;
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
            grdIntrocrossmonth.GroupSummary.Clear();
            grdIntrocrossmonth.TotalSummary.Clear();
            grdIntrocrossmonth.Columns.Clear();
            grdIntrocrossmonth.ItemsSource = null;
            grdIntrocrossmonth = null;
            grvwPay = null;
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
            Col322 = null;
            Col324 = null;
            Col326 = null;
            Col328 = null;
            Col330 = null;
            Col332 = null;
            NCol1 = null;
            NCol2 = null;
            NCol7 = null;
            NCol8 = null;
            NCol9 = null;
            NCol10 = null;
            NCol11 = null;
            NCol12 = null;
            grdIntrobreakupbrokmth.GroupSummary.Clear();
            grdIntrobreakupbrokmth.TotalSummary.Clear();
            grdIntrobreakupbrokmth.Columns.Clear();
            grdIntrobreakupbrokmth.ItemsSource = null;
            grdIntrobreakupbrokmth = null;
            grvwFambreakupbrokmth = null;
            // Finally the data context and content are cleared, so the control no longer holds its
            // data or visual tree.
            this.DataContext = null;
            this.Content = null;
        }

        #endregion

        #region class
        /// <summary>
        /// Row type for text-query replies: the XML readers fill Str1 and Str2 from STR1 and STR2,
        /// whose meaning depends on the query, e.g. firm code and name, or product description and
        /// code.
        /// </summary>
        public class tblbrk
        {
            /// <summary>
            /// Backing fields for the three properties below.
            /// </summary>
            string mcStr1;
            string mcStr2;
            string mcStr3;

            public string Str1
            {
                set { mcStr1 = value; }
                get { return mcStr1; }
            }
            public string Str2
            {
                set { mcStr2 = value; }
                get { return mcStr2; }
            }

            public string Str3
            {
                set { mcStr3 = value; }
                get { return mcStr3; }
            }
        }
        #endregion
    }
    #endregion
}
