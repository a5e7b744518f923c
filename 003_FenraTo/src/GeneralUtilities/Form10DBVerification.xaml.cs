/*
 * A WPF control that serves four addon utility screens, picked by the option code given to the
 * constructor: LAS Client Auto Markup for selected firms, Form 10DB Verification with detail and
 * summary grids, a Birth Date SMS list, and Sub-Brokerage Posting with three grids. The
 * constructor sets layout visibility, grid columns and report codes for the chosen screen, then
 * wires the navigation bar commands and the shortcut list. Refresh builds a request from the dates
 * and firm selection and calls the addon service asynchronously. Its completion handler unpacks
 * the result containers by position into the grids and records which filled grids go to Excel.
 * Export and SMS act on that data, so a Refresh must finish first.
 */
#region Imports
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
#endregion

namespace FenraTo.GeneralUtilities
{
    public partial class Form10DBVerification : BaseControl, IBaseControl
    {
        #region Declaratives

        /// <summary>
        /// Service client for Refresh and the firm list; a new client is created on each call and
        /// stored here, and Dispose detaches handlers from whichever one is held last.
        /// </summary>
        AddonServiceClient loWebServ = null;
        /// <summary>
        /// Screen title set by the constructor's switch; Refresh, the completion handlers, export,
        /// SMS and the shortcut list all branch on it, and it stays empty for an unrecognised
        /// option code.
        /// </summary>
        string strOptionName = string.Empty;
        /// <summary>
        /// Raw option code from the constructor; Refresh uses it to send the LAS screen to its own
        /// service call.
        /// </summary>
        string OptionName = string.Empty;

        /// <summary>
        /// Grids to export, kept in step with lstSheetName so sheet i names grid i; null until a
        /// VerifyDetails response is unpacked, and while it is null Excel export does nothing.
        /// </summary>
        List<GridControl> lstResponseGrid = null;
        List<string> lstSheetName = null;
        LDSendSMS gcSMS = null;
        List<GetFirmMaster> mFirmdetails = null;

        /// <summary>
        /// Separate client used only to log export and SMS clicks; replaced on each click and
        /// aborted in Dispose.
        /// </summary>
        AddonServiceClient mOptionHistory = null;


        #endregion

        #region Property Region

        /// <summary>
        /// Reads back the grid's ItemsSource with an 'as' cast, so it returns null when nothing, or
        /// something other than this list type, is bound; setting it rebinds the grid at once.
        /// </summary>
        public List<Form10DBVerificationResponseSC> lstVerificationResponse
        {
            get { return grdVerificationResponse.ItemsSource as List<Form10DBVerificationResponseSC>; }
            set { grdVerificationResponse.ItemsSource = value; }
        }

        public List<Form10DBVerificationResponseSC> lstSummaryResponse
        {
            get { return grdSummaryResponse.ItemsSource as List<Form10DBVerificationResponseSC>; }
            set { grdSummaryResponse.ItemsSource = value; }
        }

        public List<Form10DBVerificationResponseSC> lstBrokBifurcation
        {
            get { return grdSubBrokBifurcation.ItemsSource as List<Form10DBVerificationResponseSC>; }
            set { grdSubBrokBifurcation.ItemsSource = value; }
        }
        #endregion

        #region Constructor

