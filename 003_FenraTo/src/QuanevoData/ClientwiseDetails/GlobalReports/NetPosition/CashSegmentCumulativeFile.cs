/*
 * Builds the client selection and screen parameters for a report window derived from BaseDXWindow.
 * ValidateData checks the file name and the From/To code, name range or UDS inputs.
 * PrepareListForPrinting turns the same inputs into a client string read from the _listClients and
 * _listClientsAdd collections: plain comma-separated codes, or code and branch pairs for many
 * option types. UdsSourceText is shared by both, so validation and filtering read the same UDS
 * text. EnabledControls and DisabledAllControls switch the selection controls on or off, and
 * ScreenSelectionCriteria copies exchange, settlement, date and filter values from
 * _TransactionsScreen into _listParam.
 */
#region USING DIRECTIVES

using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Data;
using System.ServiceModel;
using System.Globalization;
using System.Drawing.Printing;
using DevExpress.Xpf;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;


using Microsoft.Win32;
using FenraTo.LDErrorWriter;

using Model;
using DevExpress.Xpf.Docking;
using AppControls;
using TalteTra;
#endregion



namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for clsCashSegmentCumulativeFile.xaml
    /// </summary>    
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        #region PRIVATE_MEMBERS
        /// <summary>
        /// The text the UDS client list is read from. For these option types a stored lcUDShugeStr
        /// takes priority over the text boxes. Without it, the list is read from butNameFrom2
        /// instead of butNameFrom.
        /// </summary>
        private string UdsSourceText()
        {
            // Worked case: with OptionType glnocade1575 and a non-blank lcUDShugeStr, the stored
            // text wins. If lcUDShugeStr is blank or whitespace, the next check returns
            // butNameFrom2.Text. Famgobnet385 appears only in this first list, so with a blank
            // lcUDShugeStr it falls through to butNameFrom.Text.
            if (!string.IsNullOrWhiteSpace(lcUDShugeStr) && (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade1453"))
                return lcUDShugeStr;
            if (OptionType == "glnocade235" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "glnocade1575" || OptionType == "glnocade1453")
                return butNameFrom2.Text;
            return butNameFrom.Text;
        }

        //CIS-4638 Transaction Files
        //CIS-4532 Net Postion File
        /// <summary>
        /// To Prepare Data For Filtration
        /// </summary>
        private string PrepareListForPrinting()
        {
            // Builds the client filter string for the report. It returns empty when Entire
            // Accounts is checked, "01~" followed by the error message when an exception is
            // logged, and returns "01~Data does not exist for criteria specified" when no client
            // matches.
            List<getClientlisttable> lcSelectedList = new List<getClientlisttable>();
            string strSelectedNames = string.Empty;
            string strBrCodes = string.Empty;
            string strStartClientName = string.Empty;
            string strEndClientName = string.Empty;

            try
            {
                // Filtering runs only when IsChecked is exactly false. A null state, like a
                // checked box, skips it and leaves strBrCodes empty.
                if (chkEntireAccounts.IsChecked == false)
                {
                    if (chkAlphabeticalSelect.IsChecked == true)
                    {
                        //CIS-4632 CIS Code Changes for From/To Control Clientname Wise
                        if (chkRange.IsChecked == true)
                        {
                            // The name range reads _listClientsAdd, while the UDS and code filters
                            // below read _listClients. String.Compare uses the current culture, so
                            // with From "A" and To "C" a name starting with "B" is kept, but "Cat"
                            // is dropped because it sorts after "C".
                            strStartClientName = butNameFrom.Text;
                            strEndClientName = butNameTo.Text;
                            lcSelectedList = _listClientsAdd.Where(s =>
                                        String.Compare(s.OOWNNAME1, strStartClientName) >= 0 && String.Compare(s.OOWNNAME1, strEndClientName) <= 0).ToList();
                        }


                        // This check does not depend on the range check. When both boxes are
                        // ticked, the UDS matches are appended after the range results in
                        // lcSelectedList.
                        if (chkUDS.IsChecked == true)
                        {
                            string[] lcUdsClients;

                            strSelectedNames = UdsSourceText();

                            // Names are split on commas without trimming and compared by exact
                            // equality. "Ann,Bob" therefore looks up two names, while "Ann, Bob"
                            // looks for " Bob" with its leading space.
                            lcUdsClients = strSelectedNames.Split(',');

                            List<getClientlisttable> lcSelectedUDS;
                            for (int i = 0; i < lcUdsClients.Count(); i++)
                            {
                                // Only the first client whose OOWNNAME1 equals the entry is added.
                                // Entries with no match are skipped without any message.
                                lcSelectedUDS = _listClients.Where(s =>
                                    s.OOWNNAME1 == lcUdsClients[i]).ToList();
                                if (lcSelectedUDS.Count > 0)
                                {
                                    lcSelectedList.Add(lcSelectedUDS[0]);
                                }
                            }
                        }
                    }
                    else
                    {
                        // In code mode, txtFrom and txtTo hold client codes, unless txtFrom
                        // contains a percent sign.
                        strStartClientName = txtFrom.Text;
                        strEndClientName = txtTo.Text;
                        if (strStartClientName.Contains("%"))
                        {
                            // Every % is removed and the rest is matched, case-sensitively,
                            // anywhere inside the client name, and txtTo is ignored. For example,
                            // "AB%" becomes "AB" and keeps both "ABC" and "XAB".
                            strStartClientName = strStartClientName.Replace("%", "");
                            // This throws if any OOWNNAME1 is null. The catch below then logs the
                            // error and the method returns the "01~" marker.
                            lcSelectedList = _listClients.Where(s =>
                                         s.OOWNNAME1.Contains(strStartClientName)).ToList();
                        }
                        else
                        {
                            // Codes are kept when they sort between From and To inclusive under
                            // the current culture. For example, From "100" and To "200" keeps
                            // "150" and "1999" but drops "201", because text is compared character
                            // by character rather than as numbers.
                            lcSelectedList = _listClients.Where(s =>
                                       String.Compare(s.OOWNCODE, strStartClientName) >= 0 && String.Compare(s.OOWNCODE, strEndClientName) <= 0).ToList();
                        }

                    }

                    // For the listed option types, a non-empty selection becomes code and branch
                    // pairs from PrepareClinetBrCodeString. All other types get plain codes from
                    // PrepareClinetCodeString. An empty selection gives the "01~" no-data marker
                    // instead.
                    if (lcSelectedList.Count > 0)
                        if (OptionType == "Cglobal229" ||  OptionType == "GlobalRepo184" || OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "stglnopos2463" ||
                            OptionType == "glnocade237" || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "Famgobnet2742" || OptionType == "stglnopos2465" ||
                            OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade2594" || OptionType == "stglnopos2467" ||
                            OptionType == "glnocade1315" || OptionType == "PersonalAd2566" || OptionType == "alcader251" || OptionType == "alcader1375" || OptionType == "alcader253" ||
                            OptionType == "gltrcader1334" || OptionType == "gltrcader1336" || OptionType == "ShortTermL2559" ||OptionType=="ShortTermL2561" || OptionType == "glnocade1338" ||
                            OptionType == "Cglobal255" || OptionType == "glnocade1453" || OptionType == "glnocade1498" || OptionType == "ArbitrageO1251" || OptionType == "ArbitrageO1253" || OptionType == "glnocade241" || OptionType == "ArbitrageO1672")

                            strBrCodes = PrepareClinetBrCodeString(lcSelectedList);
                        else
                            strBrCodes = PrepareClinetCodeString(lcSelectedList);
                    else
                    {
                        strBrCodes = "01~Data does not exist for criteria specified";
                    }
                }               
            }
            catch (Exception ex)
            {
                // Errors are logged here. The caller receives the "01~" marker with the error
                // message, so no unfiltered report is produced.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                strBrCodes = "01~" + ex.Message;
            }
            return strBrCodes;
        }

        /// <summary>
        /// To Prepare Clinet Code String From Selected List
        /// </summary>
        /// <param name="_listSelectedClients"></param>
        /// <returns></returns>
        private string PrepareClinetCodeString(List<getClientlisttable> _listSelectedClients)
        {
            // Each code is written with a trailing comma and the last comma is then cut off, so
            // codes C1 and C2 give "C1,C2". An empty list returns an empty string.
            string strCodeList = string.Empty;
            if (_listSelectedClients.Count > 0)
            {
                foreach (getClientlisttable obj in _listSelectedClients)
                    strCodeList += string.Format("{0},", obj.OOWNCODE);
                if (strCodeList.Length > 0)
                    strCodeList = strCodeList.Substring(0, strCodeList.Length - 1);
            }

            return strCodeList;
        }

        /// <summary>
        /// Newly Added for BRCode
        /// </summary>
        /// <param name="_listSelectedClients"></param>
        /// <returns></returns>
        private string PrepareClinetBrCodeString(List<getClientlisttable> _listSelectedClients)
        {
            string strCodeList = string.Empty;
            if (_listSelectedClients.Count > 0)
            {
                // Each client adds "code,branch;" and the final semicolon is removed, so C1 in
                // branch B1 and C2 in B2 give "C1,B1;C2,B2". Here commas separate a code from its
                // branch and semicolons separate clients, unlike the plain code string, where
                // commas separate clients.
                foreach (getClientlisttable obj in _listSelectedClients)
                    strCodeList += string.Format("{0},{1};", obj.OOWNCODE, obj.BRCODE );
                if (strCodeList.Length > 0)
                    strCodeList = strCodeList.Substring(0, strCodeList.Length - 1);
            }

            return strCodeList;
        }

        /// <summary>
        /// Validate Input Data
        /// </summary>
        /// <returns></returns>
        private string ValidateData()
        {
            // An empty return means the input passed. A missing file name is recorded first, but
            // it is returned only if no selection check below returns its own message, since each
            // of those returns at once.
            string strMsg = string.Empty;
            if (txtFileName.Text.Trim() == string.Empty)
                strMsg = "Enter File Name";
            string lcAcc = "";

            if (!chkEntireAccounts.IsChecked.Value)
            {
                // In code mode the checks run in order: both boxes empty, then From alone, then To
                // alone. The first case that holds decides the message.
                if (chkAlphabeticalSelect.IsChecked == false)
                {
                    //CIS-4632 CIS Code Changes for From/To Control Clientname Wise

                    if (txtFrom.Text != null && txtTo.Text != null)
                    {
                        if (txtFrom.Text.Trim() == string.Empty && txtTo.Text.Trim() == string.Empty)
                        {
                            strMsg = string.Format("Enter From {0} code & To {1} Code", lcAcc, lcAcc);
                            return strMsg;
                        }
                        else if (txtFrom.Text.Trim() == string.Empty)
                        {
                            strMsg = string.Format("Enter From {0} code", lcAcc);
                            return strMsg;
                        }
                        else if (txtTo.Text.Trim() == string.Empty)
                        {
                            strMsg = string.Format("Enter To {0} Code", lcAcc);
                            return strMsg;
                        }
                    }
                    else
                    {
                        strMsg = string.Format("Enter From {0} code & To {1} Code", lcAcc, lcAcc);
                        return strMsg;
                    }
                }
                else
                {
                    // Name range mode reports blank From and To names in the same order as the
                    // code boxes.
                    if (chkRange.IsChecked == true)
                    {
                        if (butNameFrom.Text != null && butNameFrom.Text != null)
                        {
                            if (butNameFrom.Text.Trim() == string.Empty && butNameTo.Text.Trim() == string.Empty)
                            {
                                strMsg = string.Format("Enter From {0} name & To {1} name", lcAcc, lcAcc);
                                return strMsg;
                            }
                            else if (butNameFrom.Text.Trim() == string.Empty)
                            {
                                strMsg = string.Format("Enter From {0} name", lcAcc);
                                return strMsg;
                            }
                            else if (butNameTo.Text.Trim() == string.Empty)
                            {
                                strMsg = string.Format("Enter To {0} name", lcAcc);
                                return strMsg;
                            }
                        }
                        else
                        {
                            strMsg = string.Format("Enter From {0} name & To {1} name", lcAcc, lcAcc);
                            return strMsg;
                        }
                    }
                    else if (chkUDS.IsChecked == true)
                    {
                        // UDS validation checks the same source the list is read from:
                        // lcUDShugeStr, butNameFrom2 or butNameFrom.
                        string lcUdsText = UdsSourceText();
                        // A null UDS text and a whitespace-only UDS text both give the same
                        // message.
                        if (lcUdsText != null)
                        {
                            if (lcUdsText.Trim() == string.Empty)
                            {
                                strMsg = string.Format("Enter UDS {0} code", lcAcc);
                                return strMsg;
                            }
                        }
                        else
                        {
                            strMsg = string.Format("Enter UDS {0} code", lcAcc);
                            return strMsg;
                        }
                    }
                }
            }
            return strMsg;
        }

        /// <summary>
        /// To Disable Controls when new channel added
        /// </summary>
        private void DisabledAllControls()
        {
            // Does nothing while chkAlphabeticalSelect is null. Otherwise it disables the mode
            // check boxes and the From/To inputs, and those inputs are used without their own null
            // checks.
            if (chkAlphabeticalSelect != null)
            {
                chkAlphabeticalSelect.IsEnabled = false;
                if (chkRange != null)
                    chkRange.IsEnabled = false;
                if (chkUDS != null)
                    chkUDS.IsEnabled = false;

                butNameFrom.IsEnabled = false;
                butNameTo.IsEnabled = false;
                txtFrom.IsEnabled = false;
                txtTo.IsEnabled = false;
            }
        }

        /// <summary>
        /// In the first two branches, IsTrue true disables the selection controls and false enables
        /// them. The third branch runs only when chkSelectedClient.IsChecked is null, and there
        /// every control's IsEnabled is set straight to IsTrue.
        /// </summary>
        private void EnabledControls(Boolean IsTrue)
        {
            if (chkAlphabeticalSelect != null)
            {
                // With Selected Client cleared, txtFrom and txtTo are enabled only when IsTrue is
                // false and Alphabetical Select is cleared. With IsTrue true, the code boxes are
                // left in their current state.
                if (chkSelectedClient.IsChecked == false)
                {
                    chkAlphabeticalSelect.IsEnabled = !IsTrue;
                    if (IsTrue == false)
                    {
                        if (!chkAlphabeticalSelect.IsChecked.Value)
                        {
                            txtFrom.IsEnabled = !IsTrue;
                            txtTo.IsEnabled = !IsTrue;
                        }
                        else
                        {
                            txtFrom.IsEnabled = IsTrue;
                            txtTo.IsEnabled = IsTrue;
                        }
                    }
                    if (chkRange != null)
                        chkRange.IsEnabled = !IsTrue;
                    if (chkUDS != null)
                        chkUDS.IsEnabled = !IsTrue;

                    butNameFrom.IsEnabled = !IsTrue;
                    butNameFrom2.IsEnabled = !IsTrue;
                    butNameTo.IsEnabled = !IsTrue;
                }
                else if (chkSelectedClient.IsChecked == true)
                {
                    // Selected Client forces Alphabetical Select and Entire Accounts on before the
                    // enable logic runs, so the check below reads the forced Alphabetical Select
                    // state.
                    chkAlphabeticalSelect.IsChecked = true;
                    chkEntireAccounts.IsChecked = true;

                    if (IsTrue == false)
                    {
                        if (!chkAlphabeticalSelect.IsChecked.Value)
                        {
                            txtFrom.IsEnabled = !IsTrue;
                            txtTo.IsEnabled = !IsTrue;
                        }
                        else
                        {
                            txtFrom.IsEnabled = IsTrue;
                            txtTo.IsEnabled = IsTrue;
                        }
                    }
                    if (chkRange != null)
                        chkRange.IsEnabled = !IsTrue;
                    if (chkUDS != null)
                        chkUDS.IsEnabled = !IsTrue;

                    butNameFrom.IsEnabled = !IsTrue;
                    butNameFrom2.IsEnabled = !IsTrue;
                    butNameTo.IsEnabled = !IsTrue;
                }
                else
                {
                    // Only this branch sets the code boxes and the name controls to the same
                    // value.
                    if (chkRange != null)
                        chkRange.IsEnabled = IsTrue;
                    if (chkUDS != null)
                        chkUDS.IsEnabled = IsTrue;

                    butNameFrom.IsEnabled = IsTrue;
                    butNameFrom2.IsEnabled = IsTrue;
                    butNameTo.IsEnabled = IsTrue;
                    txtFrom.IsEnabled = IsTrue;
                    txtTo.IsEnabled = IsTrue;
                }
            }
        }
        /// <summary>
        /// Newly Added For Passing Screen Parameter
        /// </summary>
        private void ScreenSelectionCriteria()
        {

            // Reads combo, spin and date controls on _TransactionsScreen, so that screen must be
            // assigned before this runs.
            _listParam.tnEntireExchange = _TransactionsScreen.tnEntireExchange;
            // Exchange and book type codes are sent only when the matching Entire flag is 0. Any
            // other flag value sends an empty code.
            _listParam.tcEXchangeCode = (_listParam.tnEntireExchange == 0) ? _TransactionsScreen.cbcExchange.Text : "";
            _listParam.tnEntirebooktype = _TransactionsScreen.tnBookType;
            _listParam.tcBooktypeCode = (_listParam.tnEntirebooktype == 0) ? _TransactionsScreen.tcBookType : ""; 
            // int.Parse throws FormatException on blank or non-numeric settlement text. Nothing in
            // this method catches it, so the exception reaches the caller.
            _listParam.tnStartsettlement = int.Parse(_TransactionsScreen.spnSettlement.Text);
            _listParam.tnEndsettlement = int.Parse(_TransactionsScreen.spnSettleTo.Text);
            // Cleared here so every option type starts with an empty message. Only the three types
            // checked near the end replace it with txtSpecialMessage.Text.
            _listParam.tcSpecialMessage = string.Empty;
            // For ClientWise226, the range comes from the CurrentCompany global dates instead of
            // the screen's date pickers. Both paths parse exact dd/MM/yyyy text with en-GB
            // culture, so text in any other format throws FormatException.
            if (OptionType == "ClientWise226") //ClientWise226
            {
                _listParam.tdStartdate = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                _listParam.tdEnddate = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }
            else
            {
                _listParam.tdStartdate = DateTime.ParseExact(Helper.year4Dig(_TransactionsScreen.ddpFromDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                _listParam.tdEnddate = DateTime.ParseExact(Helper.year4Dig(_TransactionsScreen.ddpToDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }
            _listParam.tnIgnorefirmnumber = _TransactionsScreen.tnIgnoreFirmnumber;
            _listParam.tnDatasessionid = 0;
            _listParam.tcBackend = "Oracle";
            _listParam.tcMainstring = string.Empty;
            _listParam.tcSubstring = string.Empty;
            _listParam.tnIgnoreexchange = _TransactionsScreen.tnIgnoreexchange;
            _listParam.tchavingfilter = string.Empty;
            _listParam.tcCashTransactiontype = string.Empty;
            _listParam.tcFoTransactiontype = string.Empty;
            _listParam.tlIgnorebroughtforward = false;
            _listParam.tcFirmFilter = _TransactionsScreen.cbcFirm.Text;
            // The product filter is passed through only for these three types. All other types
            // send an empty filter.
            if(OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "ShortTermL2559")
                _listParam.tcProductfilter = _TransactionsScreen.tcProductfilter;
            else _listParam.tcProductfilter = string.Empty; 
            _listParam.tnIgnoreExtra = 0;
            _listParam.tnMarkethistory = _TransactionsScreen.tnMarkethistory;
            // The market date is parsed the same way as the screen date range and fails the same
            // way on other formats.
            _listParam.tdMarketDate = DateTime.ParseExact(Helper.year4Dig(_TransactionsScreen.ddpMktDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            _listParam.OptType = _TransactionsScreen.OptionType;
            _listParam.tnAngleselection = _TransactionsScreen.objClientListCriteria.AngleSelection;
            // AngleSelection is stored twice, in _listParam and in _objCashSegmentFilterCriteria,
            // so both objects carry the same value.
            _objCashSegmentFilterCriteria.AngleSelection = _TransactionsScreen.objClientListCriteria.AngleSelection;
            if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade1453")
            {
                _listParam.tcSpecialMessage = txtSpecialMessage.Text;
            }
            // For the two ShortTermL types, tnShowPendingTrades is 1 when the cboselection text
            // contains "Include Pending Trades" and 0 otherwise. Other types do not set it here,
            // so it keeps whatever value it already had.
            if (OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561")
                _listParam.tnShowPendingTrades = _TransactionsScreen.cboselection.Text.Contains("Include Pending Trades") ? 1 : 0;
        }
        #endregion
    }

}
