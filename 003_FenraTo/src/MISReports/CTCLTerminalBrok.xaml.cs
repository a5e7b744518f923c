/*
 * Runs five report screens in one control, chosen by the option string given to the constructor.
 * Options brPersonalAd2072 and brPersonalAd2093 are brokerage grids filtered by firm, product and
 * branch. brITTurnover1761 and brITTurnover1763 are turnover reports that can be shown in the
 * grid, printed or previewed. brPersonalAd2564 is a payment request status grid whose ticked rows
 * can be saved. The constructor builds the columns, toolbar callbacks and default dates, and for
 * the firm screens starts async loads of the firm list and the product/branch masters.
 * RefreshClick checks dates and filters and starts the matching service call; each Completed
 * handler detaches itself and binds its result to grdTermBrok, which the export, print and save
 * actions then use.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Xml.Linq;
using TalteTra;
using AppControls;
using Microsoft.CSharp.RuntimeBinder;
using Model;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ServiceReference1;


namespace FenraTo.MISReports
{
    public partial class CTCLTerminalBrok : BaseControl, IBaseControl
    {
        // Row of the firm list (STR1, STR2), as the sibling MIS screens declare it.
        public class tblbrk
        {
            /// <summary>
            /// Firm code from the STR1 column. It is shown in the combo (DisplayMember), matched
            /// against CurrentCompany.Firmnumber for the default selection, and joined into the
            /// firm filters.
            /// </summary>
            public String Str1 { get; set; }
            /// <summary>
            /// Firm name from the STR2 column, used as the combo's ValueMember.
            /// </summary>
            public String Str2 { get; set; }
        }

        /// <summary>
        /// Created only for the firm-based options, in the constructor, and used for the single
        /// firm-list query.
        /// </summary>
        private FenraTo.ServiceReference1.Service1Client loServProxy = null;
        /// <summary>
        /// A fresh client is created before most requests. Each completion handler detaches from
        /// whatever client this field holds when it runs. That is the client that raised the event,
        /// provided no other request has replaced the field in the meantime.
        /// </summary>
        private FenraTo.MISReportProxy.MISReportsServiceClient loMISProxy = null;
        /// <summary>
        /// Client for settlement details, created in CallSettlementDetails each time the settlement
        /// list has to be loaded.
        /// </summary>
        private FenraTo.QueryDataProxy.QuanevoDataServiceClient objQuanevo = null;
        /// <summary>
        /// Client for the preview ("Window") path of brITTurnover1761/1763. It returns the zipped
        /// data that the report classes read.
        /// </summary>
        private FenraTo.ReportDataProxy.MyServiceClient loReportProxy = null;
        /// <summary>
        /// Shared by the role check (CheckRole) and by the export logging in ExcelClick. Each of
        /// these creates a new client and stores it here.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        #region Api Change
        /// <summary>
        /// The running application; its gcUserid is put into the firm-list SQL so only firms open
        /// to this operator are listed.
        /// </summary>
        public App app = (App)System.Windows.Application.Current;
        #endregion

        /// <summary>
        /// Passed into LD_DataSetAsync and overwritten with the status string returned by that
        /// call.
        /// </summary>
        string p_Error;
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// The print dialog window. It exists only while the dialog is open and is cleared in
        /// dxBillPrint_Closed.
        /// </summary>
        BaseDXWindow dxBillPrint = null;
        /// <summary>
        /// The print options control hosted in dxBillPrint. It is read and then dropped in
        /// usrPrintOption_OkClickEvent.
        /// </summary>
        BillPrintOption usrPrintOption = null;
        /// <summary>
        /// Replaced by the dialog's choice when OK is clicked. Its OutputIndex picks the Print or
        /// Window path and the PrintData mode in the completion handler.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();

        #region Declaration

        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Item counts of the loaded masters. ExcelClick compares the selected counts with these to
        /// write "ALL" in the report header.
        /// </summary>
        int lnProductCount = 0;
        int lnBranchCount = 0;
        /// <summary>
        /// Set to 1 when nchkInclstkprice is ticked and 0 otherwise, then sent to the firm-based
        /// report calls.
        /// </summary>
        int tnInclstkprice = 0;
        int lnFirmCount = 0;
        int _settlement = 0;

        string Options = string.Empty;
        string lcSql = string.Empty;
        string lcFirmSelected = string.Empty;
        string lcProductFirmFilter = string.Empty;
        string lcBranchFirmFilter = string.Empty;
        string lcFirmFilter = string.Empty;
        string lcProdFilter = string.Empty;
        string lcBranchFilter = string.Empty;
        string lcUserid = string.Empty;
        string lcUserpass = string.Empty;
        string lcDateRange = string.Empty;

        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;

        string lcProductString = string.Empty;
        string lcFirmstring = string.Empty;
        string lcBranchString = string.Empty;
        string lcOptStrikePrice = string.Empty;
        string lcDate = string.Empty;
        string sRepHdr = string.Empty;
        string lcExcelSheetFilename = string.Empty;
        string lcStr = string.Empty;
        string exch = string.Empty;
        string lcReportNo = string.Empty;
        string _Title = string.Empty;
        /// <summary>
        /// Copy count passed to the turnover print and preview calls, worked out in
        /// usrPrintOption_OkClickEvent.
        /// </summary>
        int lnCopies = 0;
        /// <summary>
        /// Sort key chosen in the print dialog (ClientName, ClientNamedesc, ClientCode or
        /// ClientCodedesc), passed to the turnover calls.
        /// </summary>
        string tcReportOutput = string.Empty;
        bool lRefreshedClicked = false;
        /// <summary>
        /// Result of the CHANGEPAYREQSTATUS role check. It is false until that check returns true,
        /// and it gates the Save button every time results load.
        /// </summary>
        bool lSaveAllowed = false;
        string lcFileName = string.Empty;

        /// <summary>
        /// Each list holds the last result of one report call. The grid is bound straight to it,
        /// and the select-all handlers cast the grid source back to ChangePytRqStatusSC.
        /// </summary>
        List<InstturnbrokerageSC> FillInstturnbrokerage = null;
        List<SCCTCLTerminalBrok> FillCTCLTerminalBrok = null;
        List<ITTurnoverSummarySC> FillITTurnover = null;
        List<ChangePytRqStatusSC> FillChangePytReq = null;
        List<GetBranchMaster> lstBranch = null;
        List<GetProductMaster> lstProduct = null;
        List<getSettlementMaster> _listSettlementEntity = null;
        List<getSettlementMaster> _ListFilled = null;
        List<getSettlementMaster> _listselected = null;
        /// <summary>
        /// Unpacked container list from the master-details calls. Its entries are unpacked in a
        /// fixed position order by each handler.
        /// </summary>
        List<ListContainer> lo = null;
        List<ChangePytRqStatusSC> listChangePayStat = null;
        List<ChangePytRqStatusSC> ChangePayStatYearTemp = null;
        List<tbllds> lstShortcutInfo = null;
        IList IlstcboProduct = null;
        IList IlstcboBranch = null;
        #endregion

        #region Api Change
        /// <summary>
        /// Menu name and id recorded through OptionHistoryAsync when an export is made; set per
        /// option in ExcelClick.
        /// </summary>
        private string lcMainMenu = string.Empty;
        private string lcMenuName = string.Empty;
        private int lnMenuUniqueID = 0;
        #endregion



        #region Constructor

        /// <summary>
        /// The option string decides the report code, the columns, which inputs show, and which
        /// services load. ShortCutBind, GridColumnGenerator and ButtonFuncCall all read Options, so
        /// it must be stored before they run. Any exception is logged, and the control is left set
        /// up only as far as it got.
        /// </summary>
        public CTCLTerminalBrok(string option)
        {
            try
            {
                InitializeComponent();
                Options = option;

                ShortCutBind();

                _CurrActionControl = navCrud;
                GridColumnGenerator();
                ButtonFuncCall();

                navCrud.EnableButton(ButtonType.Export, false);

                // Only these four options get a grid report code here; brPersonalAd2072 keeps
                // whatever the grid defines.
                if (Options == "brPersonalAd2093")
                {
                    grvwTermBrok.ReportCode = "443";
                }
                else if (Options == "brITTurnover1761")
                {
                    grvwTermBrok.ReportCode = "444";
                }
                else if (Options == "brITTurnover1763")
                {
                    grvwTermBrok.ReportCode = "445";
                }
                else if (Options == "brPersonalAd2564")
                {
                    grvwTermBrok.ReportCode = "446";
                }

                // CurrentCompany dates are strings in dd/MM/yyyy form, parsed with en-GB culture.
                // Without a company start date, both pickers default to today.
                if (CurrentCompany.Startdate != null)
                {
                    dtpStartDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }
                else
                {
                    dtpStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }

                // These three options do not filter by firm, branch or product, so those inputs
                // are hidden and no master data is requested. Only brPersonalAd2564 gets a Save
                // button, which starts disabled until the role check allows it.
                if (Options == "brITTurnover1761" || Options == "brITTurnover1763" || Options == "brPersonalAd2564")
                {
                    lblFirmNumber.Visibility = System.Windows.Visibility.Collapsed;
                    lblBranch.Visibility = System.Windows.Visibility.Collapsed;
                    lblProduct.Visibility = System.Windows.Visibility.Collapsed;
                    lblOptionOn.Visibility = System.Windows.Visibility.Collapsed;

                    dtpEndDate.EditValue = DateTime.Now;

                    if (Options == "brPersonalAd2564")
                    {
                        navCrud.ShowSave = true;
                        navCrud.EnableButton(ButtonType.Save, false);
                    }
                }
                else
                {
                    // Firm screens only: the firm list and the product/branch masters are fetched
                    // in parallel, and each result fills its own combo when it arrives.
                    loServProxy = ServiceFactory.CreateService1Client();
                    loMISProxy = ServiceFactory.CreateMISReportsClient();

                    // Space opens the combo popup; see the KeyDown handlers for how long they stay
                    // attached.
                    cboFirmSelection.KeyDown += new KeyEventHandler(cboFirmSelection_KeyDown);
                    cboProduct.KeyDown += new KeyEventHandler(cboProduct_KeyDown);
                    cboBranch.KeyDown += new KeyEventHandler(cboBranch_KeyDown);

                    lcSql = null;
                    // Lists firms whose operator row matches the current user and financial year
                    // and is not restricted, ordered by firm name. Single quotes in the inserted
                    // values are doubled so they stay inside the SQL string literal.
                    lcSql = " Select tblFirmcreation.cUserfirmcode as STR1,tblFirmcreation.cFirmname as STR2 " +
                                " from tblFirmcreation,tblFirmoper tblFirmoper where tblFirmoper.cfirmnumber=tblFirmcreation.cUserFirmcode " +
                                " and tblFirmoper.crestrict!='Y' and tblFirmoper.cOperator='" + (app.gcUserid ?? string.Empty).Replace("'", "''") + "' " +
                                " and tblFirmoper.cLdfy='" + (Convert.ToString(CurrentCompany.FinancialYear) ?? string.Empty).Replace("'", "''") + "' Order by tblFirmcreation.cFirmname ";

                    loServProxy.LD_DataSetCompleted += new EventHandler<LD_DataSetCompletedEventArgs>(loServProxy_LD_DataSetCompleted);
                    // The query text goes to the service as UTF-16 bytes; the reply arrives zipped
                    // in loServProxy_LD_DataSetCompleted.
                    loServProxy.LD_DataSetAsync(System.Text.Encoding.Unicode.GetBytes(lcSql), p_Error);

                    loMISProxy.getMisMasterDetailsCompleted += new EventHandler<getMisMasterDetailsCompletedEventArgs>(loMISProxy_getMisMasterDetailsCompleted);
                    // Returns branches and products in one container; see the position order in
                    // the handler.
                    loMISProxy.getMisMasterDetailsAsync();
                }

                // For these options the end date is moved to the current moment, after the
                // defaults set above.
                if (Options == "brPersonalAd2093" || Options == "brITTurnover1761" || Options == "brITTurnover1763")
                {
                    dtpEndDate.DateTime = DateTime.Now;

                    if (Options == "brITTurnover1761" || Options == "brITTurnover1763")
                    {
                        navCrud.ShowPrint = true;
                    }
                }

                // Save rights are checked asynchronously; until the answer comes, Save stays
                // disabled.
                if (Options == "brPersonalAd2564")
                    CheckRole();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ServiceEvents

        /// <summary>
        /// Runs once per CheckRole call. It enables Save only when the first returned value
        /// converts to true. An empty result leaves lSaveAllowed false and Save disabled without a
        /// message.
        /// </summary>
        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= mOptionHistory_GetRolesDetailsCompleted;

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                if (e.Result != null && e.Result.Count > 0)
                {
                    lSaveAllowed = Convert.ToBoolean(e.Result[0]);
                    navCrud.EnableButton(ButtonType.Save, lSaveAllowed);
                    if (!lSaveAllowed)
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                    }
                }
            }
        }

        /// <summary>
        /// Only detaches itself; the logging result is not inspected.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Fills the firm combo from the zipped XML reply. It continues only when the status string
        /// starts with "99" and a result exists; any other status is shown to the user as is. A
        /// status shorter than two characters makes Substring throw, and the catch below logs that.
        /// </summary>
        void loServProxy_LD_DataSetCompleted(object sender, LD_DataSetCompletedEventArgs e)
        {
            loServProxy.LD_DataSetCompleted -= loServProxy_LD_DataSetCompleted;

            try
            {
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;

                        var zipName = e.Result.ZipName;
                        // A zip name beginning "01~" carries a message rather than data; it is
                        // shown and the handler stops.
                        if (zipName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(zipName);
                            return;
                        }

                        // The zip is unpacked to its .xml entry in memory and read as an XDocument
                        // whose root holds Ldtbl0, Ldtbl1, … row elements.
                        MemoryStream unZippedStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        StreamReader sr = new StreamReader(unZippedStream);
                        p_Error = e.p_Error;

                        var hd = XDocument.Load(sr).Root;
                        // Reads tables Ldtbl0 to Ldtbl2 into tblbrk rows; only the Ldtbl0 rows are
                        // bound to the firm combo.
                        for (Int32 iLoop = 0; iLoop <= 2; iLoop++)
                        {
                            var LoopTable = "Ldtbl" + iLoop.ToString();
                            if (hd.Elements(LoopTable) != null)
                            {
                                var Llnq = (from xmldata in hd.Descendants(LoopTable)
                                            select new tblbrk
                                            {
                                                Str1 = xmldata.Element("STR1").Value,
                                                Str2 = xmldata.Element("STR2").Value,
                                            }).ToList();

                                if (iLoop == 0)
                                {
                                    this.cboFirmSelection.ItemsSource = Llnq;
                                    lnFirmCount = Llnq.Count();
                                    this.cboFirmSelection.DisplayMember = "Str1";
                                    this.cboFirmSelection.ValueMember = "Str2";
                                    // The loop has no break, so if several rows match the
                                    // company's firm number, the last one becomes the selected
                                    // index.
                                    for (int ic = 0; ic <= (Llnq.Count - 1); ic++)
                                    {
                                        if (Llnq[ic].Str1.ToString() == CurrentCompany.Firmnumber)
                                        {
                                            this.cboFirmSelection.SelectedIndex = ic;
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
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the branch and product combos for the firm screens, with every item selected. With
        /// all items selected, RefreshClick sends empty product and branch filters. IsLoading is
        /// cleared even when unpacking fails.
        /// </summary>
        void loMISProxy_getMisMasterDetailsCompleted(object sender, getMisMasterDetailsCompletedEventArgs e)
        {
            try
            {
                loMISProxy.getMisMasterDetailsCompleted -= loMISProxy_getMisMasterDetailsCompleted;
                IsLoading = false;
                lo = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out lo))
                {
                    // In this reply, position 0 holds branches and position 1 holds products.
                    lstBranch = DeCompressor.Execute<List<GetBranchMaster>>(lo[0].ListItem);
                    cboBranch.ItemsSource = lstBranch;
                    lnBranchCount = lstBranch.Count;
                    cboBranch.DisplayMember = "BRANCHCODE";
                    cboBranch.ValueMember = "BRANCHCODE";
                    cboBranch.SelectAllItems();

                    lstProduct = DeCompressor.Execute<List<GetProductMaster>>(lo[1].ListItem);
                    cboProduct.ItemsSource = lstProduct;
                    lnProductCount = lstProduct.Count;
                    cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                    cboProduct.ValueMember = "NPRODUCTCODE";
                    cboProduct.SelectAllItems();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the brPersonalAd2093 result. The inputs are re-enabled before anything else, so
        /// the screen is usable again even when the call failed.
        /// </summary>
        void loMISProxy_getInstturnbrokerageCompleted(object sender, getInstturnbrokerageCompletedEventArgs e)
        {
            loMISProxy.getInstturnbrokerageCompleted -= loMISProxy_getInstturnbrokerageCompleted;
            lRefreshedClicked = false;
            EnableDisable(true);
            IsLoading = false;
            try
            {
                FillInstturnbrokerage = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillInstturnbrokerage))
                {
                    lcFileName = e.Result.ZipName;
                    lcXmlFileName = lcFileName;

                    // Export is enabled before the row count is checked. An empty result keeps
                    // Export enabled, shows the message, and leaves the grid as it was.
                    navCrud.EnableButton(ButtonType.Export, true);

                    if (FillInstturnbrokerage.Count == 0)
                    {
                        MessageHelper.Show("Data does not exist for Criteria Specified");
                        return;
                    }

                    grdTermBrok.ItemsSource = FillInstturnbrokerage;
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    navCrud.EnableButton(ButtonType.Export, false);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same pattern as the 2093 handler, for brPersonalAd2072 results of type
        /// SCCTCLTerminalBrok.
        /// </summary>
        void loMISProxy_CTCLTerminalBrokCompleted(object sender, CTCLTerminalBrokCompletedEventArgs e)
        {
            loMISProxy.CTCLTerminalBrokCompleted -= loMISProxy_CTCLTerminalBrokCompleted;
            lRefreshedClicked = false;
            EnableDisable(true);
            IsLoading = false;

            try
            {
                FillCTCLTerminalBrok = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillCTCLTerminalBrok))
                {
                    lcFileName = e.Result.ZipName;
                    lcXmlFileName = lcFileName;

                    navCrud.EnableButton(ButtonType.Export, true);

                    if (FillCTCLTerminalBrok.Count == 0)
                    {
                        MessageHelper.Show("Data does not exist for Criteria Specified");
                        return;
                    }

                    grdTermBrok.ItemsSource = FillCTCLTerminalBrok;
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    navCrud.EnableButton(ButtonType.Export, false);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reloads the product and branch combos after the firm selection changes. Unlike
        /// getMisMasterDetails, position 0 here holds products and position 1 holds branches, so
        /// the two handlers are not interchangeable.
        /// </summary>
        void loMISProxy_getCTCLMasterDetailsCompleted(object sender, getCTCLMasterDetailsCompletedEventArgs e)
        {
            loMISProxy.getCTCLMasterDetailsCompleted -= loMISProxy_getCTCLMasterDetailsCompleted;
            IsLoading = false;
            lo = null;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out lo))
            {
                lstProduct = DeCompressor.Execute<List<GetProductMaster>>(lo[0].ListItem);
                cboProduct.ItemsSource = lstProduct;
                lnProductCount = lstProduct.Count;
                cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                cboProduct.ValueMember = "NPRODUCTCODE";
                cboProduct.SelectAllItems();

                lstBranch = DeCompressor.Execute<List<GetBranchMaster>>(lo[1].ListItem);
                cboBranch.ItemsSource = lstBranch;
                lnBranchCount = lstBranch.Count;
                cboBranch.DisplayMember = "BRANCHCODE";
                cboBranch.ValueMember = "BRANCHCODE";
                cboBranch.SelectAllItems();
            }
        }

        /// <summary>
        /// Marks every settlement as selected, binds the list and rebuilds the combo text. On a
        /// failed call the combo is emptied and focus is moved back to the date box.
        /// </summary>
        void objQuanevo_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted;

            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                    && DeCompressor.Execute(e.Result, out _listSettlementEntity, false))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        foreach (var arg in _listSettlementEntity)
                            arg.NSelect = true;
                    }

                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    FormatComboString();
                }
                else
                {
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = string.Empty;
                    // Focus is queued on the dispatcher, so it runs after the current event
                    // processing finishes.
                    Dispatcher.BeginInvoke(() =>
                    {
                        dtTransaction.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Grid path of brITTurnover1761/1763: same binding pattern as the brokerage handlers, with
        /// ITTurnoverSummarySC rows.
        /// </summary>
        void loMISProxy_getITTurnoverReportCompleted(object sender, getITTurnoverReportCompletedEventArgs e)
        {
            loMISProxy.getITTurnoverReportCompleted -= loMISProxy_getITTurnoverReportCompleted;
            lRefreshedClicked = false;
            EnableDisable(true);
            IsLoading = false;
            try
            {
                FillITTurnover = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillITTurnover))
                {
                    lcFileName = e.Result.ZipName;
                    lcXmlFileName = lcFileName;

                    navCrud.EnableButton(ButtonType.Export, true);

                    if (FillITTurnover.Count == 0)
                    {
                        MessageHelper.Show("Data does not exist for Criteria Specified");
                        return;
                    }

                    grdTermBrok.ItemsSource = FillITTurnover;
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    navCrud.EnableButton(ButtonType.Export, false);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the Print path. The zipped output goes to PrintFactory.PrintData with a mode
        /// chosen from OutputIndex. A null result shows a message and moves focus to the start
        /// date.
        /// </summary>
        void loMISProxy_DosITTurnoverCompleted(object sender, DosITTurnoverCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                EnableDisable(true);

                loMISProxy.DosITTurnoverCompleted -= loMISProxy_DosITTurnoverCompleted;

                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        // OutputIndex 0 gives mode 1, 1 gives 2, and 3 gives 4. Index 2 never
                        // reaches here because the OK handler sends it down the Window path. Any
                        // other index prints nothing.
                        if (_PrintOptionsSC.OutputIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null);
                        }

                        else if (_PrintOptionsSC.OutputIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null);
                        }

                        else if (_PrintOptionsSC.OutputIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", dtpStartDate);
                }
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads payment request rows for brPersonalAd2564. Save is tied to lSaveAllowed, so a user
        /// without the role never gets Save even with rows loaded.
        /// </summary>
        void loMISProxy_getChangePymtReqStatusCompleted(object sender, getChangePymtReqStatusCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                EnableDisable(true);
                // Export is enabled as soon as the call returns, and Save only if the role check
                // allowed it. They are disabled again below if the call failed or no rows came back.
                navCrud.EnableButton(ButtonType.Export, true);
                navCrud.EnableButton(ButtonType.Save, lSaveAllowed);

                loMISProxy.getChangePymtReqStatusCompleted -= loMISProxy_getChangePymtReqStatusCompleted;
                FillChangePytReq = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out FillChangePytReq))
                {
                    var zipName = e.Result.ZipName;
                    lcXmlFileName = zipName;

                    if (FillChangePytReq.Count == 0)
                    {
                        navCrud.EnableButton(ButtonType.Export, false);
                        navCrud.EnableButton(ButtonType.Save, false);
                        MessageHelper.Show("Data does not exist for Criteria Specified");
                        return;
                    }

                    grdTermBrok.ItemsSource = FillChangePytReq;
                    lyoutTop.IsCollapsed = true;
                }
                else
                {
                    navCrud.EnableButton(ButtonType.Export, false);
                    navCrud.EnableButton(ButtonType.Save, false);
                }
            }

            catch (Exception ex)
            {
                EnableDisable(true);
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Confirms the save of ticked rows. IsLoading is cleared, but the inputs disabled in
        /// SaveClick are not re-enabled here.
        /// </summary>
        void loMISProxy_SaveChangePymtReqStatusCompleted(object sender, SaveChangePymtReqStatusCompletedEventArgs e)
        {
            loMISProxy.SaveChangePymtReqStatusCompleted -= loMISProxy_SaveChangePymtReqStatusCompleted;

            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Data Saved Successfully", "Save Data");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Window path of the turnover reports. The zip is unpacked to .xml, and a report object
        /// for the option is filled with company details and the picked dates, then opened through
        /// ReportModel. On any error, focus goes back to the date box.
        /// </summary>
        void loReportProxy_getITTurnoverSummCompleted(object sender, getITTurnoverSummCompletedEventArgs e)
        {
            try
            {
                loReportProxy.getITTurnoverSummCompleted -= loReportProxy_getITTurnoverSummCompleted;
                IsLoading = false;

                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    if (Options == "brITTurnover1761")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        FenraTo.Web.Reports.ITSummRpt rpt1761 = new FenraTo.Web.Reports.ITSummRpt();
                        rpt1761.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        rpt1761.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        rpt1761.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                        rpt1761.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                        rpt1761.Parameters["pcStartDate"].Value = dtpStartDate.DateTime.ToString("dd/MM/yyyy");
                        rpt1761.Parameters["pcEndDate"].Value = dtpEndDate.DateTime.ToString("dd/MM/yyyy");
                        // The report gets the zip name without its extension, for example
                        // "Report.zip" becomes "Report", to find the unpacked data.
                        rpt1761.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(rpt1761, this, null, true);
                    }
                    else if (Options == "brITTurnover1763")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        FenraTo.Web.Reports.ITDetlRpt rpt1763 = new FenraTo.Web.Reports.ITDetlRpt();
                        rpt1763.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        rpt1763.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        rpt1763.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                        rpt1763.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                        rpt1763.Parameters["pcStartDate"].Value = dtpStartDate.DateTime.ToString("dd/MM/yyyy");
                        rpt1763.Parameters["pcEndDate"].Value = dtpEndDate.DateTime.ToString("dd/MM/yyyy");
                        rpt1763.Parameters["cRptZipFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(rpt1763, this, null, true);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() =>
                {
                    dtTransaction.Focus();
                });
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Events

        /// <summary>
        /// Rebuilds the exchange/book/settlement text after the user changes ticks in the popup.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        /// <summary>
        /// Fetches settlements for the transaction date only when needed. It fetches when the combo
        /// has no list at all, or when the loaded list has no NM, NN or RN entry for that date. If
        /// the combo holds an empty list, nothing is fetched.
        /// </summary>
        private void DateSearchClick_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboExchangeBooktype.ItemsSource != null)
                {
                    _ListFilled = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;

                    if (_ListFilled.Count > 0)
                    {
                        var iCount = _ListFilled
                            .Where(p => p.OP_DATE == dtTransaction.DateTime.Date
                                && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();

                        if (iCount == 0)
                            CallSettlementDetails();
                    }
                }
                else
                    CallSettlementDetails();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region FirmCombo Events

        /// <summary>
        /// Rebuilds the product and branch masters for the firms now selected, so those combos only
        /// offer items of those firms.
        /// </summary>
        void cboFirmSelection_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                lcSql = string.Empty;

                lcFirmSelected = string.Empty;
                lcProductFirmFilter = string.Empty;
                lcBranchFirmFilter = string.Empty;

                for (int i = 0; i <= cboFirmSelection.SelectedItems.Count - 1; i++)
                {
                    // Codes are trimmed, quote-doubled and comma-joined; firms F1 and F2 give
                    // "F1,F2," before trimming.
                    lcFirmSelected = lcFirmSelected + (cboFirmSelection.SelectedItems[i] as tblbrk).Str1.ToString().Trim().Replace("'", "''") + ",";
                }
                // Drops the trailing comma only when the text is longer than two characters. A
                // single one-character code such as "X," is left as it is.
                if (lcFirmSelected.Length > 2) lcFirmSelected = lcFirmSelected.Substring(0, (lcFirmSelected.Length - 1));

                if (lcFirmSelected.Trim() != string.Empty)
                {
                    // Each comma becomes an OR clause. "F1,F2" yields (tblProduct.cfirmnumber='F1'
                    // Or tblProduct.cfirmnumber='F2'), and likewise for Branch.Firmnumber. With no
                    // firm selected, both filters are empty strings.
                    lcProductFirmFilter = lcProductFirmFilter + " (tblProduct.cfirmnumber='" + lcFirmSelected.Replace(",", "' Or tblProduct.cfirmnumber='") + "') ";
                    lcBranchFirmFilter = lcBranchFirmFilter + " (Branch.Firmnumber='" + lcFirmSelected.Replace(",", "' Or Branch.Firmnumber='") + "') ";
                }


                IsLoading = true;

                // A new client is made for each selection change, so the handler below attaches to
                // that client only.
                loMISProxy = ServiceFactory.CreateMISReportsClient();
                loMISProxy.getCTCLMasterDetailsCompleted += new EventHandler<getCTCLMasterDetailsCompletedEventArgs>(loMISProxy_getCTCLMasterDetailsCompleted);
                loMISProxy.getCTCLMasterDetailsAsync(lcProductFirmFilter, lcBranchFirmFilter);
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Detaches itself on the first key press of any key, so Space opens the popup only if it
        /// is the first key pressed in the combo. The product and branch handlers behave the same
        /// way.
        /// </summary>
        void cboFirmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            cboFirmSelection.KeyDown -= cboFirmSelection_KeyDown;
            if (e.Key == Key.Space)
            {
                cboFirmSelection.ShowPopup();
            }
        }

        #endregion

        #region ProductCombo Events

        void cboProduct_KeyDown(object sender, KeyEventArgs e)
        {
            cboProduct.KeyDown -= cboProduct_KeyDown;
            if (e.Key == Key.Space)
            {
                cboProduct.ShowPopup();
            }
        }

        #endregion

        #region BranchCombo Events

        void cboBranch_KeyDown(object sender, KeyEventArgs e)
        {
            cboBranch.KeyDown -= cboBranch_KeyDown;
            if (e.Key == Key.Space)
            {
                cboBranch.ShowPopup();
            }
        }

        #endregion

        /// <summary>
        /// Clears ticks on the payment request grid. Every row of the list is contained in that
        /// list, so NSELECT becomes 0 on all rows, including rows hidden by a grid filter. The
        /// source is set to null and back so the grid rereads the changed values.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                listChangePayStat = grdTermBrok.ItemsSource as List<ChangePytRqStatusSC>;
                if (listChangePayStat != null)
                {
                    ChangePayStatYearTemp = new List<ChangePytRqStatusSC>();
                    for (int i = 0; i < grdTermBrok.VisibleRowCount; i++)
                    {
                        ChangePytRqStatusSC item = grdTermBrok.GetRow(i) as ChangePytRqStatusSC;
                        ChangePayStatYearTemp.Add(item);
                    }
                    listChangePayStat.Select(x => x).ToList().ForEach(y => y.NSELECT = listChangePayStat.Contains(y) ? 0 : y.NSELECT);
                    grdTermBrok.ItemsSource = null;
                    grdTermBrok.ItemsSource = listChangePayStat;
                }
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ticks only the rows the grid currently shows (VisibleRowCount, GetRow). Rows hidden by a
        /// filter keep their NSELECT, and rebinding makes the grid pick up the change.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                listChangePayStat = grdTermBrok.ItemsSource as List<ChangePytRqStatusSC>;
                if (listChangePayStat != null)
                {
                    ChangePayStatYearTemp = new List<ChangePytRqStatusSC>();
                    for (int i = 0; i < grdTermBrok.VisibleRowCount; i++)
                    {
                        ChangePytRqStatusSC item = grdTermBrok.GetRow(i) as ChangePytRqStatusSC;
                        ChangePayStatYearTemp.Add(item);
                    }

                    listChangePayStat.Select(x => x).ToList().ForEach(y => y.NSELECT = ChangePayStatYearTemp.Contains(y) ? 1 : y.NSELECT);
                    grdTermBrok.ItemsSource = null;
                    grdTermBrok.ItemsSource = listChangePayStat;
                }
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region UserMethods

        /// <summary>
        /// Asks the addon service for the CHANGEPAYREQSTATUS right; the answer sets Save in
        /// mOptionHistory_GetRolesDetailsCompleted.
        /// </summary>
        void CheckRole()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("CHANGEPAYREQSTATUS", "", "");
        }

        /// <summary>
        /// Passes the combo to Helper.ExchBookSettle when at least one settlement is ticked, and
        /// clears the text otherwise. Both string outputs of the helper are written into exch. It
        /// reads _listSettlementEntity, so it needs a settlement list to have been loaded.
        /// </summary>
        void FormatComboString()
        {
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected != null && _listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;

                FenraTo.Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out _settlement, "");
            }
            else
                cboExchangeBooktype.Text = string.Empty;
        }

        /// <summary>
        /// Connects toolbar buttons to this screen's actions. Refresh always uses the "Screen"
        /// path; the "Print" and "Window" paths come only from the print dialog. Save is connected
        /// only for brPersonalAd2564.
        /// </summary>
        void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () => { RefreshClick("Screen"); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            if (Options == "brPersonalAd2564")
            {
                navCrud.SaveFunc = () => { SaveClick(); return true; };
            }
        }

        /// <summary>
        /// Turns on the base control's shortcut-key panel, filled earlier by ShortCutBind.
        /// </summary>
        void InfoClick()
        {

            ShowShortcutKeyInfo = true;

        }

        /// <summary>
        /// Lists the shortcut keys shown in the info panel; the Save entry is added only for
        /// brPersonalAd2564, together with its role name.
        /// </summary>
        void ShortCutBind()
        {

            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (Options == "brPersonalAd2564")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CHANGEPAYREQSTATUS" });
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

        }

        #region Validations

        /// <summary>
        /// Accepts text with exactly three "/"-separated parts and builds a date as month/day/year,
        /// so a string in the form M/D/YYYY passes. Bad numbers or an out-of-range date throw, are
        /// logged, and return false.
        /// </summary>
        private static bool ValidateDate2(string DateString)
        {
            try
            {
                string[] s = DateString.Split(new string[] { "/" }, StringSplitOptions.None);
                if (s.GetUpperBound(0) == 2)
                {
                    DateTime newDate = new DateTime(Convert.ToInt32(s[2].ToString()), Convert.ToInt32(s[0].ToString()), Convert.ToInt32(s[1].ToString()));
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Checks the dates, then starts the service call that fits the option and p_Opt ("Screen",
        /// "Print" or "Window"). Every failed check shows a message focused on the offending input
        /// and returns before anything is sent.
        /// </summary>
        void RefreshClick(string p_Opt)
        {
            try
            {
                #region Check Date Empty
                if (string.IsNullOrWhiteSpace(dtpStartDate.Text))
                {
                    MessageHelper.Show("Start Date Cannot be Empty", "Date Problem", dtpStartDate);
                    return;
                }

                if (string.IsNullOrWhiteSpace(dtpEndDate.Text))
                {
                    MessageHelper.Show("End Date Cannot be Empty", "Date Problem", dtpEndDate);
                    return;
                }

                // Dates are compared through their EditValue; equal dates are allowed.
                if (Convert.ToDateTime(dtpEndDate.EditValue) < Convert.ToDateTime(dtpStartDate.EditValue))
                {
                    MessageHelper.Show("End Date Cannot be Less then Start Date", "Date Problem", dtpEndDate);
                    return;
                }
                #endregion

                #region DateRange
                // Only the firm-based screens are held to the company's global date range. The
                // check runs only when the company has a start date.
                if (Options != "brITTurnover1761" && Options != "brITTurnover1763" && Options != "brPersonalAd2564")
                {
                    if (CurrentCompany.Startdate != null)
                    {
                        lcDateRange = string.Empty;
                        lcDateRange = " From Date/To Date Should be in the Range ( " + CurrentCompany.GlobalStartdate.ToString() + " - " + CurrentCompany.GlobalEnddate.ToString() + " ) ";

                        if (Convert.ToDateTime(dtpStartDate.EditValue) < DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                        {
                            MessageHelper.Show(lcDateRange, "Date Problem", dtpStartDate);
                            return;
                        }

                        if (Convert.ToDateTime(dtpEndDate.EditValue) > DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                        {
                            MessageHelper.Show(lcDateRange, "Date Problem", dtpEndDate);
                            return;
                        }
                    }
                }
                #endregion

                #region ParameterCheck
                // The dates are parsed from the displayed text after year4Dig, as dd/MM/yyyy.
                // Because they are declared dynamic, the service calls below are bound at run
                // time.
                dynamic opDtStart = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dynamic opDtEnd = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Turnover reports: "Print" goes to DosITTurnover, "Window" to the report preview
                // service, and anything else fills the grid.
                if ((Options == "brITTurnover1761" || Options == "brITTurnover1763"))
                {
                    if (p_Opt == "Print")
                    {
                        IsLoading = true;

                        loMISProxy = ServiceFactory.CreateMISReportsClient();
                        loMISProxy.DosITTurnoverCompleted += new EventHandler<DosITTurnoverCompletedEventArgs>(loMISProxy_DosITTurnoverCompleted);
                        loMISProxy.DosITTurnoverAsync(opDtStart, opDtEnd, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, Options, tcReportOutput);
                    }
                    else if (p_Opt == "Window")
                    {
                        IsLoading = true;

                        loReportProxy = ServiceFactory.CreateMyReportsClient();
                        loReportProxy.getITTurnoverSummCompleted += new EventHandler<getITTurnoverSummCompletedEventArgs>(loReportProxy_getITTurnoverSummCompleted);
                        loReportProxy.getITTurnoverSummAsync(opDtStart, opDtEnd, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, Options, tcReportOutput);
                    }
                    else
                    {
                        IsLoading = true;
                        EnableDisable(false);
                        lRefreshedClicked = true;

                        loMISProxy = ServiceFactory.CreateMISReportsClient();
                        loMISProxy.getITTurnoverReportCompleted += new EventHandler<getITTurnoverReportCompletedEventArgs>(loMISProxy_getITTurnoverReportCompleted);
                        loMISProxy.getITTurnoverReportAsync(opDtStart, opDtEnd, Options);
                    }
                }
                else if (Options == "brPersonalAd2564")
                {
                    IsLoading = true;
                    // Clear Data Grid Before We Search
                    grdTermBrok.ItemsSource = null;
                    loMISProxy = ServiceFactory.CreateMISReportsClient();
                    loMISProxy.getChangePymtReqStatusCompleted += new EventHandler<getChangePymtReqStatusCompletedEventArgs>(loMISProxy_getChangePymtReqStatusCompleted);
                    loMISProxy.getChangePymtReqStatusAsync(opDtStart, opDtEnd);

                }
                else
                {
                    // Filters are rebuilt from scratch on every refresh so that values from the
                    // previous run do not carry over.
                    lcFirmFilter = string.Empty;
                    lcProdFilter = string.Empty;
                    lcBranchFilter = string.Empty;
                    tnInclstkprice = 0;

                    lcUserid = ((App)System.Windows.Application.Current).gcUserid;
                    lcUserpass = ((App)System.Windows.Application.Current).gcUserPass;

                    if (p_Opt == "Screen")
                    {
                        grdTermBrok.ItemsSource = null;
                    }

                    lRefreshedClicked = false;

                    // At least one firm must be selected before products and branches are read.
                    if (cboFirmSelection.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Firm Number to Retrieve Data", "Firm Problem", cboFirmSelection);
                        return;
                    }

                    if (cboFirmSelection.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Firm number to Retrieve Data", "", cboFirmSelection);
                        return;
                    }

                    for (int i = 0; i <= cboFirmSelection.SelectedItems.Count - 1; i++)
                    {
                        // The firm list keeps its trailing comma. Unlike the product and branch
                        // lists it is not trimmed, and it is not quote-doubled here.
                        lcFirmFilter = lcFirmFilter + (cboFirmSelection.SelectedItems[i] as tblbrk).Str1.ToString().Trim() + ",";
                    }

                    if (cboProduct.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Product to Retrieve Data", "", cboProduct);
                        return;
                    }

                    // When every loaded product is selected, the loop stops on its first pass and
                    // the filter stays empty, meaning no product restriction. With five products
                    // of which two are selected, it sends their two codes.
                    IlstcboProduct = (IList)cboProduct.ItemsSource;

                    for (int i = 0; i <= cboProduct.SelectedItems.Count - 1; i++)
                    {
                        if (IlstcboProduct.Count == cboProduct.SelectedItems.Count)
                        {
                            lcProdFilter = string.Empty;
                            break;
                        }

                        lcProdFilter = lcProdFilter + (cboProduct.SelectedItems[i] as GetProductMaster).NPRODUCTCODE.ToString().Trim() + ",";
                    }

                    // Trims the final comma under the same length rule as the firm selection.
                    if (lcProdFilter.Length > 2) lcProdFilter = lcProdFilter.Substring(0, (lcProdFilter.Length - 1));

                    if (cboBranch.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Branch to Retrieve Data", "Branch Problem", cboBranch);
                        return;
                    }

                    // Branches follow the product rule: all selected gives an empty filter,
                    // otherwise a comma list of branch codes.
                    IlstcboBranch = (IList)cboBranch.ItemsSource;

                    for (int i = 0; i <= cboBranch.SelectedItems.Count - 1; i++)
                    {
                        if (IlstcboBranch.Count == cboBranch.SelectedItems.Count)
                        {
                            lcBranchFilter = string.Empty;
                            break;
                        }

                        lcBranchFilter = lcBranchFilter + (cboBranch.SelectedItems[i] as GetBranchMaster).BRANCHCODE.ToString().Trim() + ",";
                    }
                    if (lcBranchFilter.Length > 2) lcBranchFilter = lcBranchFilter.Substring(0, (lcBranchFilter.Length - 1));


                    if (nchkInclstkprice.IsChecked == true)
                    {
                        tnInclstkprice = 1;
                    }
                    else
                    {
                        tnInclstkprice = 0;
                    }

                    // Inputs stay disabled until the completion handler calls EnableDisable(true).
                    IsLoading = true;
                    EnableDisable(false);
                    lRefreshedClicked = true;

                    loMISProxy = ServiceFactory.CreateMISReportsClient();

                    // Only these two options send a request from this branch.
                    if (Options == "brPersonalAd2072")
                    {
                        loMISProxy.CTCLTerminalBrokCompleted += new EventHandler<CTCLTerminalBrokCompletedEventArgs>(loMISProxy_CTCLTerminalBrokCompleted);
                        loMISProxy.CTCLTerminalBrokAsync(lcFirmFilter, opDtStart, opDtEnd, lcBranchFilter, lcProdFilter, tnInclstkprice);
                    }
                    else if (Options == "brPersonalAd2093")
                    {
                        loMISProxy.getInstturnbrokerageCompleted += new EventHandler<getInstturnbrokerageCompletedEventArgs>(loMISProxy_getInstturnbrokerageCompleted);
                        loMISProxy.getInstturnbrokerageAsync(lcFirmFilter, opDtStart, opDtEnd, lcBranchFilter, lcProdFilter, tnInclstkprice);
                    }
                }
                #endregion

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the loaded grid to Excel with a header built from the current filters. It does
        /// nothing when the grid has no source. The export is also logged through the addon
        /// service, without waiting for an answer.
        /// </summary>
        void ExcelClick()
        {
            try
            {
                if (grdTermBrok.ItemsSource != null)
                {
                    IsLoading = true;
                    // Clears any grid filter so the grid shows every loaded row when it is handed
                    // to the exporter.
                    grdTermBrok.FilterString = null;

                    lcProductString = string.Empty;
                    lcFirmstring = string.Empty;
                    lcBranchString = string.Empty;
                    lcOptStrikePrice = string.Empty;
                    lcDate = string.Empty;

                    // A combo counts as "ALL" when its selected count equals the number loaded.
                    // Otherwise the combo's display text is written into the header.
                    if (cboFirmSelection.SelectedItems.Count == lnFirmCount)
                    {
                        lcFirmstring = "Firm Number : ALL ";
                    }
                    else
                    {
                        lcFirmstring = "Firm Number : " + cboFirmSelection.DisplayText;
                    }

                    if (cboProduct.SelectedItems.Count == lnProductCount)
                    {
                        lcProductString = "Product : ALL ";
                    }
                    else
                    {
                        lcProductString = "Product : " + cboProduct.DisplayText;
                    }
                    if (cboBranch.SelectedItems.Count == lnBranchCount)
                    {
                        lcBranchString = " Branch : ALL ";
                    }
                    else
                    {
                        lcBranchString = " Branch : " + cboBranch.DisplayText;
                    }
                    if (nchkInclstkprice.IsChecked == true)
                    {
                        lcOptStrikePrice = " Option on / Price + Premium : Yes ";
                    }
                    else
                    {
                        lcOptStrikePrice = " Option on / Price + Premium : No ";
                    }

                    lcDate = " Date From : " + dtpStartDate.DisplayText + " To : " + dtpEndDate.DisplayText;

                    sRepHdr = string.Empty;
                    lcExcelSheetFilename = string.Empty;
                    if (Options == "brPersonalAd2072")
                    {
                        lcMainMenu = "PersonalAddonII";
                        lcMenuName = "CTCL Terminal Brokerage - Excel Click";
                        lnMenuUniqueID = 2072;
                        // Header parts are separated by "|": the title with the financial year,
                        // then the date line, then the firm, product, branch and option texts run
                        // together.
                        sRepHdr = "CTCL TERMINAL BROKERAGE FOR THE FINANCIAL YEAR  "
                           + CurrentCompany.FinancialYear + "|" + lcDate + "|" + lcFirmstring + lcProductString + lcBranchString + lcOptStrikePrice;
                        lcExcelSheetFilename = "CTCLTermBrok";
                    }
                    else if (Options == "brPersonalAd2093")
                    {
                        lcMainMenu = "PersonalAddonII";
                        lcMenuName = "Institutional Turnover Brokerage - Excel Click";
                        lnMenuUniqueID = 2093;
                        sRepHdr = "INSTITUTION TURNOVER BROKERAGE FOR THE FINANCIAL YEAR  "
                          + CurrentCompany.FinancialYear + "|" + lcDate + "|" + lcFirmstring + lcProductString + lcBranchString + lcOptStrikePrice;
                        lcExcelSheetFilename = "InstTurnBrok";

                    }
                    else if (Options == "brITTurnover1761")
                    {
                        lcMainMenu = "MISReports";
                        lcMenuName = "IT Turnover Report - Summary Report - Excel Click";
                        lnMenuUniqueID = 1761;
                        // The turnover and payment screens put only the title and dates in the
                        // header; the filter texts built above are not used for them.
                        sRepHdr = "I.T. LIMIT PER CONTRACT REPORT FOR THE FINANCIAL YEAR  " + CurrentCompany.FinancialYear + "|" + lcDate;
                        lcExcelSheetFilename = "InstTurnBrok";
                    }
                    else if (Options == "brITTurnover1763")
                    {
                        lcMainMenu = "MISReports";
                        lcMenuName = "IT Turnover Report - Detail Report - Excel Click";
                        lnMenuUniqueID = 1763;
                        sRepHdr = "TURNOVER OF CLIENTS ABOVE RS. 100000/- FOR INCOME TAX FOR THE FINANCIAL YEAR  " + CurrentCompany.FinancialYear + "|" + lcDate;
                        lcExcelSheetFilename = "InstTurnBrok";
                    }
                    else if (Options == "brPersonalAd2564")
                    {
                        lcMainMenu = "PersonalAddonI";
                        lcMenuName = "Change Payment Request Status - Excel Click";
                        lnMenuUniqueID = 2564;
                        sRepHdr = "CHANGE PAYMENT REQUEST STATUS FOR THE FINANCIAL YEAR  " + CurrentCompany.FinancialYear + "|" + lcDate;
                        lcExcelSheetFilename = "ChangePayReqSt";
                    }

                    // Records which menu action was used; the handler only detaches itself.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID);

                    // A non-empty return string from the exporter is shown to the user.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdTermBrok, lcExcelSheetFilename, lcExcelSheetFilename, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Export Done");
                    }

                    IsLoading = false;
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Enables or disables the filter inputs together, so the user cannot change criteria while
        /// a request runs.
        /// </summary>
        void EnableDisable(bool p_Opt)
        {
            try
            {
                cboFirmSelection.IsEnabled = p_Opt;
                cboProduct.IsEnabled = p_Opt;
                cboBranch.IsEnabled = p_Opt;
                dtpStartDate.IsEnabled = p_Opt;
                dtpEndDate.IsEnabled = p_Opt;
                nchkInclstkprice.IsEnabled = p_Opt;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the grid columns for the current option from six pipe-separated description
        /// strings. For brPersonalAd2564 it also replaces the NSELECT header template.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                grdTermBrok.Columns.Clear();
                grdColumnGenerate = new SearchBox();

                #region GridColumnGenrator

                if (Options == "brPersonalAd2072")
                {
                    #region code

                    // Entries line up by position across the six strings. For example, the first
                    // entry of each gives header "CTCL Terminal ID", field CCTCLTERMINALID, width
                    // 110, type C, visible Y and no summary. A column is added or removed by
                    // editing the same position in every string.
                    lcFieldHeader = "CTCL Terminal ID|Exchange|Transaction Date|Executed Orders|Executed Trades|Normal Turnover|Normal Brokerage|Delivery Turnover|Delivery Brokerage|Future Turnover|Future Brokerage|Option Turnover|Option Brokerage|Currency Future Turnover|Currency Future Brokerage|Currency Option Turnover|Currency Option Brokerage|Gross Turnover|Gross Brokerage|Sub Brokerage|Net Brokerage|Online Trades";
                    lcFieldName = "CCTCLTERMINALID|CEXCHCODE|DTRANSACTIONDATE|NORDERCOUNT|NTRADECOUNT|NNORMALTURNOVER|NNORMALBROK|NDELIVERYTURNOVER|NDELIVERYBROK|NFUTTURNOVER|NFUTBROK|NOPTTURNOVER|NOPTBROK|NCURRFUTTURNOVER|NCURRFUTBROK|NCURROPTTURNOVER|NCURROPTBROK|NGROSSTURNOVER|NGROSSBROK|NSUBBROKERAGE|NNETBROKERAGE|CONLINETRADES";
                    lnColumnWidth = "110|80|100|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|D|N0|N0|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    #endregion
                }
                else if (Options == "brPersonalAd2093")
                {
                    #region code

                    lcFieldHeader = "Client Code|Client Name|UCC Category|Terminal Code|Family Code|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Today's Brokerage|Today's Turnover|Today's Expenses|Previous Month Brokerage|Previous Month Turnover|Previous Month Expenses|Current Month Brokerage|Current Month Turnover|Current Month Expenses|Till Today Brokerage|Till Today Turnover|Till Today Expenses";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CUCCCLIENTCATEGORY|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NTODAYBROK|NTODAYTURNOVER|NTODAYEXPENSES|NPREVMTHBROK|NPREVMTHTURNOVER|NPREVMTHEXPENSES|NCURRMTHBROK|NCURRMTHTURNOVER|NCURRMTHEXPENSES|NTILLTODAYBROK|NTILLTODAYTURNOVER|NTILLTODAYEXPENSES";
                    lnColumnWidth = "90|150|100|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                    #endregion
                }
                else if (Options == "brITTurnover1761")
                {
                    #region code
                    lcFieldHeader = "Exchange|BookType Code|BookType|Settlement|Client Code|Client Name|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Transaction Date|Contract #|Total Value|Address 1|Address 2|Address 3|City|Pincode|State|Country|PAN #|Branch Code|Branch Name|Terminal Code|RO Code|RO Name|Zonal Code|Zonal Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name";
                    lcFieldName = "CEXCHANGE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CCLIENTCODE|CCLIENTNAME|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|DDTOFTRAN|NCONTRACTNUMBER|NTOTALVALUE|CADDRESS1|CADDRESS2|CADDRESS3|CCITY|NPINCODE|CSTATE|CCOUNTRY|CPANNUMBER|CBRANCHCODE|CBRANCHNAME|CTERMCODE|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                    lnColumnWidth = "70|100|120|80|100|250|100|100|100|100|100|100|100|100|100|100|150|150|150|100|100|100|100|110|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|D|N2|N2|C|C|C|C|N|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcColumnVisible = "Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    #endregion
                }
                else if (Options == "brITTurnover1763")
                {
                    #region code
                    lcFieldHeader = "Exchange|BookType Code|BookType|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Transaction Date|Purchase Qty|Purchase Value|Sales Qty|Sales Value|Address 1|Address 2|Address 3|City|Pincode|State|Country|PAN #|Branch Code|Branch Name|Terminal Code|RO Code|RO Name|Zonal Code|Zonal Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name";
                    lcFieldName = "CEXCHANGE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|DDTOFTRAN|NPURCQTY|NCONTRACTNUMBER|NSALESQTY|NTOTALVALUE|CADDRESS1|CADDRESS2|CADDRESS3|CCITY|NPINCODE|CSTATE|CCOUNTRY|CPANNUMBER|CBRANCHCODE|CBRANCHNAME|CTERMCODE|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                    lnColumnWidth = "70|100|120|80|100|250|100|150|100|100|100|100|100|100|100|100|100|100|100|100|150|150|150|100|100|100|100|110|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|N|N2|N|N2|C|C|C|C|N|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcColumnVisible = "N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    #endregion
                }
                else if (Options == "brPersonalAd2564")
                {
                    #region code
                    lcFieldHeader = "Select|Token #|Client Code|Client Name|Request Date|Amount Requested|Requested By|User Notes|Status|Bank Code|Bank Name|Bank Mode of Trans|Accepted Mode|Bank A/c #|Financial Yer|IFSC Code|Voucher #|Realization Status|Entry Done At|Approved Credit|Approved By|Approved Dt|Branch Code";
                    lcFieldName = "NSELECT|NTOKENNUMBER|CCLIENTCODE|FIBSACCT|DREQUESTDATE|NAMOUNTREQUESTED|CREQUESTEDBY|CUSERNOTES|CSTATUS|CBANKCODE|BANKNAME|CBANKMODEOFTRANSFER|CACCEPTEDMODE|CBANKACCOUNTNUMBER|NFINANCIALYEAR|CIFSCCODE|CVOUCHERNUMBER|CREALIZATIONSTATUS|CENTRYDONEAT|NAPPROVEDCREDIT|CAPPROVEDBY|DAPPROVEDDATE|BRCODE";
                    lnColumnWidth = "90|90|90|250|100|100|100|100|100|100|150|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "K|N|C|C|D|N|C|C|C|C|C|C|C|C|N|C|C|C|C|N2|C|D|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
                    #endregion
                }

                // An option not listed above leaves the strings as they were, which are empty on
                // the first call.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTermBrok);

                #endregion

                #region CheckBox Header Template

                if (Options == "brPersonalAd2564")
                {
                    // Gives the tick column the gridHeaderTemplate resource from this control's
                    // resources as its header.
                    grdTermBrok.Columns["NSELECT"].HeaderTemplate = Resources["gridHeaderTemplate"] as DataTemplate;
                }

                #endregion
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests settlements for the date in dtTransaction; the reply is handled in
        /// objQuanevo_getSettlementDetailsCompleted.
        /// </summary>
        void CallSettlementDetails()
        {
            try
            {
                IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, string.Empty, false);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the print options dialog as a modal window titled for the report. brITTurnover1761
        /// uses id IT10; every other option uses TURNITAX. The choice comes back through
        /// usrPrintOption_OkClickEvent.
        /// </summary>
        void PrintClick()
        {
            string tcReportid = string.Empty;

            if (Options == "brITTurnover1761")
            {
                _Title = "I.T. Limit Per Contract Report";
                tcReportid = "IT10";
            }
            else
            {
                _Title = "Clients Actual Profit / Loss Report";
                tcReportid = "TURNITAX";
            }

            usrPrintOption = new BillPrintOption(" ");
            usrPrintOption.Loaded += (Src, e) =>
            {
                // The output list is filled once the control has loaded, leaving out the PDF and
                // Email outputs.
                usrPrintOption.ccboOutput.ItemsSource = (usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                usrPrintOption.ccboOutput.Focus();
            };


            // Hides the client, company and brokerage groups of the shared print control, which
            // this report does not use.
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lblAscend.Visibility = Visibility.Visible;
            usrPrintOption.ctxtFilename.Text = tcReportid;

            usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);

            dxBillPrint = new BaseDXWindow();
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;

            dxBillPrint.Title = _Title;

            dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
            dxBillPrint.Content = usrPrintOption;
            // Blocks until the dialog closes; OK triggers the report request from inside the
            // dialog's event.
            dxBillPrint.ShowDialog();
        }

        /// <summary>
        /// Sends every visible row whose NSELECT is "1" to the save service as a single string. It
        /// warns if no row is ticked or no rows are shown.
        /// </summary>
        void SaveClick()
        {
            try
            {
                if (grdTermBrok.VisibleRowCount > 0)
                {
                    // Commits a pending cell edit first so a tick just clicked is included in the
                    // cell values read below.
                    grvwTermBrok.CommitEditing();
                    string lcData = string.Empty;
                    for (int i = 0; i <= grdTermBrok.VisibleRowCount - 1; i++)
                    {
                        if (grdTermBrok.GetCellValue(i, grdTermBrok.Columns["NSELECT"]).ToString().Trim() == "1")
                        {
                            // Each record is client|request date|token followed by "~", with the
                            // date in the current culture's short form. Client "ab12" with token 7
                            // gives "ab12|<date>|7~".
                            lcData += grdTermBrok.GetCellValue(i, grdTermBrok.Columns["CCLIENTCODE"]) + "|" // Client code
                                + Convert.ToDateTime(grdTermBrok.GetCellValue(i, grdTermBrok.Columns["DREQUESTDATE"])).ToShortDateString() + "|"
                                + grdTermBrok.GetCellValue(i, grdTermBrok.Columns["NTOKENNUMBER"]) //Token no
                                + "~";
                        }
                    }

                    if (!string.IsNullOrEmpty(lcData))
                    {
                        IsLoading = true;
                        // The whole payload is upper-cased, client codes included, so "ab12" is
                        // sent as "AB12".
                        lcData = lcData.ToUpper();

                        loMISProxy = ServiceFactory.CreateMISReportsClient();
                        loMISProxy.SaveChangePymtReqStatusCompleted += new EventHandler<SaveChangePymtReqStatusCompletedEventArgs>(loMISProxy_SaveChangePymtReqStatusCompleted);
                        loMISProxy.SaveChangePymtReqStatusAsync(lcData, string.Empty);

                        EnableDisable(false);
                    }
                    else
                    {
                        MessageHelper.Show("Please Select atleast Record to Save Data");
                        return;
                    }
                }
                else
                {
                    MessageHelper.Show("Data does not exist for the Criteria Specified");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Drops the window reference so a later PrintClick starts with a new one.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }

        /// <summary>
        /// Takes the dialog's choice, closes the dialog, then starts the report. The sort key has
        /// to be read from usrPrintOption before that reference is cleared.
        /// </summary>
        void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // Copies equal OutputIndex when it is 0 or 1, and 1 otherwise: index 0 gives 0, index
            // 1 gives 1, and indexes 2 and 3 give 1.
            lnCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;


            // The alphabetical radio with ascending ticked gives "ClientName", and with ascending
            // unticked "ClientNamedesc". Otherwise the key is "ClientCode" or "ClientCodedesc".
            tcReportOutput = usrPrintOption.rdAlpha.IsChecked == true ? (usrPrintOption.chkAscending.IsChecked == true ? "ClientName" : "ClientNamedesc") : (usrPrintOption.chkAscending.IsChecked == true ? "ClientCode" : "ClientCodedesc");

            usrPrintOption = null;
            dxBillPrint.Content = null;
            dxBillPrint.Close();

            // OutputIndex 2 opens the preview through the report service; any other index goes
            // through DosITTurnover to PrintFactory.
            if (_PrintOptionsSC.OutputIndex != 2)
                RefreshClick("Print");
            else
                RefreshClick("Window");
        }

        /// <summary>
        /// Returns the tab title for the option and sets the first tab's header. For the turnover
        /// reports the two differ: "Summary Report" or "Detailed Report" is returned, while the tab
        /// gets the full report name.
        /// </summary>
        public string GetTitle()
        {
            string title = string.Empty;

            if (Options == "brPersonalAd2072")
            {
                title = "CTCL Terminal Brokerage";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "CTCL Terminal Brokerage";
            }
            else if (Options == "brPersonalAd2093")
            {
                title = "Institution Turnover Brokerage";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Institution Turnover Brokerage";
            }
            else if (Options == "brITTurnover1761")
            {
                title = "Summary Report";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "I.T. Limit Per Contract Report";
            }
            else if (Options == "brITTurnover1763")
            {
                title = "Detailed Report";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Turnover of Clients above Rs. 100000/- for Income Tax";
            }
            else if (Options == "brPersonalAd2564")
            {
                title = "Change Payment Request Status";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Change Payment Request Status";
            }

            return title;
        }

        /// <summary>
        /// The firm screens start in the firm combo; all other options start in the start date
        /// picker.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if (Options == "brPersonalAd2072" || Options == "brPersonalAd2093") return cboFirmSelection;
                else return dtpStartDate;
            }
        }

        /// <summary>
        /// Aborts every service client and releases strings, lists, bindings and control
        /// references. The control cannot be used after this, since its named controls are set to
        /// null.
        /// </summary>
        public void Dispose()
        {
            #region Api Change
            app = null;
            #endregion
            grdColumnGenerate = null;
            p_Error = null;
            lcXmlFileName = null;
            Options = null;
            lcSql = null;
            lcFirmSelected = null;
            lcProductFirmFilter = null;
            lcBranchFirmFilter = null;
            lcFirmFilter = null;
            lcProdFilter = null;
            lcBranchFilter = null;
            lcUserid = null;
            lcUserpass = null;
            lcDateRange = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcProductString = null;
            lcFirmstring = null;
            lcBranchString = null;
            lcOptStrikePrice = null;
            lcDate = null;
            sRepHdr = null;
            lcExcelSheetFilename = null;
            lcStr = null;
            exch = null;
            lcReportNo = null;
            _Title = null;
            tcReportOutput = null;
            lcFileName = null;

            #region proxy dispose
            // Each client is aborted and then detached from all of its handlers, so a late reply
            // cannot reach this disposed control.
            if (loServProxy != null)
            {
                loServProxy.Abort();
                loServProxy.LD_DataSetCompleted -= loServProxy_LD_DataSetCompleted;
                loServProxy = null;
            }

            if (loMISProxy != null)
            {
                loMISProxy.Abort();
                loMISProxy.getMisMasterDetailsCompleted -= loMISProxy_getMisMasterDetailsCompleted;
                loMISProxy.getInstturnbrokerageCompleted -= loMISProxy_getInstturnbrokerageCompleted;
                loMISProxy.CTCLTerminalBrokCompleted -= loMISProxy_CTCLTerminalBrokCompleted;
                loMISProxy.getCTCLMasterDetailsCompleted -= loMISProxy_getCTCLMasterDetailsCompleted;

                loMISProxy.getChangePymtReqStatusCompleted -= loMISProxy_getChangePymtReqStatusCompleted;
                loMISProxy.SaveChangePymtReqStatusCompleted -= loMISProxy_SaveChangePymtReqStatusCompleted;

                loMISProxy.getITTurnoverReportCompleted -= loMISProxy_getITTurnoverReportCompleted;

                loMISProxy.DosITTurnoverCompleted -= loMISProxy_DosITTurnoverCompleted;

                loMISProxy = null;
            }

            if (loReportProxy != null)
            {
                loReportProxy.Abort();
                loReportProxy.getITTurnoverSummCompleted -= loReportProxy_getITTurnoverSummCompleted;
                loReportProxy = null;
            }

            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted;
                objQuanevo = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= mOptionHistory_GetRolesDetailsCompleted;
                mOptionHistory = null;
            }
            #endregion

            // Removes the UI handlers while the combos are still referenced; the combo fields are
            // nulled further down.
            cboFirmSelection.SelectedIndexChanged -= cboFirmSelection_SelectedIndexChanged;
            cboFirmSelection.KeyDown -= cboFirmSelection_KeyDown;
            cboProduct.KeyDown -= cboProduct_KeyDown;
            cboBranch.KeyDown -= cboBranch_KeyDown;

            #region list disposal
            FillCTCLTerminalBrok = null;
            FillITTurnover = null;
            FillChangePytReq = null;

            lstBranch = null;
            lstProduct = null;

            _listSettlementEntity = null;
            _ListFilled = null;
            _listselected = null;

            lo = null;

            listChangePayStat = null;
            ChangePayStatYearTemp = null;
            lstShortcutInfo = null;
            IlstcboProduct = null;
            IlstcboBranch = null;
            #endregion

            // Unbinds the combos and grid before their fields are cleared, so they stop holding
            // the loaded lists.
            cboFirmSelection.ItemsSource = null;
            cboProduct.ItemsSource = null;
            cboBranch.ItemsSource = null;
            grdTermBrok.ItemsSource = null;

            #region controls
            // Clears the named controls from the layout; any later call that touches them will
            // throw.
            LayoutRoot = null;
            lyoutTop = null;
            lblFirmNumber = null;
            cboFirmSelection = null;
            lblProduct = null;
            cboProduct = null;
            lblBranch = null;
            cboBranch = null;
            lblDateFrom = null;
            dtpStartDate= null;
            lblTo = null;
            dtpEndDate = null;
            lblOptionOn = null;
            nchkInclstkprice = null;
            navCrud = null;
            lyoutGrid = null;
            grdTermBrok = null;
            grvwTermBrok = null;
            #endregion
        }
        #endregion

        #region IVIEW

        public PrintOptionsSC sender
        {
            get;
            set;
        }

        #endregion
    }
}