        /// <summary>
        /// The option code selects one of four layouts; each case collapses or shows the date, firm
        /// and 10DB panels and generates the columns for the grids that screen uses.
        /// </summary>
        public Form10DBVerification(string OptName)
        {
            InitializeComponent();

            OptionName = OptName;

            switch (OptName)
            {
                #region LAS
                // LAS screen hides both dates and loads the firm list for the firm picker, which
                // Refresh requires to be filled.
                case "brAddonUtili1449":
                    {
                        LaySelection.Header = "LAS Client Auto Markup";
                        LayFormDB.Visibility = LayEndDate.Visibility = LayStartDate.Visibility = Visibility.Collapsed;
                        LayFirmNumber.Visibility = Visibility.Visible;
                        LayTimeFlipper.Visibility = Visibility.Collapsed;
                        strOptionName = "LAS Client Markup";
                        LoadData();

                        break;
                    }
                #endregion

                #region Form10DBVerification
                // The firm picker stays collapsed and LoadData is not called, so Refresh sends an
                // empty firm number for this screen.
                case "brAddonUtili1485":
                    {
                        strOptionName = "Form 10DB Verification";

                        LaySelection.Header = "Selection Criteria";
                        LayFormDB.Visibility = LayEndDate.Visibility = LayStartDate.Visibility = Visibility.Visible;
                        LayFirmNumber.Visibility = Visibility.Collapsed;
                        navCrud.ShowExportToExcel = true;

                        GridColumnGenerator();
                        SummaryGridColumnGenerator();

                        dgvwSpanResponse.ReportCode = "591";
                        dgvwSummaryResponse.ReportCode = "592";

                        break;
                    }
                #endregion

                #region Birth Date SMS
                // Only the start date is kept, relabelled as the transaction date; the summary tab
                // is hidden because only the first result container is bound for this screen.
                case "braddonpart21884":
                    {
                        this.strOptionName = "Birth Date SMS";
                        LaySelection.Header = "Selection Criteria";

                        LayStartDate.Label = "Transaction Date";

                        this.dgvwSpanResponse.ReportCode = "587";
                        LayStartDate.Width = 190;
                        LayEndDate.Visibility = Visibility.Collapsed;
                        LayFirmNumber.Visibility = Visibility.Visible;
                        tbiVerificationResponse.Header = "Birth Date SMS";
                       
                        tbiSummaryResponse.Visibility = Visibility.Collapsed;
                        LayTimeFlipper.Visibility = Visibility.Collapsed;
  
                        // Checked combo style lets several firms be ticked; Refresh turns the ';'
                        // in the combo text into ',' before sending.
                        var loDropDownStyle = new DevExpress.Xpf.Editors.CheckedComboBoxStyleSettings();
                        ccboFirmnumber.StyleSettings = loDropDownStyle;

                        // Enabling SMS here also makes ShortCutBind add the SMS row.
                        navCrud.ShowSMS = true;
                        BirthSMSGridColumnGenerator();

                        LoadData();

                        break;
                    }
                #endregion

                #region Sub-Brokerage
                // Dates are hidden and all three tabs are used: details, client bifurcation in the
                // summary grid, and sub-broker bifurcation in the third grid, each with its own
                // report code.
                case "brAddonUtili1254":
                    {
                        strOptionName = "Sub-Brokerage Posting";

                        LaySelection.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
                        LaySelection.HorizontalAlignment = HorizontalAlignment.Right;
                        navCrud.HorizontalAlignment = HorizontalAlignment.Right;
                        LaySelection.Padding = new Thickness(0, 5, 5, 0);
                        LayFormDB.Margin = new Thickness(0, -37, 0, 0);

                        LayStartDate.Visibility = LayEndDate.Visibility = Visibility.Collapsed;
                        tbiSubBrokBifurcation.Visibility = Visibility.Visible;

                        tbiVerificationResponse.Header = "Sub-Brokerage Details";
                        tbiSummaryResponse.Header = "Client Bifurcation";
                        navCrud.ShowExportToExcel = true;
                        tbiSummaryResponse.Width = 170;
                        SubBrokDetailsGridColumnGenerator();
                        ClientBifurcationColumnGenerator();
                        SubBrokBifurcationColumnGenerator();

                        dgvwSpanResponse.ReportCode = "588";
                        dgvwSummaryResponse.ReportCode = "589";
                        dgvwSubBrokBifurcation.ReportCode = "590";

                        break;
                    }
                    #endregion
            }
            _CurrActionControl = navCrud;

            // Must run after the switch, because ShortCutBind reads the ShowSMS and
            // ShowExportToExcel flags and the title that the cases set.
            CommandFuncCall();
            ShortCutBind();

            // Both pickers start at the current date and time; the Birth Date SMS screen sends the
            // start date as its transaction date.
            deStartDate.DateTime = deEndDate.DateTime = System.DateTime.Now;
        }
        #endregion

