/*
 * Provides a grid screen that loads scheduler option rows from a service and lets the user tick
 * rows and set start and end dates, times, interval and FTP location. On OK it registers one daily
 * job for each ticked row. SetJob turns each ticked row into a job name, an escaped pipe-joined
 * parameter URL and a start hour and minute, collects them in parallel lists and sends them in one
 * call. The completion of that call writes the reply into the Status cells and then sends the rows
 * that got a job name to a second service, which stores the job details. Double-clicking a Trade
 * Upload, Final Trade Upload or Closing Rate row opens a setup window, and closing it serializes
 * the chosen settings into jobParam of the matching rows, so they travel with the later details
 * insert. Shared fields (lstGridData, cExchcode, cOperation, _Page) carry state between these
 * handlers, and Dispose aborts the clients, detaches handlers and clears every field.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.ServiceReference1;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using Model;
using FenraTo.iTradeProxy;
using AppControls;
using System.Windows;
using System.Reflection;

namespace FenraTo.PersonalAddonII
{
    public partial class AutoMultiScheduler : BaseControl, IBaseControl
    {
        #region ====== Class Level Variables ======
        /// <summary>
        /// Client for the set-job call. SetJob creates a new one on each save, and Dispose aborts
        /// only the one this field last holds.
        /// </summary>
        Service1Client loWebSrv = null;
        /// <summary>
        /// Client for the job-details insert, created in the set-job completion. Its own completion
        /// handler detaches itself from it.
        /// </summary>
        AddonServiceClient loAddonSrv = null;
        /// <summary>
        /// Client that loads the grid rows. It is created once, from PageLoad, through
        /// FillGridDetails.
        /// </summary>
        iTradeServiceClient loiTrade = null;
        /// <summary>
        /// Application object that supplies Current_Url and the user id, password and data string
        /// added to every job.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Setup window opened by a row double-click. The field is cleared at the end of that
        /// handler and again when the window closes, so it refers to a window only while one is
        /// being built.
        /// </summary>
        DXWindow frmwindow = null;
        /// <summary>
        /// Page shown inside the last setup window. frmwindow_Closed checks its runtime type to
        /// decide which rows receive serialized settings.
        /// </summary>
        BaseControl _Page = null;
        /// <summary>
        /// Last serialized settings. In frmwindow_Closed the same bytes are assigned to every
        /// matching row.
        /// </summary>
        byte[] mResult = null;
        /// <summary>
        /// Option name of the row being handled in SetJob's loop. lcOptionName below is the
        /// separate value used by the double-click handler.
        /// </summary>
        string lcOptName = string.Empty;
        string lcJobName = string.Empty;
        /// <summary>
        /// Exchange code written by setOperation and passed into the setup window constructors. It
        /// is empty for every option except a BSE Cash one.
        /// </summary>
        string cExchcode = string.Empty;
        /// <summary>
        /// Operation code written by setOperation, also passed into the setup window constructors.
        /// Unlike cExchcode, it is not reset before each call.
        /// </summary>
        string cOperation = string.Empty;
        /// <summary>
        /// Base address of the scheduler page, derived from app.Current_Url in SetJob. Each row's
        /// escaped parameter string is appended to it.
        /// </summary>
        string lcJobUrl = string.Empty;
        string lcStartDate = string.Empty;
        string lcHour = string.Empty;
        /// <summary>
        /// Firm number with every '0' removed, used as the last part of each job name.
        /// </summary>
        string lcFirmNumber = string.Empty;
        string lcMinuts = string.Empty;
        /// <summary>
        /// Start and end times as HH:mm:ss text. Both go into the parameter string, and the start
        /// time also supplies the hour and minute.
        /// </summary>
        string lcJobStartTime = string.Empty;
        string lcFileLocation = string.Empty;
        string lcjobEndTime = string.Empty;
        string url = string.Empty;
        string lcOptionName = string.Empty;
        string OptName = string.Empty;
        string _result = string.Empty;

        /// <summary>
        /// Grid rows as the data-source list. SetJob writes JobName into them and frmwindow_Closed
        /// writes jobParam. The set-job completion then replaces this field with only the named
        /// rows before the insert.
        /// </summary>
        List<ModelValtetoScheduler> lstGridData = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Parallel lists built by SetJob. Position k in each list belongs to the k-th scheduled
        /// row, so each list gets exactly one Add per row. The set-job call can pair a job's name,
        /// URL, date, hour, minute and credentials only through that shared position.
        /// </summary>
        List<string> _lcJobName = null;
        List<string> _lcJobUrl = null;
        List<string> _lcStartDate = null;
        List<string> _lcHour = null;
        List<string> _lcMinuts = null;
        List<string> _lcUserid = null;
        List<string> _lcUserPass = null;
        List<string> _lcDataString = null;
        List<string> _lcJobFreq = null;
        List<int> _lnCount = null;
        /// <summary>
        /// Trade upload rows ticked (NSelect) in the setup window, kept only long enough to be
        /// serialized into jobParam.
        /// </summary>
        List<ModSettleExchMast> loselect = null;
        /// <summary>
        /// Rows returned by the load call and bound to the grid as its ItemsSource.
        /// </summary>
        List<ModelValtetoScheduler> mList = null;
        #endregion

        /// <summary>
        /// The order of these steps matters. InitializeComponent creates crud before crud is
        /// registered as the action control and given its OK and Info handlers. PageLoad then
        /// starts the asynchronous grid load, so the grid is empty until the reply arrives.
        /// </summary>
        public AutoMultiScheduler()
        {
            this.InitializeComponent();
            _CurrActionControl = crud;
            CrudNavigation();
            PageLoad();
        }

        #region ===== Function Navigation ======

        /// <summary>
        /// Wires the crud toolbar's OK action to okclick and its Info action to InfoClick.
        /// </summary>
        public void CrudNavigation()
        {
            // The OK action always returns true, even when SetJob reports an error or shows the
            // localhost message.
            this.crud.OkFunc = new Func<bool>(okclick);
            this.crud.InfoFunc = new Func<bool>(InfoClick);
        }

        /// <summary>
        /// Starts the asynchronous row load and fills the shortcut list. The grid stays unbound
        /// until loiTrade_getjobsCompleted handles the reply, so an OK before then finds no rows to
        /// read.
        /// </summary>
        void PageLoad()
        {
            FillGridDetails();
            ShortCutBind();
        }

        /// <summary>
        /// Runs the whole save synchronously up to the service call. Its results arrive later in
        /// loWebSrv_LD_SetJob_CollCompleted and loAddonSrv_InsertAutoDetailsCompleted.
        /// </summary>
        bool okclick()
        {
            SetJob();
            return true;
        }

        /// <summary>
        /// Sets the BaseControl flag that shows the shortcut list built by ShortCutBind.
        /// </summary>
        bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Builds the one-entry shortcut list (Alt + O for Ok) that the Info action displays.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        #region ====== Methods ======

        /// <summary>
        /// Raises the busy flag and requests the job rows. loiTrade_getjobsCompleted lowers the
        /// flag and binds the result.
        /// </summary>
        void FillGridDetails()
        {
            IsLoading = true;
            loiTrade = ServiceFactory.CreateiTradeServiceClient();
            // The handler is attached before the call so the completion is always received.
            // Dispose detaches it.
            loiTrade.getjobsCompleted += new EventHandler<FenraTo.iTradeProxy.getjobsCompletedEventArgs>(loiTrade_getjobsCompleted);
            loiTrade.getjobsAsync(2);
        }

        /// <summary>
        /// Builds one job for each row whose IsRunJob value is 1 and sends them all in one
        /// LD_SetJob_CollAsync call. The lists and per-row strings are reset first, so values from
        /// an earlier save are never resent. Nothing is sent when the service address contains
        /// localhost. Any exception while reading cells stops the whole save before the call is
        /// made, and the busy flag stays as it was.
        /// </summary>
        private void SetJob()
        {
            try
            {
                // Pushes any cell still being edited into its row, so the GetCellValue reads below
                // see the user's last change, including a checkbox just ticked.
                dgvwAutoScheduler.CommitEditing();
                _lcJobName = new List<string>();
                _lcJobUrl = new List<string>();
                _lcStartDate = new List<string>();
                _lcHour = new List<string>();
                _lcMinuts = new List<string>();
                _lcUserid = new List<string>();
                _lcUserPass = new List<string>();
                _lcDataString = new List<string>();
                _lcJobFreq = new List<string>();
                _lnCount = new List<int>();
                lcJobUrl = string.Empty;
                lcStartDate = string.Empty;
                lcHour = string.Empty;
                lcFirmNumber = string.Empty;
                lcMinuts = string.Empty;
                lcJobStartTime = string.Empty;
                lcFileLocation = string.Empty;
                lcjobEndTime = string.Empty;
                url = string.Empty;
                // Interval read from the JobInterval cell further down. A null cell converts to 0
                // and is sent as 0.
                int lcjobinterval = 0;
                // The cast yields null if the grid source is not this list type. The JobName
                // write-back for the first scheduled row then throws, and the catch ends the save.
                lstGridData = dgAutoScheduler.ItemsSource as List<ModelValtetoScheduler>;
                // The whole address is lowered first, so a Service1.svc ending of any case matches
                // the lowercase search text. That ending is replaced by the mixed-case
                // AutoJob/AutoScheduler.aspx?srvSendVal= path, and the rest of the address stays
                // lowered. An address without service1.svc passes through only lowered.
                lcJobUrl = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/AutoScheduler.aspx?srvSendVal=");
                // When the address contains localhost, the user is told to log in by IP address.
                // No job is built or sent, and the busy flag is left unchanged.
                if (lcJobUrl.Contains("localhost"))
                    MessageHelper.Show("You have to login thru IP Address for Job setting");
                else
                {
                    // Names from an earlier save are cleared, so after this loop only rows
                    // scheduled now carry a JobName. The set-job completion relies on that to
                    // choose which rows go to the details insert.
                    if (lstGridData != null)
                        lstGridData.ForEach(p => p.JobName = null);
                    // Walks row handles from 0 through VisibleRowCount and reads values from the
                    // grid, not from lstGridData. The parallel lists therefore follow the grid's
                    // visible row order.
                    for (int i = 0; i <= dgAutoScheduler.VisibleRowCount; i++)
                    {
                        // Only rows whose Run Job value converts to 1 are scheduled. A null cell
                        // converts to 0 and is skipped. A value that cannot be converted throws,
                        // and the catch below then ends the whole save with a log entry and a message.
                        if (Convert.ToInt16(dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["IsRunJob"])) == 1)
                        {
                            // OptionName is turned into text with ToString(), so a null cell
                            // throws and the catch ends the save. The Convert calls further down
                            // instead turn a null cell into 0 or DateTime.MinValue.
                            lcOptName = dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["OptionName"]).ToString();
                            // The name is reset to the prefix for every row, so the suffix added
                            // by the switch never builds on the previous row's name.
                            lcJobName = "LD_AD_1_";

                            // Dates stay DateTime values so they can be formatted twice:
                            // dd/MM/yyyy inside the parameter string and yyyy-MM-dd for the
                            // scheduler start date. Times use the 24-hour HH:mm:ss form, so a 2:05
                            // pm cell becomes 14:05:00.
                            DateTime _lcjobStartdate = Convert.ToDateTime(dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["JobStartDate"]));
                            lcJobStartTime = Convert.ToDateTime(dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["JobStartTime"])).ToString("HH:mm:ss");
                            DateTime _lcjobEndDate = Convert.ToDateTime(dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["JobEndDate"]));
                            lcjobEndTime = Convert.ToDateTime(dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["JobEndTime"])).ToString("HH:mm:ss");
                            // The FTP location is trimmed before it goes into the parameter
                            // string. A null cell throws on ToString() and ends the save.
                            lcFileLocation = dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["FTPLocation"]).ToString().Trim();
                            // Convert.ToInt32 fails on text that is not a whole number, and the
                            // catch then ends the save.
                            lcjobinterval = Convert.ToInt32(dgAutoScheduler.GetCellValue(i, dgAutoScheduler.Columns["JobInterval"]));
                            // Parameter string of nine fields joined by '|' in a fixed order:
                            // option name, financial year, firm number, start date, start time,
                            // end date, end time, interval, FTP location. Adding or reordering a
                            // field changes the value every job sends. Any '|' already inside a
                            // field, such as the FTP location, becomes an extra separator.
                            url = lcOptName + "|" + FenraTo.CurrentCompany.FinancialYear + "|" + FenraTo.CurrentCompany.Firmnumber
                            + "|" + _lcjobStartdate.ToString("dd/MM/yyyy") + "|" + lcJobStartTime + "|" + _lcjobEndDate.ToString("dd/MM/yyyy") + "|"
                            + lcjobEndTime + "|" + lcjobinterval + "|" + lcFileLocation;
                            // EscapeDataString turns the separators into escapes ('|' to %7C, '/'
                            // to %2F, ':' to %3A, space to %20). The whole string then travels as
                            // the single srvSendVal query value appended to the base address.
                            url = lcJobUrl + Uri.EscapeDataString(url);
                            // Start date in yyyy-MM-dd form for the scheduler itself, separate
                            // from the dd/MM/yyyy form inside the parameter string.
                            lcStartDate = _lcjobStartdate.ToString("yyyy-MM-dd");
                            // The hour and minute sent to the scheduler are taken from the
                            // JobStartTime cell, not from the JobStartDate cell.
                            lcHour = lcJobStartTime.Substring(0, 2);
                            // Every zero is removed, not only leading ones: a firm number 0102
                            // becomes 12, and 010 becomes 1.
                            lcFirmNumber = CurrentCompany.Firmnumber.Replace("0", "");
                            // Characters 3 and 4 of the HH:mm:ss text are the minutes. For
                            // 14:05:00 this gives 05, and the hour taken above gives 14.
                            lcMinuts = lcJobStartTime.Substring(3, 2);
                            #region === Trade Upload ===
                            // Appends a group tag, an exchange tag and the firm number to the
                            // LD_AD_1_ prefix. The match is exact and case-sensitive. An option
                            // text not listed here adds nothing, and the row is still scheduled
                            // under the bare prefix LD_AD_1_. For example, Trade Upload NSE Cash
                            // with firm number 0102 gives LD_AD_1_TrdUpd_NseC_12.
                            switch (lcOptName)
                            {
                                case "Trade Upload NSE Cash":
                                    lcJobName = lcJobName + "TrdUpd_NseC_" + lcFirmNumber;
                                    break;
                                case "Trade Upload BSE Cash":
                                    lcJobName = lcJobName + "TrdUpd_BseC_" + lcFirmNumber;
                                    break;
                                case "Trade Upload MCXSX Cash":
                                    lcJobName = lcJobName + "TrdUpd_McxsxC_" + lcFirmNumber;
                                    break;
                                // The '&' appears only in the option text. The tag uses NseF, so
                                // the job name carries no '&'.
                                case "Trade Upload NSE F&O":
                                    lcJobName = lcJobName + "TrdUpd_NseF_" + lcFirmNumber;
                                    break;
                                case "Trade Upload BSE F&O":
                                    lcJobName = lcJobName + "TrdUpd_BseF_" + lcFirmNumber;
                                    break;
                                case "Trade Upload MSEI F&O":
                                    lcJobName = lcJobName + "TrdUpd_MseiF_" + lcFirmNumber;
                                    break;
                                case "Trade Upload NSE Currency":
                                    lcJobName = lcJobName + "TrdUpd_NseCu_" + lcFirmNumber;
                                    break;
                                case "Trade Upload BSE Currency":
                                    lcJobName = lcJobName + "TrdUpd_BseCu_" + lcFirmNumber;
                                    break;
                                case "Trade Upload CALTATRA Currency":
                                    lcJobName = lcJobName + "TrdUpd_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Trade Upload NSE MF":
                                    lcJobName = lcJobName + "TrdUpd_NseMF_" + lcFirmNumber;
                                    break;
                                case "Trade Upload BSE StarMF":
                                    lcJobName = lcJobName + "TrdUpd_BseStMF_" + lcFirmNumber;
                                    break;
                                // The Trade Upload group spells its CALTATRA and Ncdex labels with
                                // Commodity, while Final Trade Upload and most later groups use
                                // Com. The grid text has to match the spelling of its own group.
                                case "Trade Upload CALTATRA Commodity":
                                    lcJobName = lcJobName + "TrdUpd_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Trade Upload Ncdex Commodity":
                                    lcJobName = lcJobName + "TrdUpd_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Final Trade Upload ===
                                // Same exchange tags as Trade Upload under the FinTrdUpd tag. For
                                // example, Final Trade Upload BSE F&O with firm number 0102 gives
                                // LD_AD_1_FinTrdUpd_BseF_12.
                                case "Final Trade Upload NSE Cash":
                                    lcJobName = lcJobName + "FinTrdUpd_NseC_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload BSE Cash":
                                    lcJobName = lcJobName + "FinTrdUpd_BseC_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload MCXSX Cash":
                                    lcJobName = lcJobName + "FinTrdUpd_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload NSE F&O":
                                    lcJobName = lcJobName + "FinTrdUpd_NseF_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload BSE F&O":
                                    lcJobName = lcJobName + "FinTrdUpd_BseF_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload MSEI F&O":
                                    lcJobName = lcJobName + "FinTrdUpd_MseiF_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload NSE Currency":
                                    lcJobName = lcJobName + "FinTrdUpd_NseCu_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload BSE Currency":
                                    lcJobName = lcJobName + "FinTrdUpd_BseCu_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload CALTATRA Currency":
                                    lcJobName = lcJobName + "FinTrdUpd_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload NSE MF":
                                    lcJobName = lcJobName + "FinTrdUpd_NseMF_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload BSE StarMF":
                                    lcJobName = lcJobName + "FinTrdUpd_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Final Trade Upload CALTATRA Com":
                                    lcJobName = lcJobName + "FinTrdUpd_CaltatraCo_" + lcFirmNumber;
                                    break; 
                                case "Final Trade Upload Ncdex Com":
                                    lcJobName = lcJobName + "FinTrdUpd_NcdexCo_" + lcFirmNumber;
                                    break; 
                                #endregion
                                #region === Closing Market Rate ===
                                // In this group no underscore separates the exchange tag from the
                                // firm number. Closing Rate NSE Cash with firm number 0102 gives
                                // LD_AD_1_ClosingRt_NseC12, and this is the form stored into
                                // JobName.
                                case "Closing Rate NSE Cash":
                                    lcJobName = lcJobName + "ClosingRt_NseC" + lcFirmNumber;
                                    break;                      
                                case "Closing Rate BSE Cash":
                                    lcJobName = lcJobName + "ClosingRt_BseC" + lcFirmNumber;
                                    break;                             
                                case "Closing Rate MCXSX Cash":
                                    lcJobName = lcJobName + "ClosingRt_McxsxC" + lcFirmNumber;
                                    break;                             
                                case "Closing Rate NSE F&O":
                                    lcJobName = lcJobName + "ClosingRt_NseF" + lcFirmNumber;
                                    break;                              
                                case "Closing Rate BSE F&O":
                                    lcJobName = lcJobName + "ClosingRt_BseF" + lcFirmNumber;
                                    break;                          
                                case "Closing Rate MSEI F&O":
                                    lcJobName = lcJobName + "ClosingRt_MseiF" + lcFirmNumber;
                                    break;                         
                                case "Closing Rate NSE Currency":
                                    lcJobName = lcJobName + "ClosingRt_NseCu" + lcFirmNumber;
                                    break;                         
                                case "Closing Rate BSE Currency":
                                    lcJobName = lcJobName + "ClosingRt_BseCu" + lcFirmNumber;
                                    break;                        
                                case "Closing Rate CALTATRA Currency":
                                    lcJobName = lcJobName + "ClosingRt_CaltatraCu" + lcFirmNumber;
                                    break;                       
                                case "Closing Rate NSE MF":
                                    lcJobName = lcJobName + "ClosingRt_NseMF" + lcFirmNumber;
                                    break;                          
                                case "Closing Rate BSE StarMF":
                                    lcJobName = lcJobName + "ClosingRt_BseStMF" + lcFirmNumber;
                                    break;                           
                                case "Closing Rate CALTATRA Com":
                                    lcJobName = lcJobName + "ClosingRt_CaltatraCo" + lcFirmNumber;
                                    break;                            
                                case "Closing Rate Ncdex Com":
                                    lcJobName = lcJobName + "ClosingRt_NcdexCo" + lcFirmNumber;
                                    break;    
                                #endregion
                                #region === Span Import MG13 ===
                                // The MG13 and MG02 groups differ only in that part of the tag.
                                // With firm number 0102, NSE Cash gives LD_AD_1_SpnMarMG13_NseC_12
                                // here and LD_AD_1_SpnMarMG02_NseC_12 in the next group.
                                case "Span Margin MG13 NSE Cash":
                                    lcJobName = lcJobName + "SpnMarMG13_NseC_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 BSE Cash":
                                    lcJobName = lcJobName + "SpnMarMG13_BseC_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 MCXSX Cash":
                                    lcJobName = lcJobName + "SpnMarMG13_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 NSE F&O":
                                    lcJobName = lcJobName + "SpnMarMG13_NseF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 BSE F&O":
                                    lcJobName = lcJobName + "SpnMarMG13_BseF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 MSEI F&O":
                                    lcJobName = lcJobName + "SpnMarMG13_MseiF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 NSE Currency":
                                    lcJobName = lcJobName + "SpnMarMG13_NseCu_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 BSE Currency":
                                    lcJobName = lcJobName + "SpnMarMG13_BseCu_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 CALTATRA Currency":
                                    lcJobName = lcJobName + "SpnMarMG13_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 NSE MF":
                                    lcJobName = lcJobName + "SpnMarMG13_NseMF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 BSE StarMF":
                                    lcJobName = lcJobName + "SpnMarMG13_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 CALTATRA Com":
                                    lcJobName = lcJobName + "SpnMarMG13_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG13 Ncdex Com":
                                    lcJobName = lcJobName + "SpnMarMG13_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Span Import MG02 ===
                                case "Span Margin MG02 NSE Cash":
                                    lcJobName = lcJobName + "SpnMarMG02_NseC_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 BSE Cash":
                                    lcJobName = lcJobName + "SpnMarMG02_BseC_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 MCXSX Cash":
                                    lcJobName = lcJobName + "SpnMarMG02_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 NSE F&O":
                                    lcJobName = lcJobName + "SpnMarMG02_NseF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 BSE F&O":
                                    lcJobName = lcJobName + "SpnMarMG02_BseF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 MSEI F&O":
                                    lcJobName = lcJobName + "SpnMarMG02_MseiF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 NSE Currency":
                                    lcJobName = lcJobName + "SpnMarMG02_NseCu_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 BSE Currency":
                                    lcJobName = lcJobName + "SpnMarMG02_BseCu_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 CALTATRA Currency":
                                    lcJobName = lcJobName + "SpnMarMG02_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 NSE MF":
                                    lcJobName = lcJobName + "SpnMarMG02_NseMF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 BSE StarMF":
                                    lcJobName = lcJobName + "SpnMarMG02_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 CALTATRA Com":
                                    lcJobName = lcJobName + "SpnMarMG02_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Span Margin MG02 Ncdex Com":
                                    lcJobName = lcJobName + "SpnMarMG02_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Bill Data Generation ===
                                // From here on, each group follows the tag_exchange_firm form with
                                // an underscore before the firm number. For example, Bill Data
                                // Generation BSE Cash with firm number 0102 gives
                                // LD_AD_1_BillDataGen_BseC_12.
                                case "Bill Data Generation NSE Cash":
                                    lcJobName = lcJobName + "BillDataGen_NseC_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation BSE Cash":
                                    lcJobName = lcJobName + "BillDataGen_BseC_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation MCXSX Cash":
                                    lcJobName = lcJobName + "BillDataGen_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation NSE F&O":
                                    lcJobName = lcJobName + "BillDataGen_NseF_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation BSE F&O":
                                    lcJobName = lcJobName + "BillDataGen_BseF_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation MSEI F&O":
                                    lcJobName = lcJobName + "BillDataGen_MseiF_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation NSE Currency":
                                    lcJobName = lcJobName + "BillDataGen_NseCu_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation BSE Currency":
                                    lcJobName = lcJobName + "BillDataGen_BseCu_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation CALTATRA Currency":
                                    lcJobName = lcJobName + "BillDataGen_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation NSE MF":
                                    lcJobName = lcJobName + "BillDataGen_NseMF_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation BSE StarMF":
                                    lcJobName = lcJobName + "BillDataGen_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation CALTATRA Com":
                                    lcJobName = lcJobName + "BillDataGen_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Bill Data Generation Ncdex Com":    
                                    lcJobName = lcJobName + "BillDataGen_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Provisional Obligation T day ===
                                case "Provisional Obligation T day NSE Cash":
                                    lcJobName = lcJobName + "ProOblTday_NseC_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day BSE Cash":
                                    lcJobName = lcJobName + "ProOblTday_BseC_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day MCXSX Cash":
                                    lcJobName = lcJobName + "ProOblTday_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day NSE F&O":
                                    lcJobName = lcJobName + "ProOblTday_NseF_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day BSE F&O":
                                    lcJobName = lcJobName + "ProOblTday_BseF_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day MSEI F&O":
                                    lcJobName = lcJobName + "ProOblTday_MseiF_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day NSE Currency":
                                    lcJobName = lcJobName + "ProOblTday_NseCu_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day BSE Currency":
                                    lcJobName = lcJobName + "ProOblTday_BseCu_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day CALTATRA Currency":
                                    lcJobName = lcJobName + "ProOblTday_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day NSE MF":
                                    lcJobName = lcJobName + "ProOblTday_NseMF_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day BSE StarMF":
                                    lcJobName = lcJobName + "ProOblTday_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day CALTATRA Com":
                                    lcJobName = lcJobName + "ProOblTday_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Provisional Obligation T day Ncdex Com":
                                    lcJobName = lcJobName + "ProOblTday_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Derivative Final ===
                                case "Derivative Final NSE Cash":
                                    lcJobName = lcJobName + "DerFin_NseC_" + lcFirmNumber;
                                    break;
                                case "Derivative Final BSE Cash":
                                    lcJobName = lcJobName + "DerFin_BseC_" + lcFirmNumber;
                                    break;
                                case "Derivative Final MCXSX Cash":
                                    lcJobName = lcJobName + "DerFin_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Derivative Final NSE F&O":
                                    lcJobName = lcJobName + "DerFin_NseF_" + lcFirmNumber;
                                    break;
                                case "Derivative Final BSE F&O":
                                    lcJobName = lcJobName + "DerFin_BseF_" + lcFirmNumber;
                                    break;
                                case "Derivative Final MSEI F&O":
                                    lcJobName = lcJobName + "DerFin_MseiF_" + lcFirmNumber;
                                    break;
                                case "Derivative Final NSE Currency":
                                    lcJobName = lcJobName + "DerFin_NseCu_" + lcFirmNumber;
                                    break;
                                case "Derivative Final BSE Currency":
                                    lcJobName = lcJobName + "DerFin_BseCu_" + lcFirmNumber;
                                    break;
                                case "Derivative Final CALTATRA Currency":
                                    lcJobName = lcJobName + "DerFin_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Derivative Final NSE MF":
                                    lcJobName = lcJobName + "DerFin_NseMF_" + lcFirmNumber;
                                    break;
                                case "Derivative Final BSE StarMF":
                                    lcJobName = lcJobName + "DerFin_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Derivative Final CALTATRA Com":
                                    lcJobName = lcJobName + "DerFin_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Derivative Final Ncdex Com":
                                    lcJobName = lcJobName + "DerFin_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === STT Recon ===
                                case "STT Recon NSE Cash":
                                    lcJobName = lcJobName + "STTRec_NseC_" + lcFirmNumber;
                                    break;
                                case "STT Recon BSE Cash":
                                    lcJobName = lcJobName + "STTRec_BseC_" + lcFirmNumber;
                                    break;
                                case "STT Recon MCXSX Cash":
                                    lcJobName = lcJobName + "STTRec_McxsxC_" + lcFirmNumber;
                                    break;
                                case "STT Recon NSE F&O":
                                    lcJobName = lcJobName + "STTRec_NseF_" + lcFirmNumber;
                                    break;
                                case "STT Recon BSE F&O":
                                    lcJobName = lcJobName + "STTRec_BseF_" + lcFirmNumber;
                                    break;
                                case "STT Recon MSEI F&O":
                                    lcJobName = lcJobName + "STTRec_MseiF_" + lcFirmNumber;
                                    break;
                                case "STT Recon NSE Currency":
                                    lcJobName = lcJobName + "STTRec_NseCu_" + lcFirmNumber;
                                    break;
                                case "STT Recon BSE Currency":
                                    lcJobName = lcJobName + "STTRec_BseCu_" + lcFirmNumber;
                                    break;
                                case "STT Recon CALTATRA Currency":
                                    lcJobName = lcJobName + "STTRec_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "STT Recon NSE MF":
                                    lcJobName = lcJobName + "STTRec_NseMF_" + lcFirmNumber;
                                    break;
                                case "STT Recon BSE StarMF":
                                    lcJobName = lcJobName + "STTRec_BseStMF_" + lcFirmNumber;
                                    break;
                                case "STT Recon CALTATRA Com":
                                    lcJobName = lcJobName + "STTRec_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "STT Recon Ncdex Com":
                                    lcJobName = lcJobName + "STTRec_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === CTT Recon ===
                                case "CTT Recon NSE Cash":
                                    lcJobName = lcJobName + "CTTRec_NseC_" + lcFirmNumber;
                                    break;
                                case "CTT Recon BSE Cash":
                                    lcJobName = lcJobName + "CTTRec_BseC_" + lcFirmNumber;
                                    break;
                                case "CTT Recon MCXSX Cash":
                                    lcJobName = lcJobName + "CTTRec_McxsxC_" + lcFirmNumber;
                                    break;
                                case "CTT Recon NSE F&O":
                                    lcJobName = lcJobName + "CTTRec_NseF_" + lcFirmNumber;
                                    break;
                                case "CTT Recon BSE F&O":
                                    lcJobName = lcJobName + "CTTRec_BseF_" + lcFirmNumber;
                                    break;
                                case "CTT Recon MSEI F&O":
                                    lcJobName = lcJobName + "CTTRec_MseiF_" + lcFirmNumber;
                                    break;
                                case "CTT Recon NSE Currency":
                                    lcJobName = lcJobName + "CTTRec_NseCu_" + lcFirmNumber;
                                    break;
                                case "CTT Recon BSE Currency":
                                    lcJobName = lcJobName + "CTTRec_BseCu_" + lcFirmNumber;
                                    break;
                                case "CTT Recon CALTATRA Currency":
                                    lcJobName = lcJobName + "CTTRec_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "CTT Recon NSE MF":
                                    lcJobName = lcJobName + "CTTRec_NseMF_" + lcFirmNumber;
                                    break;
                                case "CTT Recon BSE StarMF":
                                    lcJobName = lcJobName + "CTTRec_BseStMF_" + lcFirmNumber;
                                    break;
                                case "CTT Recon CALTATRA Com":
                                    lcJobName = lcJobName + "CTTRec_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "CTT Recon Ncdex Com":
                                    lcJobName = lcJobName + "CTTRec_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Delivery Brok. Check Equity ===
                                // This group spells its CALTATRA and Ncdex labels with Commodity,
                                // like Trade Upload, while its tags still end in Co.
                                case "Delivery Brok. Check Equity NSE Cash":
                                    lcJobName = lcJobName + "DelBrokChkEqty_NseC_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity BSE Cash":
                                    lcJobName = lcJobName + "DelBrokChkEqty_BseC_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity MCXSX Cash":
                                    lcJobName = lcJobName + "DelBrokChkEqty_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity NSE F&O":
                                    lcJobName = lcJobName + "DelBrokChkEqty_NseF_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity BSE F&O":
                                    lcJobName = lcJobName + "DelBrokChkEqty_BseF_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity MSEI F&O":
                                    lcJobName = lcJobName + "DelBrokChkEqty_MseiF_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity NSE Currency":
                                    lcJobName = lcJobName + "DelBrokChkEqty_NseCu_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity BSE Currency":
                                    lcJobName = lcJobName + "DelBrokChkEqty_BseCu_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity CALTATRA Currency":
                                    lcJobName = lcJobName + "DelBrokChkEqty_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity NSE MF":
                                    lcJobName = lcJobName + "DelBrokChkEqty_NseMF_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity BSE StarMF":
                                    lcJobName = lcJobName + "DelBrokChkEqty_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity CALTATRA Commodity":
                                    lcJobName = lcJobName + "DelBrokChkEqty_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Delivery Brok. Check Equity Ncdex Commodity":
                                    lcJobName = lcJobName + "DelBrokChkEqty_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Delivery Marking Commodity ===
                                case "Delivery Marking Commodity NSE Cash":
                                    lcJobName = lcJobName + "DelMarkComm_NseC_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity BSE Cash":
                                    lcJobName = lcJobName + "DelMarkComm_BseC_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity MCXSX Cash":
                                    lcJobName = lcJobName + "DelMarkComm_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity NSE F&O":
                                    lcJobName = lcJobName + "DelMarkComm_NseF_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity BSE F&O":
                                    lcJobName = lcJobName + "DelMarkComm_BseF_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity MSEI F&O":
                                    lcJobName = lcJobName + "DelMarkComm_MseiF_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity NSE Currency":
                                    lcJobName = lcJobName + "DelMarkComm_NseCu_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity BSE Currency":
                                    lcJobName = lcJobName + "DelMarkComm_BseCu_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity CALTATRA Currency":
                                    lcJobName = lcJobName + "DelMarkComm_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity NSE MF":
                                    lcJobName = lcJobName + "DelMarkComm_NseMF_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity BSE StarMF":
                                    lcJobName = lcJobName + "DelMarkComm_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity CALTATRA Com":
                                    lcJobName = lcJobName + "DelMarkComm_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Delivery Marking Commodity Ncdex Com":
                                    lcJobName = lcJobName + "DelMarkComm_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Other Charges Checking ===
                                case "Other Charges Checking NSE Cash":
                                    lcJobName = lcJobName + "OtherChargChk_NseC_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking BSE Cash":
                                    lcJobName = lcJobName + "OtherChargChk_BseC_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking MCXSX Cash":
                                    lcJobName = lcJobName + "OtherChargChk_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking NSE F&O":
                                    lcJobName = lcJobName + "OtherChargChk_NseF_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking BSE F&O":
                                    lcJobName = lcJobName + "OtherChargChk_BseF_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking MSEI F&O":
                                    lcJobName = lcJobName + "OtherChargChk_MseiF_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking NSE Currency":
                                    lcJobName = lcJobName + "OtherChargChk_NseCu_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking BSE Currency":
                                    lcJobName = lcJobName + "OtherChargChk_BseCu_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking CALTATRA Currency":
                                    lcJobName = lcJobName + "OtherChargChk_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking NSE MF":
                                    lcJobName = lcJobName + "OtherChargChk_NseMF_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking BSE StarMF":
                                    lcJobName = lcJobName + "OtherChargChk_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking CALTATRA Com":
                                    lcJobName = lcJobName + "OtherChargChk_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Other Charges Checking Ncdex Com":
                                    lcJobName = lcJobName + "OtherChargChk_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Bulk Deal Checking ===
                                case "Bulk Deal Checking NSE Cash":
                                    lcJobName = lcJobName + "BulkDealChk_NseC_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking BSE Cash":
                                    lcJobName = lcJobName + "BulkDealChk_BseC_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking MCXSX Cash":
                                    lcJobName = lcJobName + "BulkDealChk_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking NSE F&O":
                                    lcJobName = lcJobName + "BulkDealChk_NseF_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking BSE F&O":
                                    lcJobName = lcJobName + "BulkDealChk_BseF_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking MSEI F&O":
                                    lcJobName = lcJobName + "BulkDealChk_MseiF_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking NSE Currency":
                                    lcJobName = lcJobName + "BulkDealChk_NseCu_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking BSE Currency":
                                    lcJobName = lcJobName + "BulkDealChk_BseCu_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking CALTATRA Currency":
                                    lcJobName = lcJobName + "BulkDealChk_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking NSE MF":
                                    lcJobName = lcJobName + "BulkDealChk_NseMF_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking BSE StarMF":
                                    lcJobName = lcJobName + "BulkDealChk_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking CALTATRA Com":
                                    lcJobName = lcJobName + "BulkDealChk_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Bulk Deal Checking Ncdex Com":
                                    lcJobName = lcJobName + "BulkDealChk_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Bill Plus Sauda Financial ===
                                case "Bill Plus Sauda Financial NSE Cash":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_NseC_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial BSE Cash":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_BseC_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial MCXSX Cash":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial NSE F&O":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_NseF_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial BSE F&O":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_BseF_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial MSEI F&O":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_MseiF_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial NSE Currency":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_NseCu_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial BSE Currency":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_BseCu_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial CALTATRA Currency":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial NSE MF":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_NseMF_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial BSE StarMF":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial CALTATRA Com":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Bill Plus Sauda Financial Ncdex Com":
                                    lcJobName = lcJobName + "BillPlusSaudaFin_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Net Position daily SMS to customers ===
                                // The option text for this group has Customers with a capital C,
                                // and the match is case-sensitive.
                                case "Net Position daily SMS to Customers NSE Cash":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_NseC_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers BSE Cash":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_BseC_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers MCXSX Cash":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers NSE F&O":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_NseF_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers BSE F&O":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_BseF_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers MSEI F&O":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_MseiF_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers NSE Currency":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_NseCu_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers BSE Currency":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_BseCu_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers CALTATRA Currency":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers NSE MF":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_NseMF_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers BSE StarMF":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers CALTATRA Com":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Net Position daily SMS to Customers Ncdex Com":
                                    lcJobName = lcJobName + "NetPosDailySMStoCust_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Contract note generation ===
                                case "Contract Note Generation NSE Cash":
                                    lcJobName = lcJobName + "ContraNoteGen_NseC_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation BSE Cash":
                                    lcJobName = lcJobName + "ContraNoteGen_BseC_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation MCXSX Cash":
                                    lcJobName = lcJobName + "ContraNoteGen_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation NSE F&O":
                                    lcJobName = lcJobName + "ContraNoteGen_NseF_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation BSE F&O":
                                    lcJobName = lcJobName + "ContraNoteGen_BseF_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation MSEI F&O":
                                    lcJobName = lcJobName + "ContraNoteGen_MseiF_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation NSE Currency":
                                    lcJobName = lcJobName + "ContraNoteGen_NseCu_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation BSE Currency":
                                    lcJobName = lcJobName + "ContraNoteGen_BseCu_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation CALTATRA Currency":
                                    lcJobName = lcJobName + "ContraNoteGen_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation NSE MF":
                                    lcJobName = lcJobName + "ContraNoteGen_NseMF_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation BSE StarMF":
                                    lcJobName = lcJobName + "ContraNoteGen_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation CALTATRA Com":
                                    lcJobName = lcJobName + "ContraNoteGen_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Contract Note Generation Ncdex Com":
                                    lcJobName = lcJobName + "ContraNoteGen_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                                #region === Email Contract note Few Custodian ===
                                case "Email Contract note Few Custodian NSE Cash":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_NseC_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian BSE Cash":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_BseC_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian MCXSX Cash":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_McxsxC_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian NSE F&O":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_NseF_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian BSE F&O":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_BseF_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian MSEI F&O":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_MseiF_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian NSE Currency":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_NseCu_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian BSE Currency":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_BseCu_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian CALTATRA Currency":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_CaltatraCu_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian NSE MF":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_NseMF_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian BSE StarMF":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_BseStMF_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian CALTATRA Com":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_CaltatraCo_" + lcFirmNumber;
                                    break;
                                case "Email Contract note Few Custodian Ncdex Com":
                                    lcJobName = lcJobName + "EmailContranoteFewCust_NcdexCo_" + lcFirmNumber;
                                    break;
                                #endregion
                            }
                            // Adds one entry to each list for this row, which keeps index k
                            // aligned across all lists. User id, password and data string come
                            // from the logged-in app session, and the frequency is DAILY for every
                            // job.
                            _lcJobName.Add(lcJobName);
                            _lcJobUrl.Add(url);
                            _lcStartDate.Add(lcStartDate);
                            _lcHour.Add(lcHour);
                            _lcMinuts.Add(lcMinuts);
                            _lcUserid.Add(app.gcUserid);
                            _lcUserPass.Add(app.gcUserPass);
                            _lcDataString.Add(app.gcDataString);
                            _lcJobFreq.Add("DAILY");
                            // The generated name is written back into the data-source item behind
                            // grid row i, found through its list index. Rows
                            // that get no name here are later left out of the details insert.
                            lstGridData[dgAutoScheduler.GetListIndexByRowHandle(i)].JobName = lcJobName;
                            // Cleared after use. The next scheduled row builds a fresh URL from
                            // the same base address.
                            url = null;
                        }
                    }
                    // The busy flag is raised only when the call is actually made, and
                    // loWebSrv_LD_SetJob_CollCompleted lowers it. With no ticked rows the lists
                    // are empty, and the call is still sent.
                    IsLoading = true;
                    // A new client is created for every save, with its completion handler attached
                    // before the call. Dispose aborts only the client this field holds last.
                    loWebSrv = ServiceFactory.CreateService1Client();
                    loWebSrv.LD_SetJob_CollCompleted += new EventHandler<FenraTo.ServiceReference1.LD_SetJob_CollCompletedEventArgs>(loWebSrv_LD_SetJob_CollCompleted);
                    // The nine parallel lists go in a single call, so one reply covers every job
                    // built in this save.
                    loWebSrv.LD_SetJob_CollAsync(_lcJobName, _lcJobUrl, _lcStartDate, _lcHour, _lcMinuts, _lcUserid,
                                    _lcUserPass, _lcDataString, _lcJobFreq);
                }
            }
            catch (Exception e)
            {
                // Any failure while building the lists is logged and shown to the user. Nothing
                // is sent.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                MessageHelper.Show(e.Message);
            }
        }

        /// <summary>
        /// This returns the operation code and also leaves it, along with cExchcode, in the fields
        /// that the window constructors read. Every branch looks at the option name; only the
        /// first one sets cExchcode, the others leave it empty rather than stale.
        /// </summary>
        string setOperation(string lcOptionName)
        {
            cExchcode = string.Empty;
            // The first matching test wins, checked against the full option name. Trade Upload
            // CALTATRA Commodity contains CALTATRA Com and gives M. Delivery Brok. Check Equity
            // Ncdex Commodity gives an empty code. If no test matches, cOperation keeps the value
            // from the previous call.
            if (lcOptionName.Contains("BSE Cash"))
            {
                cOperation = "B";
                cExchcode = "BSE";
            }
            else if (lcOptionName.Contains("NSE Cash"))
                cOperation = "N";
            else if (lcOptionName.Contains("MCXSX Cash"))
                cOperation = "B";
            else if (lcOptionName.Contains("NSE F&O"))
                cOperation = "U";
            else if (lcOptionName.Contains("BSE F&O"))
                cOperation = "B";
            else if (lcOptionName.Contains("MSEI F&O"))
                cOperation = "";
            else if (lcOptionName.Contains("NSE Currency"))
                cOperation = "X";
            else if (lcOptionName.Contains("BSE Currency"))
                cOperation = "B";
            else if (lcOptionName.Contains("CALTATRA Currency"))
                cOperation = "M";
            else if (lcOptionName.Contains("NSE MF"))
                cOperation = "M";
            else if (lcOptionName.Contains("BSE StarMF"))
                cOperation = "M";
            else if (lcOptionName.Contains("CALTATRA Com"))
                cOperation = "M";
            else if (lcOptionName.Contains("Ncdex Com"))
                cOperation = "";
            // The double-click handler ignores this return value and reads cExchcode and
            // cOperation directly.
            return cOperation;
        }

        #endregion

        #region ====== Events ======
        /// <summary>
        /// Opens a setup window for the focused row, except when the current column is JobInterval.
        /// </summary>
        private void dgvwAutoScheduler_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (dgAutoScheduler.GetFocusedRow() != null && dgAutoScheduler.CurrentColumn != dgAutoScheduler.Columns["JobInterval"])
            {
                #region === Root File return ===

                // Values come from the focused row handle, not from the event arguments.
                lcOptionName = Convert.ToString(dgAutoScheduler.GetCellValue(dgAutoScheduler.View.FocusedRowHandle, dgAutoScheduler.Columns["OptionName"]));
                // IsRunJob matters only for the two trade upload groups. A null cell converts to
                // 0, and no trade window opens for that row.
                int deliveryRunJob = Convert.ToInt32(dgAutoScheduler.GetCellValue(dgAutoScheduler.View.FocusedRowHandle, dgAutoScheduler.Columns["IsRunJob"]));
                if (frmwindow == null)
                {
                    // The last two words (exchange and market) are dropped to leave the group
                    // name. Final Trade Upload NSE F&O splits into five words and leaves Final
                    // Trade Upload. A name of two words or fewer leaves OptName empty and reaches
                    // default.
                    string[] s = lcOptionName.Split(new string[] { " " }, StringSplitOptions.None);
                    OptName = string.Empty;
                    for (int i = 0; i < s.Length - 2; i++)
                        OptName = OptName + s[i] + " ";

                    // Sets cExchcode and cOperation before the switch, because both window
                    // constructors take them.
                    setOperation(lcOptionName);
                    // Only Trade Upload, Final Trade Upload and Closing Rate open a window. Every
                    // other label, and the default, leaves frmwindow null, so nothing is shown.
                    // The labels are exact and case-sensitive.
                    switch (OptName.Trim())
                    {
                        // Both trade groups share one setup page type. frmwindow_Closed later
                        // treats them alike.
                        case "Trade Upload":
                        case "Final Trade Upload":
                            // Trade windows open only for rows whose IsRunJob converts to 1. The
                            // Closing Rate window below opens regardless of that cell.
                            if (deliveryRunJob == 1)
                            {
                                frmwindow = new DXWindow();
                                // The page receives the codes from setOperation: BSE and B for a
                                // BSE Cash option, or an empty exchange code with N for NSE Cash.
                                // Its import action is turned off right after it is placed in the
                                // window.
                                _Page = new FenraTo.SystemSupport.TransactionUpload.AutoTransUpload("brImpindfile2328", null, cExchcode, cOperation);
                                frmwindow.Content = _Page;
                                frmwindow.Title = "Auto Trade Upload";
                                ((FenraTo.SystemSupport.TransactionUpload.AutoTransUpload)_Page).Crud.ShowImport = false;
                            }
                            break;
                        case "Closing Rate":
                                frmwindow = new DXWindow();
                                // For Closing Rate NSE F&O this passes an empty exchange code and
                                // operation U.
                                _Page = new FenraTo.SystemSupport.ClosingMarketRateImport.clMktRateImp("MarketRate", cExchcode, cOperation);
                                frmwindow.Content = _Page;
                                frmwindow.Title = "Closing Market Rate Upload";
                            break;
                        case "Span Margin MG13":
                            break;
                        case "Span Margin MG02":
                            break;
                        case "Bill data Generation":
                            break;
                        case "Provisional Obligation T day":
                            break;
                        case "Derivative Final":
                            break;
                        case "STT Recon":
                            break;
                        case "CTT Recon":
                            break;
                        case "Delivery Brok. Check Equity":
                            break;
                        case "Delivery Marking Commodity":
                            break;
                        case "Other Charges Checking":
                            break;
                        case "Bulk Deal checking":
                            break;
                        case "Bill Plus Sauda Financial":
                            break;
                        case "Net Position daily SMS to customers":
                            break;
                        case "Contract note generation":
                            break;
                        case "Email Contract note Few Custodian":
                            break;
                        default:
                            break;
                    }

                    #endregion
                    // Closed is subscribed before the window is shown, so frmwindow_Closed can
                    // store the window's settings into the grid rows. Height is kept between 500
                    // and 580, and width is capped at 1500.
                    if (frmwindow != null)
                    {
                        frmwindow.Closed += new EventHandler(frmwindow_Closed);
                        frmwindow.MaxHeight = 580;
                        frmwindow.MinHeight = 500;
                        frmwindow.MaxWidth = 1500;
                        ShowDXWindow.Show(frmwindow);
                    }
                }
            }
            // Cleared after every double-click, whether or not a window opened. The open window
            // still reaches frmwindow_Closed through its own Closed subscription.
            frmwindow = null;
        }

        /// <summary>
        /// Copies the settings chosen in the closed window into jobParam. It walks every grid row,
        /// so all rows of the matching groups get the same bytes, not only the row that was
        /// double-clicked. The details insert after the next successful OK sends them along with
        /// the rows.
        /// </summary>
        void frmwindow_Closed(object sender, EventArgs e)
        {
            // Re-reads the grid source, so the rows updated here are the same objects SetJob later
            // reads from ItemsSource.
            lstGridData = dgAutoScheduler.ItemsSource as List<ModelValtetoScheduler>;
            foreach (ModelValtetoScheduler _lstGridItem in lstGridData)
            {
                // Both trade groups match here, because Final Trade Upload names contain Trade
                // Upload as well. The _Page type check keeps a closing-rate window from writing
                // trade settings, and the reverse holds below.
                if ((_lstGridItem.OptionName.Contains("Trade Upload") || _lstGridItem.OptionName.Contains("Final Trade"))
                    && _Page is FenraTo.SystemSupport.TransactionUpload.AutoTransUpload)
                {
                    loselect = null;
                    // Only the rows the user ticked (NSelect) are kept and serialized.
                    loselect = ((FenraTo.SystemSupport.TransactionUpload.AutoTransUpload)_Page)._AutoTranUpload.ToList();
                    loselect = loselect.Where(row => row.NSelect).ToList();
                    mResult = ServerSerialization.Client.Serialize(loselect);
                    _lstGridItem.jobParam = mResult;
                }
                else if (_lstGridItem.OptionName.Contains("Closing Rate")
                    && _Page is FenraTo.SystemSupport.ClosingMarketRateImport.clMktRateImp)
                {
                    // The closing-rate page's _ClMktRate is serialized as a whole, with no
                    // filtering.
                    mResult = ServerSerialization.Client.Serialize(((FenraTo.SystemSupport.ClosingMarketRateImport.clMktRateImp)_Page)._ClMktRate);
                    _lstGridItem.jobParam = mResult;
                }
            }
            // Cleared so the next double-click starts with no window.
            frmwindow = null;
        }
        #endregion

        #region ====== Events FillData ======

        /// <summary>
        /// Completion of the load started in FillGridDetails. The busy flag is lowered first, so it
        /// drops even if reading the result throws. The grid is bound only when both DeCompressor
        /// calls return true. A failure is logged, and the user gets no message.
        /// </summary>
        void loiTrade_getjobsCompleted(object sender, FenraTo.iTradeProxy.getjobsCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                // Replaced by the out argument of Execute below.
                mList = new List<ModelValtetoScheduler>();
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute<List<ModelValtetoScheduler>>(e.Result, out mList))
                {
                    dgAutoScheduler.ItemsSource = mList;
                }
            }
            catch (Exception _errmsg)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(_errmsg.Message, _errmsg.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs after the set-job call. When DeCompressor.ErrorHandle returns true, the reply goes
        /// into the Status cell of every row walked, scheduled or not, and the details insert then
        /// starts. Otherwise nothing more happens, and the busy flag stays lowered.
        /// </summary>
        void loWebSrv_LD_SetJob_CollCompleted(object sender, FenraTo.ServiceReference1.LD_SetJob_CollCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    for (int i = 0; i <= dgAutoScheduler.VisibleRowCount; i++)
                    {
                        // The reply is written as its ToString() text, so whatever the service
                        // returns is what the user sees in Status.
                        dgAutoScheduler.SetCellValue(i, dgAutoScheduler.Columns["Status"], e.Result.ToString());
                    }
                    #region === For Inserting Job Details ====
                    // The busy flag is raised again for the second call and lowered in
                    // loAddonSrv_InsertAutoDetailsCompleted.
                    IsLoading = true;
                    // Keeps only rows that got a JobName in SetJob, so unticked rows are not
                    // inserted. This replaces the field with a new list; the next SetJob reads the
                    // grid source again. If lstGridData is null, Where throws, and the catch logs
                    // it without any insert.
                    lstGridData = lstGridData.Where(p => p.JobName != null && p.JobName != "").ToList();
                    loAddonSrv = ServiceFactory.CreateAddonServiceClient();
                    loAddonSrv.InsertAutoDetailsCompleted += new EventHandler<InsertAutoDetailsCompletedEventArgs>(loAddonSrv_InsertAutoDetailsCompleted);
                    // A new addon client is created per save, and its completion handler detaches
                    // itself once it runs.
                    loAddonSrv.InsertAutoDetailsAsync(lstGridData);
                    #endregion
                }
            }
            catch (Exception loErr)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loErr.Message, loErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the details insert. Only the exact reply 99~ replaces every walked Status
        /// cell with the success text. Any other reply leaves the set-job reply showing, and errors
        /// are only logged.
        /// </summary>
        void loAddonSrv_InsertAutoDetailsCompleted(object sender, FenraTo.AddonProxy.InsertAutoDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // Detached as soon as it runs. Dispose removes it again if loAddonSrv still holds this
            // client, which has no effect once the handler is gone.
            loAddonSrv.InsertAutoDetailsCompleted -= loAddonSrv_InsertAutoDetailsCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result == "99~")
                    {
                        _result = string.Empty;
                        _result = "Record updated Successfully";
                        for (int i = 0; i <= dgAutoScheduler.VisibleRowCount; i++)
                        {
                            dgAutoScheduler.SetCellValue(i, dgAutoScheduler.Columns["Status"], _result.ToString());
                        }
                    }
                }
            }
            catch (Exception loErr)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loErr.Message, loErr.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region ====== IBaseControl ======

        /// <summary>
        /// Title this control reports through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "AutoScheduler";
        }

        /// <summary>
        /// Returns null, so the control names no element for default focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Releases the control. Each service client is aborted and its completion handler detached
        /// before the grid fields are set to null, so those handlers are no longer attached once
        /// the grid is gone.
        /// </summary>
        public void Dispose()
        {
            #region === Service Dispose ===
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.LD_SetJob_CollCompleted -= loWebSrv_LD_SetJob_CollCompleted;
                loWebSrv = null;
            }
            if (loAddonSrv != null)
            {
                loAddonSrv.Abort();
                loAddonSrv.InsertAutoDetailsCompleted -= loAddonSrv_InsertAutoDetailsCompleted;
                loAddonSrv = null;
            }
            // The load client gets the same treatment. Aborting it drops a load that is still in
            // flight.
            if (loiTrade != null)
            {
                loiTrade.Abort();
                loiTrade.getjobsCompleted -= loiTrade_getjobsCompleted;
                loiTrade = null;
            }
            #endregion
            #region === Strings ===
            // String state is set to null, not empty, so any code reading these fields after
            // Dispose sees null.
            lcOptName = null;
            lcJobName = null;
            cExchcode = null;
            cOperation = null;
            lcJobUrl = null;
            lcStartDate = null;
            lcHour = null;
            lcFirmNumber = null;
            lcMinuts = null;
            lcJobStartTime = null;
            lcFileLocation = null;
            lcjobEndTime = null;
            url = null;
            lcOptionName = null;
            OptName = null;
            _result = null;
            #endregion
            #region === Events ===
            // Detached while dgvwAutoScheduler still refers to the view, which is set to null
            // further down.
            dgvwAutoScheduler.RowDoubleClick -= dgvwAutoScheduler_RowDoubleClick;
            // frmwindow is normally null here, because both the double-click and Closed handlers
            // clear it. This detach runs only when the field is still set.
            if (frmwindow != null)
            {
                frmwindow.Closed -= frmwindow_Closed;
            }
            #endregion
            #region === Lists ===
            // After this, lstGridData no longer refers to the grid's source list.
            lstGridData = null;
            lstShortcutInfo = null;
            #region === Upana ===
            _lcJobName = null;
            _lcJobUrl = null;
            _lcStartDate = null;
            _lcHour = null;
            _lcMinuts = null;
            _lcUserid = null;
            _lcUserPass = null;
            _lcDataString = null;
            _lcJobFreq = null;
            _lnCount = null;
            loselect = null;
            mList = null;
            #endregion
            #endregion
            #region === classes ===
            // With app cleared, no later code in this control can read Current_Url or the session
            // user details.
            app = null;
            frmwindow = null;
            _Page = null;
            mResult = null;
            #endregion
            #region === UI false ===
            // The named XAML elements are set to null last, after every handler that uses them has
            // been detached above.
            colOptName = null;
            dgAutoScheduler = null;
            crud = null;
            colIsRunJob = null;
            colJobStartDate = null;
            colJobStartTime = null;
            txtStartTime = null;
            colJobEndDate = null;
            colJobEndTime = null;
            txtEndtime = null;
            colJobType = null;
            colFileName = null;
            txtFileName = null;
            colFtpLocation = null;
            txtFtpLocation = null;
            colFtpUserName = null;
            txtFtpUserName = null;
            colFtpPassword = null;
            txtFtpPassword = null;
            colStatus = null;
            dgvwAutoScheduler = null;
            spnJobIntervals = null;
            colIntervals = null;
            #endregion
        }
        #endregion
    }
}
