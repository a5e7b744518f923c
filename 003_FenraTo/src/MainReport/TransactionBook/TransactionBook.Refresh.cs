/*
 * Handles the Refresh button of the transaction book screen. It reads the current OptionType
 * string, checks the on-screen inputs for that report, and starts an asynchronous service request
 * whose completed handler fills the grids. Dispatch runs through three separate if/else chains one
 * after another, so an option handled in an earlier chain still passes through the later ones. The
 * final else returns silently for many of those options instead of warning about an empty
 * exchange/book type. Most request paths attach a handler to a freshly created client, clear
 * grdTrnBook and set IsLoading. A failed check shows a message and returns before the report
 * request is sent.
 */
#region NameSpaces...
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using FenraTo.DayToDayProxy;
using AppControls;
using System.Data;
using DevExpress.Xpf.Grid;
using FenraTo.MainReportProxy;
using System.Windows.Forms;
using DevExpress.Xpf.Editors.Settings;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Dialogs;
using Microsoft.Win32;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.Parameters;
using System.ServiceModel;
using Model;
using DevExpress.Xpf.Printing;
using FenraTo.MISReportProxy;
using System.IO;
#endregion

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        #region ChargesButtonRefresh
        /// <summary>
        /// Every report shares this one click handler. The value of OptionType alone decides which
        /// checks run, which service method is called and which completed handler is attached.
        /// Branch order matters because the three chains below are independent, not one long
        /// else-if.
        /// </summary>
        public void BtnBasic_RefreshClick(object sender, BasicButtonArgs e)
        {
            // This firm-number check runs ahead of all other work, so a blank selection for this
            // report stops before any client is created.
            if (OptionType == "brclistats2894")
            {
                if (string.IsNullOrWhiteSpace(ccboFirmnumber.Text))
                {
                    MessageHelper.Show("Select Atleast One Firm");
                    return;
                }
            }

            // The LAS, NRI and SEBI flags stay 0 for every report except brGeneralDed2895, which
            // sets them from its check boxes. Every getSaudaregisterRefresh call still passes all
            // three.
            int radioOption = 0, chkLas = 0, chkNri = 0, chkSebi = 0;
            // It is called with null on every click, before any option-specific work.
            ExcelHeaderFunc(null);
            // A new client is created on each click, so the Completed handlers attached below
            // belong to this instance only.
            mClient = ServiceFactory.CreateMainReportsClient();

            // This flag is 1 when the category text contains "Ignore Auction Booktype". Only the
            // brDematStock829 request uses it.
            int chkIgnoreBrok = cboCatType.Text.Contains("Ignore Auction Booktype") ? 1 : 0, chkIgCodeType, lstOption, StatementType;

            string strCliCode = "", strScriCode = "", strTransName, strfirNumbers;
            bool chkIncludeBF;

            // The base code is 1 when "ignore date" is checked and 0 otherwise. The
            // brMarginPled2886 branch may raise it to 2, 3, 4 or 41.
            chkIgCodeType =  chkIgnoreDt.IsChecked == true ? 1 : 0;
            // The category text maps to tnZeroBrokerage: "Equal to Zero" gives 1, "Less Than Zero"
            // 2, "More Than 2.5%" 3, the bracketed "(Brokerage More Than 2.5%)" 4, and anything
            // else 0. Several getSaudaregisterRefresh calls below pass this value as their
            // statement-type argument.
            if (cboCatType.Text == "Brokerage Equal to Zero") tnZeroBrokerage = 1; else if (cboCatType.Text == "Brokerage Less Than Zero") tnZeroBrokerage = 2; else if (cboCatType.Text == "Brokerage More Than 2.5%") tnZeroBrokerage = 3; else if (cboCatType.Text == "(Brokerage More Than 2.5%)") tnZeroBrokerage = 4; else tnZeroBrokerage = 0;
            // This first chain sends the request only for the three system-support reports. For
            // brGeneralDed2895 and brclistats2894 it only checks the date order, and their
            // requests are sent in the second chain.
            if (OptionType == "brSystemSupp2922" || OptionType == "brSystemSupp2933" || OptionType == "brSystemSupp2934")
            {
                // The option string goes unchanged as the transaction name, so the service tells
                // these three reports apart by it.
                strTransName = OptionType;
                mClient.getMargindetailsCompleted += new EventHandler<FenraTo.MainReportProxy.getMargindetailsCompletedEventArgs>(mClient_getMargindetailsCompleted);
                mClient.getMargindetailsAsync(dtTransaction.DateTime, dtEndDate.DateTime, strTransName);
                grdTrnBook.ItemsSource = null;
                IsLoading = true;
            }
            else if (OptionType == "brGeneralDed2895")
            {
                // Equal dates pass, and only a From date after the To date is rejected. The return
                // stops the request that the second chain would otherwise send for this option.
                if (dtTransaction.DateTime > dtToTransaction.DateTime) { MessageHelper.Show("To Date Should be Greater Than From Date", "Message Box"); return; }
            }
            else if (OptionType == "brclistats2894")
            {
                // It is the same check as for 2895, but here the To picker is shown to the user as
                // the T+2 date.
                if (dtTransaction.DateTime > dtToTransaction.DateTime) { MessageHelper.Show("T+2 Date Should be Greater Than Transaction Date", "Message Box"); return; }
            }
            // The second chain starts here. Each option it handles also falls through to the third
            // chain. There, with an empty exchange/book type, the list in the last else returns
            // without a message.
            if (OptionType == "brMarginPled2885" || OptionType == "brMarginPled2886" || OptionType == "brMarginPled2898" || OptionType.Equals("brMarginPled2899"))
            {
                if (OptionType == "brMarginPled2886")
                {
                    // The flags are applied in order, so later ones win. Include DP alone gives 2,
                    // and with ignore date as well it gives 3. Internal DP gives 4 no matter what
                    // the earlier flags were, and 41 when PSN brokerage is also checked.
                    if (chkInclDp.IsChecked == true) chkIgCodeType = 2;
                    if (chkInclDp.IsChecked == true && chkIgnoreDt.IsChecked == true) chkIgCodeType = 3;
                    if (chkInclIntlDp.IsChecked == true) {
                        chkIgCodeType = 4;
                        if (chkPSNBrk.IsChecked == true) chkIgCodeType = 41;
                    }
                }
                lstOption = 0;
                // Only brMarginPled2898 sends the selection position, shifted by one, so the first
                // item sends 1. The other options send 0.
                if (OptionType == "brMarginPled2898") lstOption = cboSelection.SelectedIndex + 1;

                IsLoading = true;
                mClient.SubscriptionchargesstatusCompleted -= new EventHandler<FenraTo.MainReportProxy.SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed);
                // Code 4 can only arise on the brMarginPled2886 path, because the base code is 0
                // or 1. When the selection is a margin pledge, a second client sends a parallel
                // request with code 5 to its own handler. The main request below is still sent.
                if (chkIgCodeType == 4 && cboSelection.Text.Contains("Margin Pledge"))
                {
                    mClient1 = ServiceFactory.CreateMainReportsClient();
                    mClient1.SubscriptionchargesstatusCompleted += new EventHandler<FenraTo.MainReportProxy.SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed1);
                    // The transaction date is passed twice, as the first two date arguments,
                    // followed by the to-date and the entry date.
                    mClient1.SubscriptionchargesstatusAsync(dtTransaction.DateTime, dtTransaction.DateTime, dtToTransaction.DateTime, dtEntrydate.DateTime, OptionType, 5, lstOption, cboSelection.Text);

                }
                mClient.SubscriptionchargesstatusCompleted += new EventHandler<FenraTo.MainReportProxy.SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed);
                // The main request goes to the shared 2885 handler whatever the option in this
                // group, with the code worked out above.
                mClient.SubscriptionchargesstatusAsync(dtTransaction.DateTime, dtTransaction.DateTime, dtToTransaction.DateTime, dtEntrydate.DateTime, OptionType, chkIgCodeType, lstOption, cboSelection.Text);
            }
            else if (OptionType == "brAddonUtili2892")
            {

                // For 2892 the record type sets the statement type, and the "ignore date" box sets
                // the include-brought-forward flag. Report code "2892" is sent as a string.
                radioOption = 0;
                lstOption = 1;

                // Blank or whitespace-only client and scrip codes are sent as empty strings, not
                // as the raw text.
                strCliCode = string.IsNullOrWhiteSpace(ctxtClientCode.Text) ? ""
                   : ctxtClientCode.Text;
                strScriCode = string.IsNullOrWhiteSpace(ctxtScripCode.Text) ? ""
                    : ctxtScripCode.Text;
               StatementType = cbRecordType.SelectedIndex;
         
                chkIncludeBF = chkIgnoreDt.IsChecked == true;
                IsLoading = true;
                // The handler named for 2888 also serves 2892, 2894 and 2895, so it has to tell
                // these reports apart by what comes back.
                mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefresh2888Completed);
                mClient.getSaudaregisterRefreshAsync(lstOption, strCliCode, strScriCode, dtTransaction.DateTime, "2892", StatementType, dtTransaction.DateTime, dtToTransaction.DateTime, chkIncludeBF, radioOption, chkLas, chkNri, chkSebi, null);
            }
            else if (OptionType == "brclistats2894")
            {
                radioOption = 0;
                lstOption = 1;
                // This report puts the firm numbers in the client-code slot. The three interest
                // values go pipe-joined in the scrip-code slot, so 5, 10 and 15 become "5|10|15".
                strfirNumbers = ccboFirmnumber.Text;
                strCliCode = spnInterest1.Text + "|" + spnInterest2.Text + "|" + spnInterest3.Text;
                StatementType = 0;
                chkIncludeBF = chkPP.IsChecked == true;
                IsLoading = true;
                mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefresh2888Completed);
                mClient.getSaudaregisterRefreshAsync(lstOption, strfirNumbers, strCliCode, dtTransaction.DateTime, "2894", StatementType, dtTransaction.DateTime, dtToTransaction.DateTime, chkIncludeBF, radioOption, chkLas, chkNri, chkSebi, null);
            }
            else if (OptionType == "brGeneralDed2895")
            {

                lstOption = 1;
                // Each click gets a unique token made of the prefix and a new GUID. The same token
                // plus ".xml" is kept in mFileName so the rest of the partial class can find the
                // output.
                strCliCode = "SebiMTFOtp_" + Guid.NewGuid().ToString();
                mFileName = strCliCode + ".xml";
                strScriCode = "";
                StatementType = 0;
                radioOption = 1;
                chkIncludeBF = false;
                IsLoading = true;
                // The statement type and option set a few lines up are overwritten here: 1 when
                // "add selling" is checked, else 0. The radio option is 1 for the first selection
                // and 2 for any other.
                if (chkaddselling.IsChecked == true) StatementType = 1; else  StatementType = 0;
                if (chkIgnoreLAS.IsChecked == true) chkLas = 1; else chkLas = 0;
                if (chkIgnoreNRI.IsChecked == true) chkNri = 1; else chkNri = 0;
                if (chkIgnoreSEBI.IsChecked == true) chkSebi = 1; else chkSebi = 0;
                if (cboSelection.SelectedIndex == 0) radioOption = 1; else  radioOption = 2;  
                mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefresh2888Completed);
                // Unlike its siblings, this call passes the entry date, not the transaction date,
                // as the single date argument.
                mClient.getSaudaregisterRefreshAsync(lstOption, strCliCode, strScriCode, dtEntrydate.DateTime, "2895", StatementType , dtTransaction.DateTime, dtToTransaction.DateTime, chkIncludeBF, radioOption, chkLas, chkNri, chkSebi, null);
            }
            else if (OptionType == "brMarginPled2888")
            {
                radioOption = 0;
                lstOption = 1;
                // Any pledge type containing "Margin Re-Pledge" switches the list option from 1 to
                // 2. Otherwise this path matches 2892 with report code "2888".
                if (cbPledgeType.Text.Contains("Margin Re-Pledge")) lstOption = 2;
                strCliCode = string.IsNullOrWhiteSpace(ctxtClientCode.Text) ? ""
              : ctxtClientCode.Text;

                strScriCode = string.IsNullOrWhiteSpace(ctxtScripCode.Text) ? ""
                  : ctxtScripCode.Text;
                StatementType = cbRecordType.SelectedIndex;

                chkIncludeBF = chkIgnoreDt.IsChecked == true;
               
                IsLoading = true;
                mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefresh2888Completed);
                mClient.getSaudaregisterRefreshAsync(lstOption, strCliCode, strScriCode, dtTransaction.DateTime, "2888", StatementType, dtTransaction.DateTime, dtToTransaction.DateTime, chkIncludeBF, radioOption, chkLas, chkNri, chkSebi, null);
            }
            else if (OptionType == "brSEBIInspec2871")
            {
                // The report runs at once with an empty first argument and today's date. This
                // branch does not set IsLoading here.
                brSEBIInspec2871("", System.DateTime.Today);
            }
            else if (OptionType == "brShareRegis1581")
            {
                DateTime dtFrom, dtTo;
                // Both dates are taken from the display text after year4Dig, parsed as dd/MM/yyyy
                // in en-GB. Text in any other shape makes ParseExact throw.
                dtFrom = System.DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtTo = System.DateTime.ParseExact(Helper.year4Dig(dtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // Only a negative day difference is rejected. An end date one day before the start
                // gives -1 and stops the request, while equal dates give 0 and pass.
                if ((dtTo - dtFrom).Days < 0)
                {
                    MessageHelper.Show("Start Date can not be greater than End Date");
                    return;
                }
                mClient.getPledgeRegisterCompleted += new EventHandler<FenraTo.MainReportProxy.getPledgeRegisterCompletedEventArgs>(mClient_getPledgeRegisterCompleted);
                mClient.getPledgeRegisterAsync(dtTransaction.DateTime, dtEndDate.DateTime);

                grdTrnBook.ItemsSource = null;
                IsLoading = true;

            }
            // The third chain starts here. Every option reaches it, including those already served
            // above.
            if (OptionType == "braddon32808")
            {
                DateTime dtFrom, dtTo;
                dtFrom = System.DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtTo = System.DateTime.ParseExact(Helper.year4Dig(dtToTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // A reversed range shows the message and sends nothing. No return is needed
                // because the rest of this chain is else-if.
                if ((dtTo - dtFrom).Days < 0)
                {
                    MessageHelper.Show("Start Date can not be greater than End Date");
                }
                else
                {

                    mClient.getImportedPOAStkCompleted += new EventHandler<FenraTo.MainReportProxy.getImportedPOAStkCompletedEventArgs>(mClient_getImportedPOAStkCompleted);
                    mClient.getImportedPOAStkAsync(dtTransaction.DateTime, dtToTransaction.DateTime);

                    grdTrnBook.ItemsSource = null;
                    IsLoading = true;
                }

            }
            else if (OptionType == "brShareRegis2198")
            {
                // The menu use is logged through the addon service before any validation, so it is
                // recorded even when the token check below fails.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Shares Register (Demat) - Delivery Request Register - Refresh Click", 2198);
                // The token range is checked only when both boxes are filled. A start token above
                // the end token, such as 20 and 10, aborts the refresh.
                if (!string.IsNullOrWhiteSpace(ntxtTokenfrom.Text) && !string.IsNullOrWhiteSpace(ntxtTokento.Text))
                {
                    tnTokenfrom = Convert.ToInt32(ntxtTokenfrom.DisplayText);
                    tnTokento = Convert.ToInt32(ntxtTokento.DisplayText);
                    if (tnTokenfrom > tnTokento)
                    {
                        MessageHelper.Show("Start Token # can not be Greater than End Token #");
                        return;
                    }
                }

                // When the status selected is "PENDING - IN PROCESS", the pending requests are
                // moved to in-process instead of loading the register. In that case the grid is
                // not cleared.
                if (ccboStatus.SelectedItem == null ? false : (ccboStatus.SelectedItem as tblYear).Year.Equals("PENDING - IN PROCESS") ? true : false)
                {
                    mClient.LDSave_DematPenToInProcCompleted += new EventHandler<FenraTo.MainReportProxy.LDSave_DematPenToInProcCompletedEventArgs>(mClient_LDSave_DematPenToInProcCompleted);
                    mClient.LDSave_DematPenToInProcAsync();
                   
                }
                else
                {
                    mClient.getDematRequestRegisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDematRequestRegisterCompletedEventArgs>(mClient_getDematRequestRegisterCompleted);
                    mClient.getDematRequestRegisterAsync(dtTransaction.DateTime, dtEndDate.DateTime);

                    grdTrnBook.ItemsSource = null;
                }
                IsLoading = true;
            }
            else if (OptionType == "brMISReports559" || OptionType == "brSpanMargin1154" || OptionType == "brSpanMargin1156" || OptionType == "brSystemSupp2402" || OptionType == "brSystemSupp2403" || OptionType == "brSystemSupp2427" || OptionType == "brMainReport2317" || OptionType == "brSystemSupp2859" || BillGenSttVer || BillGenStampVer || BillGenClientVer)
            {
                // Two of these reports first pass the shared range check against the company's
                // start and end dates. Then all of them face the three checks below against the
                // global setup dates.
                if (OptionType == "brSystemSupp2402" || OptionType == "brSystemSupp2859")
                { if (!Helper.DateCheck(dtTransaction, dtEndDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null)) return; }
                // The order of checks decides the message. A reversed range is reported first,
                // then a start before GlobalStartdate, then an end date past GlobalEnddate,
                // compared by date part only.
                if (dtEndDate.DateTime < dtTransaction.DateTime)
                {
                    MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtTransaction);
                    return;
                }
                else if (dtTransaction.DateTime > dtEndDate.DateTime || dtTransaction.DateTime < Convert.ToDateTime(CurrentCompany.GlobalStartdate))
                {
                    MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtTransaction);
                    return;
                }
                else if (dtEndDate.DateTime.Date > Convert.ToDateTime(CurrentCompany.GlobalEnddate))
                {
                    MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtEndDate);
                    return;
                }
                strTransName = OptionType;
                // The bill-generation STT check asks for the zoom variant of the same request, so
                // "brMISReports559" would be sent as "brMISReports559Zoom".
                if (BillGenSttVer) strTransName = OptionType + "Zoom";

                mClient.getMargindetailsCompleted += new EventHandler<FenraTo.MainReportProxy.getMargindetailsCompletedEventArgs>(mClient_getMargindetailsCompleted);
                mClient.getMargindetailsAsync(dtTransaction.DateTime, dtEndDate.DateTime, strTransName);

                grdTrnBook.ItemsSource = null;
                IsLoading = true;
            }
            else if (OptionType.Equals("brsubcharge2591") || OptionType.Equals("brSEBIInspec2620") || OptionType.Equals("brSEBIInspec2621") || OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652"))
            {
                // The outer test leaves out only brSEBIInspec2621, so that report keeps both
                // buttons enabled.
                if (OptionType.Equals("brsubcharge2591")|| OptionType.Equals("brSEBIInspec2620") || OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652"))
                {
                    // This condition holds for every option in this group except brFirmIncorp2651,
                    // so only that report skips the check that the transaction date lies in the
                    // global setup range.
                    if (!OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652"))
                    {
                        if (!Helper.DateCheck(dtTransaction, CurrentCompany.GlobalStartdate, CurrentCompany.GlobalEnddate, dtTransaction)) return;
                    }
                    BtnBasic.EnableButton(ButtonType.AddlEntry, false);
                    // Excel export is also turned off for the SEBI 2620 report and both
                    // firm-incorporation reports. brsubcharge2591 loses only the additional-entry
                    // button.
                    if (OptionType.Equals("brSEBIInspec2620") || OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652")) BtnBasic.EnableButton(ButtonType.Excel, false);
                }
                mClient.SubscriptionchargesstatusCompleted += new EventHandler<FenraTo.MainReportProxy.SubscriptionchargesstatusCompletedEventArgs>(mClient_SubscriptionchargesstatusCompleted);
                // For 2621 the selected index of chkIsFuClExcp is appended after a "~", so index 1
                // sends "brSEBIInspec2621~1". All four date arguments are the transaction date.
                if (OptionType.Equals( "brSEBIInspec2621")) mClient.SubscriptionchargesstatusAsync(dtTransaction.DateTime, dtTransaction.DateTime, dtTransaction.DateTime, dtTransaction.DateTime, OptionType + "~" +Convert.ToString(chkIsFuClExcp.SelectedIndex), chkIgCodeType, 0, "");
                else mClient.SubscriptionchargesstatusAsync(dtTransaction.DateTime, dtTransaction.DateTime, dtTransaction.DateTime, dtTransaction.DateTime, OptionType, chkIgCodeType, 0, "");
                grdTrnBook.ItemsSource = null;
                IsLoading = true;
            }
            else if (OptionType == "brMISReports2648")
            {
                radioOption = 0;
                // List option 3 goes in the first slot, with report code "583", which
                // brMISReports583 also uses. The start/end range and tnZeroBrokerage select the
                // data.
                lstOption = 3;
                mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                mClient.getSaudaregisterRefreshAsync(lstOption, string.Empty, string.Empty, dtTransaction.DateTime, "583", tnZeroBrokerage, dtStart.DateTime, dtEnd.DateTime, false, radioOption, chkLas, chkNri, chkSebi, null);
                IsLoading = true;
            }
            else if (OptionType.Equals("brCorporateB2678"))
            {
                // refcall is set before validation, so it stays true even when one of the checks
                // below returns.
                refcall = true;
                if (string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
                {
                    MessageHelper.Show("Exchange/ Book Type and cannot be left Empty", "Exchange/ Book Type Problem", cboExchangeBooktype); return;
                }
                else if (string.IsNullOrWhiteSpace(ctxtFile.Text))
                {
                    MessageHelper.Show("File Name cannot be left Empty", "File Name Type Problem", ctxtFile); return;
                }
                else if (string.IsNullOrWhiteSpace(txtMarketrate.Text))
                { MessageHelper.Show("Market Rate has to be greater than Zero", "Market Rate Problem", txtMarketrate); return; }
                bool IsNSDL = true;
                // NSDL is assumed unless a transaction type is selected and its TrType differs
                // from "NSDL".
                if (cboTransType.SelectedItem != null && cboTransType.SelectedItem as GetTransactionType != null)
                    IsNSDL = (cboTransType.SelectedItem as GetTransactionType).TrType == "NSDL" ? true : false;
                int tnDp28 = 0;
                if (chkdp28file.IsChecked == true) tnDp28 = 1;
                IsLoading = true;
                // The file name is kept in tcDp29file for later use, and the DP28 flag goes as 1
                // or 0.
                tcDp29file = ctxtFile.Text;
                _DayToDay = ServiceFactory.CreateDayToDayClient();
                _DayToDay.getipoallocationCompleted += new EventHandler<FenraTo.DayToDayProxy.getipoallocationCompletedEventArgs>(_DayToDay_getipoallocationCompleted);
                // Exchange, book type, vallan, group name and operation come from the selectstring
                // field, so a settlement must already be chosen there.
                _DayToDay.getipoallocationAsync(0, selectstring.EXCHCODE, selectstring.GROUPCODE, selectstring.VALLAN, tcDp29file, dtTransaction.DateTime, selectstring.GROUPNAME, selectstring.OPERATION, IsNSDL,tnDp28);

            }
            else if (!string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
            {
                grdTrnBook.ItemsSource = null;

                if (OptionType == "brShareRegis1441")
                {
                    // It returns with no request when datecheckwithmindt rejects the start/end
                    // pair.
                    if (!Helper.datecheckwithmindt(dtStart.DateTime, dtEnd.DateTime)) return;
                    mClient.getDematregisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDematregisterCompletedEventArgs>(mClient_getDematregisterCompleted);
                    mClient.getDematregisterAsync(PrepareExchangeOption("Demat"),
                        cboTransType.Text, dtStart.DateTime, dtEnd.DateTime, string.Empty, string.Empty, false);

                    IsLoading = true;
                }
                if (OptionType == "brShareRegis1443")
                {
                    // The focus argument here is dtStart, while the notional register check below
                    // passes null.
                    if (!Helper.DateCheck(dtStart, dtEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, dtStart)) return;
                    mClient.getNBFCRegisterCompleted += new EventHandler<FenraTo.MainReportProxy.getNBFCRegisterCompletedEventArgs>(mClient_getNBFCRegisterCompleted);
                    mClient.getNBFCRegisterAsync(PrepareExchangeOption("tblPoatoNbfcben"), dtStart.DateTime, dtEnd.DateTime);

                    IsLoading = true;
                }
                if (OptionType == "brShareRegis1488")
                {
                    if (!Helper.DateCheck(dtStart, dtEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, null)) return;
                    mClient.getNotionalRegisterCompleted += new EventHandler<FenraTo.MainReportProxy.getNotionalRegisterCompletedEventArgs>(mClient_getNotionalRegisterCompleted);
                    mClient.getNotionalRegisterAsync(PrepareExchangeOption("tblNotionpltopl"), dtStart.DateTime, dtEnd.DateTime);
                    IsLoading = true;
                }
                if (OptionType == "brBrokerageD344")
                {
                    radioOption = 0;
                    mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                    // Cash and F&O filters are built from the Sauda and Fosauda tables and sent in
                    // the client and scrip slots, with report code "344".
                    mClient.getSaudaregisterRefreshAsync(1, PrepareExchangeOption("Sauda"), PrepareExchangeOption("Fosauda"), dtTransaction.DateTime, "344", tnZeroBrokerage, dtStart.DateTime, dtEnd.DateTime, false, radioOption, chkLas, chkNri, chkSebi, null);
                    // All four brokerage grids on the multi-grid form are emptied before the reply
                    // arrives, and the main grid shows its loading panel.
                    MultiGridBrokForm.grdTrnBokerage.ItemsSource = null; MultiGridBrokForm.grdTrnBokMultiClient.ItemsSource = null; MultiGridBrokForm.grdTrnBokMultiSecurity.ItemsSource = null; MultiGridBrokForm.grdTrnBokMultiTerminal.ItemsSource = null;
                    grdTrnBook.ShowLoadingPanel = true;
                    IsLoading = true;

                }
                if (OptionType == "brMainReport485")
                {
                    radioOption = 0;
                    // The cash and F&O filters are stored in shared fields rather than locals, so
                    // other members of the class can reuse the same strings.
                    _CashString = PrepareExchangeOption("Sauda");
                    _FoString = PrepareExchangeOption("Fosauda");
                    mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                    mClient.getSaudaregisterRefreshAsync(1, _CashString, _FoString, dtTransaction.DateTime, "485", tnZeroBrokerage, dtStart.DateTime, dtEnd.DateTime, false, radioOption, chkLas, chkNri, chkSebi, null);
                    IsLoading = true;
                }
                if (OptionType == "brMarginPled2937")
                {
                    radioOption = 0;
                    _CashString = PrepareExchangeOption("tblClimarpledge");
                    SauRegParam pdf = new SauRegParam();
                    // Journal details go into the parameter object only when JV is checked. A
                    // narration is optional, but a product is required, and without one the
                    // refresh stops.
                    if (chkJV.IsChecked == true)
                    {
                        pdf.tcSeriescode = cboSeriesCode.Text;
                        pdf.tcSeriestag = "JV";
                        var NarrationDetails = (getNarrationmaster)cboNarration.SelectedItem;
                        if (NarrationDetails != null)
                        {
                            pdf.tcNarrationline1 = NarrationDetails.NARRATION1;
                            pdf.tcNarrationline2 = NarrationDetails.NARRATION2;
                            pdf.tcNarrationline3 = NarrationDetails.NARRATION3;
                            pdf.tcNarrationline4 = NarrationDetails.NARRATION4;
                        }
                        if (cboProduct.SelectedItem as GetProductMaster == null)
                        {
                            MessageHelper.Show("Select Product");
                            return;
                        }
                        pdf.tnProductcode = (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE;
                        pdf.tcOffsetaccount = ctxtCrClientCode.Text;
                        // The exchange code is the first four characters of the exchange/book type
                        // text.
                        if (!string.IsNullOrWhiteSpace(cboExchangeBooktype.Text)) pdf.tcExchcode = cboExchangeBooktype.Text.Substring(0, 4);

                    }
                    // The square-off date and the ignore-opening flag are always sent, with or
                    // without JV.
                    pdf.dSqOffDate = dtxtTransactionDate.DateTime;
                    pdf.tnIgnoreOpening = chkIgnoreOp.IsChecked == true ? 1 : 0;
                    mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                    // This call passes list option 0, the pledge filter and the status text, and
                    // it is the only call here to send a filled parameter object.
                    mClient.getSaudaregisterRefreshAsync(0, _CashString, cbstatus.Text, dtTransaction.DateTime, "2937", tnZeroBrokerage, dtStart.DateTime, dtEnd.DateTime, false, radioOption, chkLas, chkNri, chkSebi, pdf);
                    IsLoading = true;
                }
                if (OptionType == "brclistats2952")
                {
                    radioOption = 0;
                    mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                    mClient.getSaudaregisterRefreshAsync(0, string.Empty, string.Empty, dtTransaction.DateTime, "2952", tnZeroBrokerage, dtStart.DateTime, dtEnd.DateTime, false, radioOption, chkLas, chkNri, chkSebi, null);

                    IsLoading = true;
                }
                if (OptionType == "brMISReports576")
                {
                    exch = string.Empty;
                    int settType = 0; _CashString = string.Empty; _FoString = string.Empty; _Option = string.Empty;
                    // The helper splits the exchange/book type selection into separate cash and
                    // F&O settlement filters and a settlement type through its out arguments.
                    Helper.ExchBookSettleSepCashFO(cboExchangeBooktype, out exch, out exch, out settType, out _CashString, out _FoString, _Option);
                    ModNetPosParam obj = new ModNetPosParam();
                    obj.tcCashhavingfilter = string.Empty; obj.tcCashsettlementfilter = _CashString; obj.tcClientfilter = string.Empty; obj.tcFohavingfilter = string.Empty; obj.tcFosettlementfilter = _FoString; obj.tcFoTransactiontype = cboTransType.Text;
                    // The notional filter is the cash filter with every "Sauda" replaced by
                    // "tblNotiondel", so a reference to Sauda.Exchcode becomes
                    // tblNotiondel.Exchcode.
                    obj.tcNotionalfilter = _CashString.Replace("Sauda", "tblNotiondel"); obj.tcScripfilter = string.Empty; obj.tlBrowsedata = false; obj.tlIncludebf = false;
                    obj.tnAngleselection = 0; obj.dtTrans = dtTransaction.DateTime;
                    mClient.cashplusfonetoutstandingpositionCompleted += new EventHandler<FenraTo.MainReportProxy.cashplusfonetoutstandingpositionCompletedEventArgs>(mClient_cashplusfonetoutstandingpositionCompleted);
                    mClient.cashplusfonetoutstandingpositionAsync(obj);
                    // The parameter object and exch are released once the request has been handed
                    // to the client.
                    obj = null; exch = null;
                    IsLoading = true;
                }
                if (OptionType == "brMISReports583")
                {
                    myFlipper.StartTimer();
                    radioOption = 1;
                    // Client-wise (index 0) keeps radio option 1, and scrip-wise (index 1) uses 2.
                    // Both rebuild the grid columns and totals through GenerateBrowseWindow. Any
                    // other index keeps 1 and the current columns.
                    if (cboSelection.SelectedIndex == 0) //Client Wise
                    {
                        grdTrnBook.Columns.Clear();
                        grdTrnBook.TotalSummary.Clear();
                        GenerateBrowseWindow();
                    }
                    else if (cboSelection.SelectedIndex == 1) //Scrip Wise
                    {
                        grdTrnBook.Columns.Clear();
                        grdTrnBook.TotalSummary.Clear();
                        GenerateBrowseWindow();
                        radioOption = 2;
                    }
                    lstOption = 0;
                    mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                    // Here the radio option goes in the first argument slot and the list option
                    // (0) in the tenth, the reverse of the other getSaudaregisterRefresh calls.
                    mClient.getSaudaregisterRefreshAsync(radioOption, PrepareExchangeOption("Sauda"), PrepareExchangeOption("Fosauda"), dtTransaction.DateTime, "583", tnZeroBrokerage, dtStart.DateTime, dtEnd.DateTime, false, lstOption, chkLas, chkNri, chkSebi, null);
                    IsLoading = true;
                }
                // The variant with a trailing "~" takes the same basket request.
                if (OptionType == "brMISReports791" || OptionType == "brMISReports791~")
                {
                    mClient.BasketCompleted += new EventHandler<FenraTo.MainReportProxy.BasketCompletedEventArgs>(mClient_BasketCompleted);
                    mClient.BasketAsync(PrepareExchangeOption("Sauda"), string.Empty, dtTransaction.DateTime);
                    IsLoading = true;
                }
                if (OptionType.Equals("brAddonUtili1304") || OptionType.Equals("brAddonUtili1415"))
                {
                    mClient.PoaTransferCompleted += new EventHandler<FenraTo.MainReportProxy.PoaTransferCompletedEventArgs>(mClient_PoaTransferCompleted);
                    // Only the first settlement marked NSelect is sent. With none marked, the
                    // refresh stops with a message and the handler attached just above stays
                    // attached.
                    var crtselectstring = _listSettlementEntity.Where(x => x.NSelect).FirstOrDefault();
                    if (crtselectstring == null)
                    {
                        MessageHelper.Show("Select Atleast One Settlement");
                        return;
                    }
                    mClient.PoaTransferAsync(crtselectstring.EXCHCODE, crtselectstring.GROUPCODE, crtselectstring.VALLAN, PrepareExchangeOption("Demat"), dtTransaction.DateTime, cboTransType.Text, OptionType);
                    IsLoading = true;
                }
                if (OptionType == "brDematStock822")
                {
                    if (!Helper.DateCheck(dtStart, dtEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, null)) return;
                    IsLoading = true;
                    _DayToDay = ServiceFactory.CreateDayToDayClient();
                    _DayToDay.getDeleteStockTransferCompleted += new EventHandler<FenraTo.DayToDayProxy.getDeleteStockTransferCompletedEventArgs>(_DayToDay_getDeleteStockTransferCompleted);
                    // tcScripFilter comes from the class's shared state, not from a control read
                    // here.
                    _DayToDay.getDeleteStockTransferAsync(1, PrepareExchangeOption("Demat"), dtStart.DateTime, dtEnd.DateTime, tcScripFilter);
                }
                if (OptionType.Equals("brDematStock824"))
                {
                    DateTime dtTransdate = DateTime.ParseExact(Convert.ToString(dtEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // The transfer date must lie within the company's start and end dates,
                    // inclusive.
                    if (dtTransdate < Convert.ToDateTime(CurrentCompany.Startdate) || dtTransdate > Convert.ToDateTime(CurrentCompany.Enddate))
                    {
                        MessageHelper.Show("Transfer Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtEndDate);
                        return;
                    }
                    // Each selected settlement must cover the transfer date, from OP_DATE to
                    // PAYOUT_DATE_S counted in whole days. If OP_DATE is one day after the
                    // transfer date, the difference is 1, so the first such settlement shows its
                    // details and aborts.
                    foreach (var cquery in _listSettlementEntity)
                    {
                        if (cquery.NSelect)
                        {
                            DateTime dtSETFromTo = DateTime.ParseExact(Helper.year4Dig(dtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            if ((cquery.OP_DATE - dtSETFromTo).Days > 0 ||
                                (dtSETFromTo - cquery.PAYOUT_DATE_S).Days > 0)
                            {
                                MessageHelper.Show("Settlement details for Exchange " + cquery.EXCHCODE + " , Booktype " + cquery.GROUPCODE + " , Vallan " + cquery.VALLAN + " and Transfer date " + dtSETFromTo.ToString("dd-MMM-yyyy") + " does not exists ");
                                return;
                            }
                        }
                    }
                    IsLoading = true;
                    string PrepareString = PrepareExchangeOption("Sauda");
                    // The Sauda filter is turned onto the clearing columns by renaming Exchcode,
                    // Egroup and Vallan references to cClearexchcode, Cclearbooktypecode and
                    // nClearvallan.
                    PrepareString = PrepareString.Replace("Sauda.Exchcode", "Sauda.cClearexchcode"); PrepareString = PrepareString.Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode"); PrepareString = PrepareString.Replace("Sauda.Vallan", "Sauda.nClearvallan");
                    // Each transfer mode is a separate 1/0 flag, set when the auto-all text
                    // contains that mode's label, so several can be 1 together.
                    mClient.IntersettlementinstructionAsync(PrepareString, PrepareExchangeOption("Shrinout"), PrepareExchangeOption("Demat"), dtStart.DateTime, PrepareExchangeOption("Demat"), cboAutoall.Text.Contains("CDSL Gross Payin") ? 1 : 0, cboAutoall.Text.Contains("NSDL Gross Payin") ? 1 : 0, cboAutoall.Text.Contains("Beneficiary Transfer") ? 1 : 0, cboAutoall.Text.Contains("POA Transfer") ? 1 : 0);
                    mClient.IntersettlementinstructionCompleted += new EventHandler<FenraTo.MainReportProxy.IntersettlementinstructionCompletedEventArgs>(mClient_IntersettlementinstructionCompleted);
                    // This report shows its results in the two SEBI grids, so those are cleared
                    // instead of grdTrnBook.
                    grdSebiClientStockReport.ItemsSource = grdSebiClientFinanceReport.ItemsSource = null;

                }
                if (OptionType.Equals("brGeneralDed1746"))
                {
                    // An empty trade file name stops the refresh. The request itself takes
                    // settlement details from selectstring and the name from tcFileName.
                    if (string.IsNullOrWhiteSpace(ctxtFile.Text))
                    {
                        MessageHelper.Show("Trade file name can not be left empty", "Empty file name", ctxtFile); return;
                    }
                    IsLoading = true;
                    mClient.FoTradeconfirmationCompleted += new EventHandler<FenraTo.MainReportProxy.FoTradeconfirmationCompletedEventArgs>(mClient_FoTradeconfirmationCompleted);
                    mClient.FoTradeconfirmationAsync(selectstring.EXCHCODE, selectstring.GROUPCODE, selectstring.VALLAN, dtTransaction.DateTime, tcFileName, selectstring.GROUPNAME, selectstring.OPERATION);
                }
            }
            else if (OptionType == "brMISReports1489")
            {
                // This report uses the MIS service, with its own client created on each click, and
                // sends only the transaction date.
                IsLoading = true;
                mMISReport = ServiceFactory.CreateMISReportsClient();
                mMISReport.getAntiMoneyLaunderingCompleted += new EventHandler<FenraTo.MISReportProxy.getAntiMoneyLaunderingCompletedEventArgs>(mMISReport_getAntiMoneyLaunderingCompleted);
                mMISReport.getAntiMoneyLaunderingAsync(dtTransaction.DateTime);

                grdTrnBook.ItemsSource = null;
            }
            else if (OptionType.Equals("brDematStock829") || OptionType.Equals("brVallanWise294"))
            {
                // Both reports need a start/end range within the company dates. Each checks the
                // mark text for "Transfer Across Exchange" and "Ignore Clients with Auto-Release
                // Status" and sends those as 1/0 flags.
                if (!Helper.DateCheck(dtTransaction, dtEndDate, CurrentCompany.Startdate, CurrentCompany.Enddate, dtTransaction)) return;
                IsLoading = true;
                int ChkXInterExcDt = cboMark.Text.Contains("Transfer Across Exchange") ? 1 : 0;
                if (OptionType.Equals("brVallanWise294"))
                {
                    mClient.getInterSettleDeliveryCompleted += new EventHandler<FenraTo.MainReportProxy.getInterSettleDeliveryCompletedEventArgs>(mClient_getInterSettleDeliveryCompleted);
                    mClient.getInterSettleDeliveryAsync(0, dtTransaction.DateTime, dtEndDate.DateTime, cboMark.Text.Contains("Ignore Clients with Auto-Release Status") ? 1 : 0, dtStart.DateTime, cboTransType.Text, ChkXInterExcDt);
                }
                else
                {
                    mClient.AutoholdsettlementinstructionCompleted += new EventHandler<FenraTo.MainReportProxy.AutoholdsettlementinstructionCompletedEventArgs>(mClient_AutoholdsettlementinstructionCompleted);
                    // Only the auto-hold request also receives the ignore-auction-booktype flag
                    // worked out at the start.
                    mClient.AutoholdsettlementinstructionAsync(0, dtTransaction.DateTime, dtEndDate.DateTime, cboMark.Text.Contains("Ignore Clients with Auto-Release Status") ? 1 : 0, dtStart.DateTime, cboTransType.Text, ChkXInterExcDt,chkIgnoreBrok);
                }
                grdTrnBook.ItemsSource = null;
            }
            else if (OptionType.Equals("brShareRegisDemat"))
            {
                // It has the same token-range rule as the delivery request register, but it shows
                // its message through MyMessageHelper with focus on the start box and logs no
                // history.
                if (!string.IsNullOrWhiteSpace(ntxtTokenfrom.Text) && !string.IsNullOrWhiteSpace(ntxtTokento.Text))
                {
                    tnTokenfrom = Convert.ToInt32(ntxtTokenfrom.DisplayText);
                    tnTokento = Convert.ToInt32(ntxtTokento.DisplayText);
                    if (tnTokenfrom > tnTokento)
                    {
                        MyMessageHelper.ShowMessage("Start Token # can not be Greater than End Token #", "Message", ntxtTokenfrom);
                        return;
                    }
                }
                mClient.getDematRequestRegisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDematRequestRegisterCompletedEventArgs>(mClient_getDematRequestRegisterCompleted);
                mClient.getDematRequestRegisterAsync(dtTransaction.DateTime, dtEndDate.DateTime);
                IsLoading = true;
            }else if (OptionType.Equals("brBrokerageD2788"))
            {
                radioOption = 0;
                lstOption = 0;
                // The segment text maps Cash to 1, Derivative to 2 and anything else to 0. The
                // date range runs from the transaction date to the entry date.
                if (cboSegment.Text == "Cash") lstOption = 1; else if (cboSegment.Text == "Derivative") lstOption = 2;
                IsLoading = true;
                mClient.getSaudaregisterRefreshCompleted += new EventHandler<FenraTo.MainReportProxy.getSaudaregisterRefreshCompletedEventArgs>(mClient_getSaudaregisterRefreshCompleted);
                mClient.getSaudaregisterRefreshAsync(lstOption, "", "", dtTransaction.DateTime, "2788", tnZeroBrokerage, dtTransaction.DateTime, dtEntrydate.DateTime, false, radioOption, chkLas, chkNri, chkSebi, null);
            }
            else
            {
                // These options were sent, or stopped, by the two earlier chains. They reach this
                // else only because the exchange/book type is empty, so they return without the
                // warning below.
                if (OptionType == "brMarginPled2885" || OptionType == "brMarginPled2898" || OptionType=="brMarginPled2899" || OptionType == "brSEBIInspec2871" || OptionType == "brMarginPled2886" || OptionType == "brMarginPled2888" || OptionType == "brAddonUtili2892" || OptionType == "brclistats2894" || OptionType == "brGeneralDed2895" || OptionType == "brSystemSupp2922" || OptionType == "brSystemSupp2933" || OptionType=="brSystemSupp2934") return;
                if (OptionType != "brSEBIInspec2871" || OptionType != "brclistats2952") MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboExchangeBooktype);
            }
        }
        #endregion
    }
}