        #region CommandFuncCall
        /// <summary>
        /// Each lambda returns true whatever the click handler did, including when it only showed a
        /// validation message.
        /// </summary>
        void CommandFuncCall()
        {
            navCrud.RefreshFunc = new Func<bool>(() =>
            {
                RefreshClick();
                return true;
            });

            navCrud.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });

            navCrud.ExportToExcelFunc = new Func<bool>(() =>
            {
                ExportToExcelClick();
                return true;
            });

            navCrud.SMSFunc = new Func<bool>(() =>
            {
                fnSmsClick();
                return true; 
            });
        }

        #endregion

        #region CommandsFuncs

        /// <summary>
        /// Builds the request from the date pickers and title, checks the firm selection, then
        /// starts either the LAS markup call or VerifyDetails; results arrive in the matching
        /// completion handler.
        /// </summary>
        void RefreshClick()
        {
            try
            {
                #region Get Criteria
                Form10DBVerificationRequestSC requestSC = new Form10DBVerificationRequestSC();

                requestSC.dtStartDate = deStartDate.DateTime;
                requestSC.dtEndDate = deEndDate.DateTime;
                requestSC.strOptionName = strOptionName;

                // Returns before IsLoading is set, so a missing firm selection leaves no loading
                // state behind.
                if(strOptionName == "Birth Date SMS")
                {
                    if( ccboFirmnumber.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Select at least one Firm");
                        return;
                    }
                }

                #endregion

                IsLoading = true;
                // A fresh client per Refresh; the handler is attached to this new client, so each
                // response reaches one handler.
                loWebServ = ServiceFactory.CreateAddonServiceClient();
                       
                if (OptionName.Equals("brAddonUtili1449"))
                {
                    // Nothing ticked gives empty combo text: the message is shown and IsLoading is
                    // cleared, because no call is made whose handler would clear it.
                    if (string.IsNullOrEmpty(ccboFirmnumber.Text))
                    {
                        MessageHelper.Show("User has to Select at Least 1 Company");
                        IsLoading = false;
                    }
                    else
                    {
                        loWebServ.LASClientAutoMarkupCompleted += new EventHandler<FenraTo.AddonProxy.LASClientAutoMarkupCompletedEventArgs>(loWebServ_LASClientAutoMarkupCompleted);

                        // Sends the current firm and financial year with the combo text as it
                        // stands, without the ';' to ',' conversion used for the SMS screen.
                        loWebServ.LASClientAutoMarkupAsync(CurrentCompany.Firmnumber, CurrentCompany.FinancialYear, ccboFirmnumber.Text);
                    }
                }
                else
                {
                    // The same value, 1, is sent for every screen that goes through VerifyDetails.
                    int intIgnoreFirmNumber = 1;

                    requestSC.strFirmNumber = string.Empty;

                    // Only the SMS screen sends firms; ticking firms A and B gives text "A;B",
                    // sent as "A,B", while the other screens send an empty string.
                    if (strOptionName == "Birth Date SMS")
                    {
                        requestSC.strFirmNumber = ccboFirmnumber.Text.Replace(';', ',');
                    }

                    requestSC.intIgnoreFirmNumber = intIgnoreFirmNumber;

                    // The flipper timer is stopped in loWebServ_VerifyDetailsCompleted, or in the
                    // catch below if the call cannot be started.
                    myFlipper.StartTimer();
                    loWebServ.VerifyDetailsCompleted += new EventHandler<FenraTo.AddonProxy.VerifyDetailsCompletedEventArgs>(loWebServ_VerifyDetailsCompleted);
                    loWebServ.VerifyDetailsAsync(requestSC);
                }
            }
            catch (Exception ex)
            {
                // Undoes the loading state and timer set above so the screen does not stay busy,
                // then writes the error to the log.
                IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears IsLoading first, then shows the confirmation when the error check passes and the
        /// result is null; any non-null result gives no message.
        /// </summary>
        void loWebServ_LASClientAutoMarkupCompleted(object sender, FenraTo.AddonProxy.LASClientAutoMarkupCompletedEventArgs e)
        {
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Client For NBFC Margin Funding Enabled.");
                }
            }
        }

      
        /// <summary>
        /// Requests the firm master list with an empty filter; called from the constructor for the
        /// LAS and Birth Date SMS screens, which both use the firm picker.
        /// </summary>
        void LoadData()
        {

            IsLoading = true;
            loWebServ = ServiceFactory.CreateAddonServiceClient();

            loWebServ.GetFirmMasterCompleted +=  new EventHandler<FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs>(loWebServ_GetFirmMasterCompleted);
            loWebServ.GetFirmMasterAsync("");
        }

        void loWebServ_GetFirmMasterCompleted(object sender, FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs e)
        {
            IsLoading = false;
            // Reset to an empty list before unpacking, and Execute writes its output into this
            // field.
            mFirmdetails = new List<GetFirmMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<GetFirmMaster>>(e.Result, out mFirmdetails, true, "", ""))
                {

                    // The SMS screen lists every firm and preselects the current one; the LAS
                    // screen leaves out the current firm, which the markup call already sends as
                    // its own argument.
                    if (strOptionName == "Birth Date SMS")
                    {
                        ccboFirmnumber.ItemsSource = mFirmdetails;
                    }
                    else
                    {
                        ccboFirmnumber.ItemsSource = mFirmdetails.Where(p => p.CUSERFIRMCODE != CurrentCompany.Firmnumber).ToList();
                    }

                    // Value and display are both the firm code, so the combo text that Refresh
                    // reads is a list of codes.
                    ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                    ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";

                    if (strOptionName == "Birth Date SMS")
                    {
                        ccboFirmnumber.EditValue = CurrentCompany.Firmnumber;
                    }

                }
            }
        }

        /// <summary>
        /// Raises the flag that shows the shortcut list built by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each row holds label, key, description and a code in STr4; the Refresh code is
        /// LASCLIENTAUTO or BIRTHDATESMS, or empty for the other two screens.
        /// </summary>
        void ShortCutBind()
        {
            var loKeyList = new List<tbllds>();

            loKeyList.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = (strOptionName == "LAS Client Markup") ? "LASCLIENTAUTO" : ((strOptionName == "Birth Date SMS") ? "BIRTHDATESMS" : "") });
            // Only the Birth Date SMS screen turns on ShowSMS, so only it gets this row, with code
            // BIRTHDATESMS.
            if (navCrud.ShowSMS) { 
            loKeyList.Add(new tbllds { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS", STr4 = ((strOptionName == "Birth Date SMS") ? "BIRTHDATESMS" : "SENDSMS") });
            }
            // Added for the 10DB and Sub-Brokerage screens, which set ShowExportToExcel.
            if (navCrud.ShowExportToExcel == true) { loKeyList.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel", STr4 = "" }); }

            ShortcutKeyInfo.FillGrid(loKeyList, true);
        }

        /// <summary>
        /// Generate takes parallel pipe-separated strings in which position i of each string
        /// describes column i, so every string must have the same count; here it is 28.
        /// </summary>
        private void GridColumnGenerator()
        {
            SearchBox loSearchbox = new SearchBox();

            string strHeader = "Client Code|Client Name|Term Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code" +
            "|STT Purchase Del Value|STT Sale Del Value|STT Job Value|STT on purchase Del|STT on Sale Del|STT on jobing|Derivatives Amt|EX/AS Amt|STT Future Amt|STT On EX/AS" +
            "|10DB Jobbing Total|10DB Delivery Total|10DB Future Total|10DB Option Total|Cash STT Difference|Futures STT Difference|STT Difference";

            string strWidth = "80|230|80|80|80|80|80|80|80|80|80" +
                              "|80|80|80|80|80|80|110|100|100|100|100|100|100|100|100|100|100";

            // Amount columns use N2, the two-decimal numeric format.
            string strFormat = "C|C|C|C|C|C|C|C|C|C|C" +
                               "|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

            string strBindingPath = "cClientCode|cClientName|cTermCode|cFamily|cSubCode|cBranchCode|cSubFamily|cDealerCode|cTeamLeader|cIntroducerCode|cRelationshipCode" +
                                    "|nSttpDelValue|nSttsDelValue|nSttJobValue|nSttpOnDel|nSttsOnDel|nSttOnJob|nDerCurSttAmount|nExAmount|nFutSttAmount|nSttOnEx" +
                                    "|nJobSttTotal|nDelSttTotal|nFutSttTotal|nOptSttTotal|nCashDifference|nFuturesDifference|nDifference";

            // Columns marked N are still generated and bound but start hidden; here only client
            // code, name, branch and the amount columns are shown.
            string strVisibility = "Y|Y|N|N|N|Y|N|N|N|N|N" +
                                    "|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

            string strReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            loSearchbox.Generate(strHeader, strBindingPath, strVisibility, strWidth, strFormat, strReadOnly, grdVerificationResponse, "");
        }

        /// <summary>
        /// Summary rows add exchange, book type, settlement and transaction date ahead of the
        /// client fields, giving 35 positions in each string.
        /// </summary>
        private void SummaryGridColumnGenerator()
        {
            SearchBox loSearchbox = new SearchBox();

            string strHeader = "Exch|Book Type Code|Book Type|Settlement No|Transaction Date|Client Code|Client Name|Term Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code" +
            "|STT Purchase Del Value|STT Sale Del Value|STT Job Value|STT on purchase Del.|STT on Sale Del.|STT on jobing|Futures Amt|Options Amt|EX/AS Amt|STT Future Amt|STT Options Amt|STT On EX/AS" +
            "|10DB Jobbing Total|10DB Delivery Total|10DB Future Total|10DB Option Total|Cash STT Difference|Derivatives STT Difference|STT Difference";

            string strWidth = "50|100|70|80|100|80|200|80|80|80|80|80|80|80|80|80" +
                              "|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100";

            string strFormat = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C" +
                               "|C|N2|N2|N2|N2|N2|N2||N2|N2||N2|N2|N2|N2|N2|N2|N2|N2";

            string strBindingPath = "cExchcode|cBookTypeCode|cBookType|nSettlement|dTransactionDate|cClientCode|cClientName|cTermCode|cFamily|cSubCode|cBranchCode|cSubFamily|cDealerCode|cTeamLeader|cIntroducerCode|cRelationshipCode" +
                                    "|nSttpDelValue|nSttsDelValue|nSttJobValue|nSttpOnDel|nSttsOnDel|nSttOnJob|nDerCurSttAmount|nOptCurSttAmount|nExAmount|nFutSttAmount|nOptSttAmount|nSttOnEx" +
                                    "|nJobSttTotal|nDelSttTotal|nFutSttTotal|nOptSttTotal|nCashDifference|nFuturesDifference|nDifference";

            string strVisibility = "Y|N|Y|Y|N|Y|Y|N|N|N|Y|N|N|N|N|Y" +
                                    "|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

            string strReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            loSearchbox.Generate(strHeader, strBindingPath, strVisibility, strWidth, strFormat, strReadOnly, grdSummaryResponse, "");
        }

        /// <summary>
        /// Send SMS, Indicator and Value are bound but hidden; fnSmsClick reads cSendSms from the
        /// data rows, not from the grid.
        /// </summary>
        private void BirthSMSGridColumnGenerator()
        {
            SearchBox loSearchbox = new SearchBox();

            string strHeader = "Client Code|Client Name|Mobile No|Prefix|Send SMS|Indicator|Value|SMS Message";

            string strWidth = "80|230|100|60|100|100|100|530";

            string strFormat = "C|C|C|C|C|C|N2|C";

            string strBindingPath = "cClientCode|cClientName|cMobile|cPrefix|cSendSms|cIndicator|nValue|cSmsMessage";

            string strVisibility = "Y|Y|Y|Y|N|N|N|Y";

            string strReadOnly = "N|N|N|N|N|N|N|N";

            loSearchbox.Generate(strHeader, strBindingPath, strVisibility, strWidth, strFormat, strReadOnly, grdVerificationResponse, "");
        }

        /// <summary>
        /// The transaction date uses the DT format and the three money columns use N2.
        /// </summary>
        private void SubBrokDetailsGridColumnGenerator()
        {
            SearchBox loSearchbox = new SearchBox();

            string strHeader = "Exch|Book Type|Book Type Code|Settlement|Transaction Date|Sub-Brokerage|Sub-Brokerage Passed|Ledger Amount";

            string strWidth = "50|100|70|80|100|100|100|100";

            string strFormat = "C|C|C|C|DT|N2|N2|N2";

            string strBindingPath = "cExchcode|cBookType|cBookTypeCode|nSettlement|dTransactionDate|nTranSubBrok|nSubPassed|nLedgerTotal";

            string strVisibility = "Y|Y|N|Y|Y|Y|Y|Y";

            string strReadOnly = "N|N|N|N|N|N|N|N";

            loSearchbox.Generate(strHeader, strBindingPath, strVisibility, strWidth, strFormat, strReadOnly, grdVerificationResponse, "");
        }

        /// <summary>
        /// Fills the summary grid, which this screen's constructor case relabels "Client
        /// Bifurcation".
        /// </summary>
        private void ClientBifurcationColumnGenerator()
        {
            SearchBox loSearchbox = new SearchBox();

            string strHeader = "Exch|Book Type|Book Type Code|Settlement|Transaction Date|Client Code|Client Name|Branch|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub-Brokerage|Sub-Brokerage Passed";

            string strWidth = "50|100|70|80|100|80|230|50|80|80|80|80|80|80|100|80|80";

            string strFormat = "C|C|C|C|DT|C|C|C|C|C|C|C|C|C|C|N2|N2";

            string strBindingPath = "cExchcode|cBookType|cBookTypeCode|nSettlement|dTransactionDate|cClientCode|cClientName|cBranchCode|cFamily|cSubCode|cSubFamily|cDealerCode|cTeamLeader|cIntroducerCode|cRelationshipCode|nTranSubBrok|nSubPassed";

            string strVisibility = "Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y";

            string strReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            loSearchbox.Generate(strHeader, strBindingPath, strVisibility, strWidth, strFormat, strReadOnly, grdSummaryResponse, "");
        }

        /// <summary>
        /// The sub-broker code and name headers bind to cClientCode and cClientName, so the same
        /// response type carries sub-broker rows in these fields.
        /// </summary>
        private void SubBrokBifurcationColumnGenerator()
        {
            SearchBox loSearchbox = new SearchBox();

            string strHeader = "Exch|Book Type|Book Type Code|Settlement|Transaction Date|Sub-Broker Code|Sub-Broker Name|Branch|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub-Brokerage|Sub-Brokerage Passed|Ledger Amount";

            string strWidth = "50|100|70|80|100|80|230|50|80|80|80|80|80|80|100|80|80|80";

            string strFormat = "C|C|C|C|DT|C|C|C|C|C|C|C|C|C|C|N2|N2|N2";

            string strBindingPath = "cExchcode|cBookType|cBookTypeCode|nSettlement|dTransactionDate|cClientCode|cClientName|cBranchCode|cFamily|cSubCode|cSubFamily|cDealerCode|cTeamLeader|cIntroducerCode|cRelationshipCode|nTranSubBrok|nSubPassed|nLedgerTotal";

            string strVisibility = "Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y";

            string strReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            loSearchbox.Generate(strHeader, strBindingPath, strVisibility, strWidth, strFormat, strReadOnly, grdSubBrokBifurcation, "");
        }

        /// <summary>
        /// Does nothing until a response has recorded at least one filled grid; it logs the click
        /// under the screen's numeric code and then writes each recorded grid to its own sheet.
        /// </summary>
        private void ExportToExcelClick()
        {
            if (lstResponseGrid != null && lstResponseGrid.Count > 0)
            {
                string strViewName = string.Empty;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                switch (strOptionName)
                {
                    case "Form 10DB Verification":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities I - Form 10DB Verification - Excel Click", 1485);
                        strViewName = "Form10DBVerification";
                        break;
                    case "Sub-Brokerage Posting":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities I - Sub-Brokerage Posting - Excel Click", 1254);
                        strViewName = "SubBrokeragePosting";
                        break;
                    // No view name is set for this screen or LAS, so strViewName stays empty.
                    case "Birth Date SMS":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities II - Birth Date SMS - Excel Click", 1884);
                        break;
                    case "LAS Client Markup":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities I - LAS Client Auto Markup - Excel Click", 1449);
                        break;
                }
                // For the 10DB screen this gives "Form 10DB Verification Details for the Financial
                // Year : " followed by the year and " |".
                var lsHeaderText = string.Format(strOptionName + " Details for the Financial Year : {0} |", CurrentCompany.FinancialYear);

                ExportToExcel.ExportDataGrids(lstResponseGrid, strViewName, lstSheetName, lsHeaderText, CurrentCompany.Telnofen, "cClientName", "Cyan", AppResources.XLVersion, 0);
            }
        }

        #endregion

        /// <summary>
        /// Builds the SMS send list from the detail grid data and opens it in a dialog; the check
        /// only needs a bound list, so an empty response opens an empty dialog.
        /// </summary>
        void fnSmsClick()
        {
            if (lstVerificationResponse != null) {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                switch (strOptionName)
                {
                    case "Form 10DB Verification":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities I - Form 10DB Verification - SMS Click", 1485);
                        break;
                    case "Sub-Brokerage Posting":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities I - Sub-Brokerage Posting - SMS Click", 1254);
                        break;

                    case "Birth Date SMS":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities II - Birth Date SMS - SMS Click", 1884);
                        break;

                    case "LAS Client Markup":
                        mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Addon Utilities I - LAS Client Auto Markup - SMS Click", 1449);
                        break;
                }
                
                gcSMS = new LDSendSMS();

                gcSMS.grdSMSDetails.Width = 1060;
                gcSMS.grdSMSDetails.Height = 600;
                gcSMS.nReportCode = 1;
                gcSMS.IsSizable = true;

                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;

                gcSMS.btnSrchCnfm.IsChecked = false;

                this.gcSMS.GridControl.ShowLoadingPanel = true;
                var lsSmsData = new List<SMSSEND>();
                // Keeps rows with a mobile number, send flag "Y" and a message, sorted by client
                // name and all preselected; e.g. three rows where one has an empty mobile and one
                // has flag "N" give a single row.
                lsSmsData = (from a in lstVerificationResponse
                             where a.cMobile != "" && a.cSendSms == "Y"  && a.cSmsMessage != ""
                             select new SMSSEND()
                             {
                                 CCLIENTCODE = a.cClientCode,
                                 CCLIENTNAME = a.cClientName,
                                 CMOBILE = a.cMobile,
                                 CMESSAGE = a.cSmsMessage,
                                 CSTATUS = "",
                                 NSelect = true
                             }).OrderBy(a => a.CCLIENTNAME).ToList();

                this.gcSMS.GridControl.ItemsSource = lsSmsData;
                this.gcSMS.GridControl.ShowLoadingPanel = false;
                gcSMS.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }

        /// <summary>
        /// Detaches itself from this client, then clears all grids and the export list first, so a
        /// failed or short response leaves empty grids and export doing nothing.
        /// </summary>
        void loWebServ_VerifyDetailsCompleted(object sender, FenraTo.AddonProxy.VerifyDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            loWebServ.VerifyDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.VerifyDetailsCompletedEventArgs>(loWebServ_VerifyDetailsCompleted);
            lstVerificationResponse = null;
            lstSummaryResponse = null;
            lstResponseGrid = null;
            lstBrokBifurcation = null;

            try { 
          
            List<ListContainer> lstListContainer = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstListContainer, true, "", ""))
                {

                    // Containers are read by position: [0] detail for every screen, [1] summary
                    // for 10DB and Sub-Brokerage, [2] sub-broker bifurcation for Sub-Brokerage.
                    // Fewer containers than expected throws into the catch, and lstResponseGrid is
                    // then still null.
                    lstVerificationResponse = DeCompressor.Execute<List<Form10DBVerificationResponseSC>>(lstListContainer[0].ListItem, "");

                    if (strOptionName == "Form 10DB Verification" || strOptionName == "Sub-Brokerage Posting")
                    {
                        lstSummaryResponse = DeCompressor.Execute<List<Form10DBVerificationResponseSC>>(lstListContainer[1].ListItem, "");
                    }
                    if (strOptionName == "Sub-Brokerage Posting")
                    {
                        lstBrokBifurcation = DeCompressor.Execute<List<Form10DBVerificationResponseSC>>(lstListContainer[2].ListItem, "");
                    }

                    lstResponseGrid = new List<DevExpress.Xpf.Grid.GridControl>();
                    lstSheetName = new List<string>();

                    // Only non-empty grids are exported, each with its tab header as the sheet
                    // name in the same order; e.g. Sub-Brokerage with empty client bifurcation
                    // exports two sheets, details then sub-broker bifurcation.
                    if (lstVerificationResponse != null && lstVerificationResponse.Count > 0)
                    {
                        lstResponseGrid.Add(grdVerificationResponse);
                        lstSheetName.Add(tbiVerificationResponse.Header.ToString());
                    }
                    if (lstSummaryResponse != null && lstSummaryResponse.Count > 0)
                    {
                        lstResponseGrid.Add(grdSummaryResponse);
                        lstSheetName.Add(tbiSummaryResponse.Header.ToString());
                    }
                    if (lstBrokBifurcation != null && lstBrokBifurcation.Count > 0)
                    {
                        lstResponseGrid.Add(grdSubBrokBifurcation);
                        lstSheetName.Add(tbiSubBrokBifurcation.Header.ToString());
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members

        /// <summary>
        /// Returns the screen title: empty for an unrecognised option code, null after Dispose.
        /// </summary>
        public string GetTitle()
        {
            return strOptionName;
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return deStartDate;
            }
        }

        #endregion

        /// <summary>
        /// Aborts both service clients and detaches the handlers from the last Refresh/LoadData
        /// client, then drops data and controls; the control cannot be used after this.
        /// </summary>
        public void Dispose()
        {
            #region Services

            if (loWebServ != null )
            {
                loWebServ.Abort();
                loWebServ.VerifyDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.VerifyDetailsCompletedEventArgs>(loWebServ_VerifyDetailsCompleted);
                loWebServ.GetFirmMasterCompleted -= new EventHandler<FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs>(loWebServ_GetFirmMasterCompleted);
                loWebServ.LASClientAutoMarkupCompleted -= new EventHandler<FenraTo.AddonProxy.LASClientAutoMarkupCompletedEventArgs>(loWebServ_LASClientAutoMarkupCompleted);
                loWebServ = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            #endregion

            #region Variables

            strOptionName = string.Empty;
            OptionName = string.Empty;
            lstResponseGrid = null;
            lstSheetName = null;
            gcSMS = null;
            // These property setters write to the grids' ItemsSource, so they must run before the
            // grid fields are nulled below, or they would throw.
            lstVerificationResponse= null;
            lstSummaryResponse= null;
            lstBrokBifurcation= null;
     
            #endregion

            #region UIElements

            // Each ItemsSource is cleared before its field is dropped.
            ccboFirmnumber.ItemsSource = null;
            ccboFirmnumber = null;
            deEndDate = null;
            deStartDate = null;
            grdSubBrokBifurcation.ItemsSource = null;
            grdSubBrokBifurcation = null;
            grdSummaryResponse.ItemsSource = null;
            grdSummaryResponse = null;
            grdVerificationResponse.ItemsSource = null;
            grdVerificationResponse = null;
            dgvwSpanResponse = null;
            dgvwSubBrokBifurcation = null;
            dgvwSummaryResponse = null;
            LayEndDate = null;
            LayFirmNumber = null;
            LayFormDB = null;
            LaySelection = null;
            LayStartDate = null;
            LayTimeFlipper = null;
            myFlipper = null;
            navCrud = null;
            OptionName = null;
            strOptionName = null;
            tbiSubBrokBifurcation = null;
            tbiSummaryResponse = null;
            tbiVerificationResponse = null;
            tbVerificationResponse = null;
            mFirmdetails = null;
            this.DataContext = null;
    
            #endregion
        }
    }
}
