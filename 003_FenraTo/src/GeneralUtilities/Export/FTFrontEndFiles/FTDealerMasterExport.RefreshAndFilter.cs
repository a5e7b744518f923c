/*
 * Turns the screen's Ok, Info and Excel buttons into actions and shows the shortcut-key list. On
 * Ok, RefreshClick copies checkbox and combo states into the shared _ReportData object as 0/1
 * flags and builds firm and exchange filters. It then uses _ReportData.COPTION to pick one of four
 * asynchronous service calls, disabling the controls while the request is pending. CallShowDialog
 * later re-enables the screen and asks the user whether to download. If the answer is yes,
 * SaveFileDialogToSaveFileStream writes the returned bytes to a file the user picks. Fields such
 * as tcStartclientcode, lcFirmstring, loService and IsLoading carry state between these methods.
 */
using System;
using System.Windows;
using System.Linq;
using FenraTo.UtilityServiceProxy;
using System.Globalization;
using System.Reflection;
using FenraTo.LDErrorWriter;
using FenraTo.Common;
using System.IO;
using AppControls;
using System.Collections.Generic;


namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    public partial class FTDealerMasterExport : BaseControl
    {
        #region Button Commands

        /// <summary>
        /// Assigns the navigation bar's delegates; each one runs its action and returns true. Ok
        /// passes "Screen", which makes RefreshClick clear the grid before it loads data again.
        /// </summary>
        private void ButtonFuncCall()
        {
            /// Assigning events      

            /// Ok Button Func
            this.navCrud.OkFunc = () => { this.RefreshClick("Screen"); return true; };

            /// Info Button Func
            this.navCrud.InfoFunc = () => { this.InfoClick(); return true; };

            /// Excel Button Func
            this.navCrud.ExportToExcelFunc = () => { this.ExcelClick(); return true; };
        }

        /// <summary>
        /// Only raises the ShowShortcutKeyInfo flag; the list it shows is built by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        #endregion Button Commands

        #region for shortcutinformation

        /// <summary>
        /// Rebuilds the shortcut list from scratch on each call, so entries never pile up. The Ok
        /// entry always appears and carries strRoleName in STr4. The Excel entry is added only for
        /// the five option codes tested below, and it leaves STr4 unset.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = this.strRoleName });
            if (_ReportData.COPTION == "brOmnesys2730" || _ReportData.COPTION == "brOmnesys2746" || _ReportData.COPTION == "brOmnesys2747" || _ReportData.COPTION == "brOmnesys2748" || _ReportData.COPTION == "brOmnesys2749")
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            // FillGrid receives whether lyoutGrid is currently shown; a collapsed or hidden grid
            // both count as false.
            bool isvisible = false;
            if (lyoutGrid.Visibility == Visibility.Visible)
            {
                isvisible = true;
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, isvisible);
        }

        #endregion for shortcutinformation

        /// <summary>
        /// Called with the file name and bytes of a finished export. It turns IsLoading off and
        /// re-enables buttons and inputs before asking, so the screen is usable whatever the
        /// answer. A UserState of "Excel" puts "Csv" in the prompt and any other value puts
        /// "Exported". The save path is the same zip dialog either way.
        /// </summary>
        private void CallShowDialog(string lcFileName, byte[] lcZipStream, string UserState)
        {

            IsLoading = false;
            EnableDisableButtons(true);
            EnableDisable(true);
            var lcWord = (UserState == "Excel") ? "Csv" : "Exported";
            string confirmationString = "Would you Wish To Download the " + lcWord + " file ?";
            ConfirmationWindow ConfWindo = new ConfirmationWindow(confirmationString, "Confirmation Window");
            ConfWindo.Show();
            // WorkDone passes the user's choice as a bool. True saves the bytes under lcFileName.
            // False clears tcStartclientcode, which RefreshClick reloads from ctxtstartclientcode
            // on its next run.
            ConfWindo.WorkDone += (completedWork) =>
             {
                 if (completedWork)
                 {
                     this.SaveFileDialogToSaveFileStream(lcZipStream, lcFileName);
                 }
                 else
                 {
                     tcStartclientcode = String.Empty;
                 }

             };
        }

        /// <summary>
        /// Flow: validate dates and option-specific inputs, copy UI state into _ReportData, build
        /// the firm list, then dispatch by COPTION to GetDealerclmapping, getBTSTDetails,
        /// ExportClientAsianFiles or getFTDelMastExport. The early returns happen before controls
        /// are disabled, so the screen stays usable after a validation message. Any exception lands
        /// in the catch, which re-enables controls and logs the error.
        /// </summary>
        void RefreshClick(string p_Opt)
        {
            lcFirmcode = string.Empty;

            try
            {
                // new DateTime() is DateTime.MinValue. For options outside the list below, both
                // dates stay at that value and are passed unchanged to getFTDelMastExportAsync.
                DateTime ldtUPdtStartDate = new DateTime();
                DateTime ldtUpdtFnlUpdt = new DateTime();
                strMainFilter = string.Empty;
                if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brNOWFrontEn2452" || _ReportData.COPTION == "brOmnesys1865" ||
                    _ReportData.COPTION == "brNOWFrontEn2455" || _ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brNOWFrontEn2445" ||
                   _ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brOmnesys2546" || _ReportData.COPTION == "brNOWFrontEn2449" ||
                   _ReportData.COPTION == "brOmnesys1599" || _ReportData.COPTION == "brNOWFrontEn2447" || _ReportData.COPTION == "brAsianCERCF1277" ||
                    _ReportData.COPTION == "brMoneyMaker2522" || _ReportData.COPTION == "brMoneyMaker2523" || _ReportData.COPTION == "brftmenu1414" ||
                    _ReportData.COPTION == "brBOLTWebFro2496" || _ReportData.COPTION == "brBOLTWebFro2497" || _ReportData.COPTION == "br_4qt12dtru2576" || _ReportData.COPTION == "brOmnesys1751" ||
                    _ReportData.COPTION == "brexrupee2826" || _ReportData.COPTION == "brexrupee2830" || _ReportData.COPTION == "brTradeLABSF2966")
                {
                    // The text must match day/month/year with a 12-hour clock and an AM/PM
                    // designator under en-GB. Any other shape throws FormatException, which the
                    // outer catch handles.
                    ldtUPdtStartDate = DateTime.ParseExact(dtxtStartdate.DisplayText, "dd/MM/yyyy hh:mm:ss tt", new CultureInfo("en-GB"));
                    ldtUpdtFnlUpdt = DateTime.ParseExact(dtxtEnddate.DisplayText, "dd/MM/yyyy hh:mm:ss tt", new CultureInfo("en-GB"));
                    // TimeSpan.Days truncates toward zero, so only a gap of at least one whole day
                    // is rejected. For example, an end 10 hours before the start gives -0.42 days,
                    // which is 0 and passes.
                    if ((ldtUpdtFnlUpdt - ldtUPdtStartDate).Days < 0)
                    {

                        MessageHelper.Show("End Date should be greater than Start date");
                        return;
                    }
                }

                if (_ReportData.COPTION == "brOmnesys1591")
                {
                    // A null IsChecked (indeterminate state) counts as unchecked and yields 0.
                    _ReportData.tnInludeNRI = (chkincludeNRI.IsChecked.GetValueOrDefault() && chkincludeNRI.IsChecked.HasValue) ? 1 : 0;
                }
                if (_ReportData.COPTION == "brAsianCERCF1277")
                {
                    // Rejects equal values; the two fields are compared as stored, whatever
                    // controls filled them.
                    if (_ReportData.nClientCategory == _ReportData.nClientProfile)
                    {
                        MessageHelper.Show("Client Category and Client Profile can not be same");
                        return;
                    }
                }
                // Builds "Ncl" + SystemDate as yyyyMMdd + "_01" + cSegment with the word "Segment"
                // removed + ".dat". For example, cSegment "CashSegment" gives
                // "Ncl<yyyyMMdd>_01Cash.dat".
                if (_ReportData.COPTION == "brAsianCERCF1279" && cboSeleCrit.Text.Contains("Generate NCL File"))
                    _ReportData.cNCLFile = "Ncl" + _ReportData.SystemDate.ToString("yyyyMMdd") + "_01" + _ReportData.cSegment.Replace("Segment", string.Empty) + ".dat";
                if (_ReportData.COPTION == "brAsianCERCF1279" && _ReportData.nEntireExchange == 0)
                {
                    #region Code to prepare main filter for Code File i.e. clients
                    
                        // The combo Text holds the selected firms separated by ';'. Single quotes
                        // are doubled first, then each ';' becomes an OR clause. For example,
                        // "A;B" becomes " (Ledger.Firmnumber='A' Or Ledger.Firmnumber='B') ".
                        if (ccboFirmnumber.SelectedItems.Count > 0)
                        {
                            strFirmNumList = ccboFirmnumber.Text;
                            strMainFilter = " (Ledger.Firmnumber='" + strFirmNumList.Replace("'", "''").Replace(";", "' Or Ledger.Firmnumber='") + "') ";
                        }
                        if (cboEntireExchange.SelectedItems.Count > 0)
                        {
                            strExchNumList = cboEntireExchange.Text;
                            // " And " is added only when the firm part was built, so an
                            // exchange-only filter has no leading And.
                            if (strMainFilter != string.Empty)
                            {
                                strMainFilter = strMainFilter + " And ";
                            }
                            strMainFilter = strMainFilter + " (Ledger.Exchange='" + strExchNumList.Replace("'", "''").Replace(";", "' Or Ledger.Exchange='") + "') ";
                        }
                        // Stored even when empty, which happens when neither combo has a
                        // selection.
                        _ReportData.cMainFilter = strMainFilter;
                       
                    #endregion Code for Code File i.e. Clients
                }
                if (_ReportData.COPTION == "brAsianCERCF1684" || _ReportData.COPTION == "brMoneyMaker2527" || _ReportData.COPTION == "brBOLTWebFro2502" || _ReportData.COPTION == "br_4qt12dtru2580" || _ReportData.COPTION == "brOmnesys1751" || _ReportData.COPTION == "brNOWFrontEn2610" || _ReportData.COPTION == "brexrupee2824")
                {
                    if (_ReportData.COPTION == "brNOWFrontEn2610")
                    {
                        _ReportData.cExchange = cboEntireExchange.Text.Replace(";", ",");
                    }
                    else
                    {
                        _ReportData.cExchange = cboEntireExchange.Text;
                    }
                }
                if (_ReportData.COPTION == "brAsianCERCF1697")
                {
                    // Entire branch gives "%"; otherwise the typed code gets "%" appended, so
                    // "BR1" becomes "BR1%".
                    if (nchkEntireBranch.IsChecked.Value)
                    {
                        _ReportData.cBranchCode = "%";
                    }
                    else
                    {
                        _ReportData.cBranchCode = txtBranchcode.Text + "%";
                    }
                }

                // lcFirmstring is cleared here and again before the firm loop, so it always starts
                // empty on each run.
                lcFirmstring = String.Empty;
                int ltnEntireClient = 0;
                int lnEntireDate = 0;
                // For the seven excluded options, the local flags stay 0 and _ReportData keeps
                // whatever NENTIRECLIENT and NENTIREDATE it held from earlier runs.
                if (_ReportData.COPTION != "brOmnesys1863" && _ReportData.COPTION != "brNOWFrontEn2454" && _ReportData.COPTION != "brOmnesys2730" && _ReportData.COPTION != "brOmnesys2746" && _ReportData.COPTION != "brOmnesys2747" && _ReportData.COPTION != "brOmnesys2748" && _ReportData.COPTION != "brOmnesys2749")
                {

                    if (nchkEntireClients.IsChecked.GetValueOrDefault() && nchkEntireClients.IsChecked.HasValue)
                    {
                        ltnEntireClient = 1;
                        _ReportData.NENTIRECLIENT = 1;
                    }
                    else
                    {
                        ltnEntireClient = 0;
                        _ReportData.NENTIRECLIENT = 0;
                    }
                    // For these four options the time-selection box has the reverse meaning of the
                    // default branch: checked gives NENTIREDATE 0 and unchecked gives 1.
                    if (_ReportData.COPTION == "brAsianCERCF1537" || _ReportData.COPTION == "brAsianCERCF1771" || _ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brexrupee2826") /// to check option
                    {
                        if (nchkTimeSelection.IsChecked.GetValueOrDefault() && nchkTimeSelection.IsChecked.HasValue)
                        {
                            lnEntireDate = 0;
                            _ReportData.NENTIREDATE = 0;
                        }
                        else
                        {
                            lnEntireDate = 1;
                            _ReportData.NENTIREDATE = 1;
                        }
                    }
                    else if (_ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brOmnesys2546") /// to check option
                    {
                        // For these two options the modified-data box flips the mapping. With it
                        // checked, a checked time box gives 0; with it unchecked, a checked time
                        // box gives 1.
                        if (nchkModifiedData.IsChecked.GetValueOrDefault() && nchkModifiedData.IsChecked.HasValue)
                        {
                            if (nchkTimeSelection.IsChecked.GetValueOrDefault() && nchkTimeSelection.IsChecked.HasValue)
                            {
                                lnEntireDate = 0;
                                _ReportData.NENTIREDATE = 0;
                            }
                            else
                            {
                                lnEntireDate = 1;
                                _ReportData.NENTIREDATE = 1;
                            }
                        }
                        else
                        {
                            if (nchkTimeSelection.IsChecked.GetValueOrDefault() && nchkTimeSelection.IsChecked.HasValue)
                            {
                                lnEntireDate = 1;
                                _ReportData.NENTIREDATE = 1;
                            }
                            else
                            {
                                lnEntireDate = 0;
                                _ReportData.NENTIREDATE = 0;
                            }
                        }
                    }
                    
                    else
                    {
                        // Default mapping: checked time selection gives 1, unchecked gives 0.
                        if (nchkTimeSelection.IsChecked.GetValueOrDefault() && nchkTimeSelection.IsChecked.HasValue)
                        {
                            lnEntireDate = 1;
                            _ReportData.NENTIREDATE = 1;
                        }
                        else
                        {
                            lnEntireDate = 0;
                            _ReportData.NENTIREDATE = 0;
                        }
                    }
                }
                // Read again on every run, so a value cleared by CallShowDialog is replaced here.
                tcStartclientcode = ctxtstartclientcode.Text;
                int tnIgnoreinternetClients = 0;
                // cboSeleCrit.Text lists the chosen criteria. Each flag is 1 when its phrase
                // appears anywhere in that text, using a case-sensitive substring match.
                tnIgnoreinternetClients = cboSeleCrit.Text.Contains("Ignore Internet Clients") ? 1 : 0;
                _ReportData.tnIgnoreinternetclients = tnIgnoreinternetClients;
                _ReportData.nExportClearBalance = cboSeleCrit.Text.Contains("Export Clear Balance") ? 1 : 0;
                _ReportData.tnExcludeSuspendedscrip = cboSeleCrit.Text.Contains("Exclude Suspended Scrip") ? 1 : 0;
                _ReportData.tnLoginfirm = cboSeleCrit.Text.Contains("Login Firm") ? 1 : 0;
                _ReportData.nIncludeMarginAc = cboSeleCrit.Text.Contains("Include Margin A/c") ? 1 : 0;
                _ReportData.tnIgnoreprovider = cboSeleCrit.Text.Contains("Ignore Provider") ? 1 : 0;
                _ReportData.tnMapClientstoHo = cboSeleCrit.Text.Contains("Map All Clients to H.O.") ? 1 : 0;
                _ReportData.tnDealerexchangeselection = cboSeleCrit.Text.Contains("Dealer Exchange Selection") ? 1 : 0;
                _ReportData.tnOnlyledgerbalance = cboSeleCrit.Text.Contains("Only Ledger Balance") ? 1 : 0;
                _ReportData.tnLedgerpluspledgeplusearly = cboSeleCrit.Text.Contains("Finance+Pledge+Early Credit") ? 1 : 0;
                _ReportData.tnIgnorecusaaccount = cboSeleCrit.Text.Contains("Ignore CUSA Account") ? 1 : 0;
                _ReportData.tnIncludenonpoastock = cboSeleCrit.Text.Contains("Include Non Poa Stock") ? 1 : 0;
                _ReportData.tnTransfermodeclearance = cboSeleCrit.Text.Contains("Transfermode Clearance") ? 1 : 0;
                // Parsed with the current culture. An empty or non-numeric spin value throws, and
                // the outer catch handles it.
                _ReportData.tnAboveage = Convert.ToDouble(spinage.Text);
                _ReportData.tdPoadate = dtxtPOAdate.DateTime;
                int ltnActiveClientSelection = 0;
                if (cboSeleCrit.Text.Contains("Export Only Active Clients"))
                {
                    ltnActiveClientSelection = 1;
                    _ReportData.NACTIVECLIENT = 1;
                }
                else
                {
                    ltnActiveClientSelection = 0;
                    _ReportData.NACTIVECLIENT = 0;
                }
                // Always sent empty to getFTDelMastExportAsync.
                tcFilepath = string.Empty;
                int tnEntireDealer = 0;
                if (cboSeleCrit.Text.Contains("Map Clients Across Dealer"))
                {
                    tnEntireDealer = 1;
                    _ReportData.NENTIREDEALER = 1;
                }
                else
                {
                    tnEntireDealer = 0;
                    _ReportData.NENTIREDEALER = 0;
                }
                if (cboSeleCrit.Text.Contains("Ignore Firmnumber"))
                    _ReportData.NIGNOREFIRM = 1;
                else
                    _ReportData.NIGNOREFIRM = 0;
                int UseCtclsBranchasDealer = 0;
                // Sets two views of the same choice: the int for the fallback service call and
                // "Y"/"N" in cCtclBranch for the others.
                if (cboSeleCrit.Text.Contains("MAP Dealer"))
                {
                    UseCtclsBranchasDealer = 1;
                    _ReportData.cCtclBranch = "Y";
                }
                else
                {
                    UseCtclsBranchasDealer = 0;
                    _ReportData.cCtclBranch = "N";
                }

                tcExportcriteria = ccboExportcriteria.Text;
                _ReportData.tcExportcriteria = tcExportcriteria;
                #region Code to prepare Mainfilter for Code File i.e. Clients
                
                    lcFirmstring = string.Empty;
                    // With no firm selected, the listed options stop unless NENTIREFIRM is 1.
                    // Every other option continues with an empty lcFirmstring.
                    if (ccboFirmnumber.SelectedItems.Count == 0)
                    {
                        switch (_ReportData.COPTION)
                        {
                            case "brOmnesys1861":
                            case "brNOWFrontEn2452":
                            case "brOmnesys1863":
                            case "brNOWFrontEn2454":
                            case "brOmnesys1865":
                            case "brNOWFrontEn2455":
                            case "brOmnesys1591":
                            case "brNOWFrontEn2445":
                            case "brOmnesys1599":
                            case "brNOWFrontEn2447":
                            case "brOmnesys2546":
                            case "brNOWFrontEn2449":
                            case "brAsianCERCF1277":
                            case "brAsianCERCF1279":
                            case "brftmenu1414":
                            case "brMoneyMaker2522":
                            case "brMoneyMaker2523":
                            case "brMoneyMaker2527":
                            case "brBOLTWebFro2497":
                            case "brBOLTWebFro2502":
                            case "br_4qt12dtru2580":
                            case "brOmnesys1751":
                            case "brexrupee2824":
                            case "brexrupee2826":
                            case "brexrupee2830":
                            case "brTradeLABSF2966":
                                if (!(_ReportData.NENTIREFIRM == 1))
                                {
                                    MessageHelper.Show("Please Select Firm number to Retrieve Data");
                                    return;
                                }
                                break;
                            default:
                                break;
                        }
                    }
                    else
                    {
                        // Each selected item is cast to Model.GetFirmMaster; an item of another
                        // type throws and ends in the catch. The loop builds "F1,F2," with a
                        // trailing comma.
                        var lcFirmcode1 = ccboFirmnumber.SelectedItems;
                        for (int i = 0; i <= lcFirmcode1.Count - 1; i++)
                        {
                            var FirmCode = (Model.GetFirmMaster)lcFirmcode1[i];

                            lcFirmcode = FirmCode.CUSERFIRMCODE.ToString().Trim();
                            lcFirmstring += lcFirmcode + ",";
                            _ReportData.CFIRMFILTER = lcFirmstring;
                        }
                    }
                    // Removes the trailing comma, so "F1,F2," becomes "F1,F2". A string of two
                    // characters or fewer, such as "A,", is left as built.
                    if (lcFirmstring.Length > 2)
                    {
                        lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);
                        _ReportData.CFIRMFILTER = lcFirmstring;
                        // Entire-firm mode empties CFIRMFILTER even when firms were picked.
                        // lcFirmstring keeps the list, and the fallback call receives it.
                        if (_ReportData.NENTIREFIRM == 1)
                        {
                            _ReportData.CFIRMFILTER = string.Empty;
                        }
                    }
                    if (_ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brNOWFrontEn2445" || _ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brOmnesys2546" || _ReportData.COPTION == "brNOWFrontEn2449" || _ReportData.COPTION == "brMoneyMaker2522" || _ReportData.COPTION == "brBOLTWebFro2496" || _ReportData.COPTION == "brexrupee2830")
                    {
                        // Convert.ToString turns a null selection into "", which matches neither
                        // case. Any value other than the two names leaves NCODEFILTER unchanged.
                        switch (Convert.ToString(cbofmlyIDSelection.SelectedItemValue))
                        {
                            case "FamilyID":
                                _ReportData.NCODEFILTER = 1;
                                break;
                            case "AccountID":
                                _ReportData.NCODEFILTER = 2;
                                break;
                        }
                    }
                
                #endregion Code for Code File i.e. Clients

                // Uses local time with a 24-hour clock, down to the second. Two runs within the
                // same second produce the same name.
                tcFilename = "OmnesysDealerMapp" + DateTime.Now.ToString("ddMMyyyyHHmmss") + ".txt";
                // Produces today's date at midnight by formatting the date and parsing it back.
                DateTime NullDate = DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                if (p_Opt == "Screen")
                {
                    // Only the Ok button path ("Screen") clears the grid before the new data
                    // arrives.
                    grdDelMastExport.ItemsSource = null;
                }
                // Controls stay disabled while the request is pending. The validation-failure
                // branches and the catch block turn them back on.
                this.EnableDisable(false);
                this.EnableDisableButtons(false);
                // A new client is created on every run. Each completed handler is attached to that
                // fresh client, so one run subscribes it once.
                loService = ServiceFactory.CreateUtilityServiceClient();
                if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brNOWFrontEn2452" || _ReportData.COPTION == "brOmnesys1863" ||
                     _ReportData.COPTION == "brNOWFrontEn2454" || _ReportData.COPTION == "brOmnesys1865" || _ReportData.COPTION == "brNOWFrontEn2455" ||
                     _ReportData.COPTION == "brOmnesys1599" || _ReportData.COPTION == "brNOWFrontEn2447" || _ReportData.COPTION == "brOmnesys1591" ||
                     _ReportData.COPTION == "brNOWFrontEn2445" || _ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brOmnesys2546" ||
                     _ReportData.COPTION == "brNOWFrontEn2449" || _ReportData.COPTION == "brMoneyMaker2522" || _ReportData.COPTION == "brMoneyMaker2527" ||
                     _ReportData.COPTION == "brOmnesys1598" || _ReportData.COPTION == "brNOWFrontEn2547" || _ReportData.COPTION == "brMoneyMaker2526" ||
                    _ReportData.COPTION == "brBOLTWebFro2496" || _ReportData.COPTION == "brBOLTWebFro2502" || _ReportData.COPTION == "br_4qt12dtru2576" ||
                    _ReportData.COPTION == "br_4qt12dtru2580" || _ReportData.COPTION == "br_4qt12dtru2577" ||
                    _ReportData.COPTION == "br_4qt12dtru2578" || _ReportData.COPTION == "br_4qt12dtru2992" || _ReportData.COPTION == "brOmnesys1751" || _ReportData.COPTION == "brOmnesys1617" ||
                    _ReportData.COPTION == "brOmnesys1892" || _ReportData.COPTION == "brNOWFrontEn2610" || _ReportData.COPTION == "brOmnesys2747" ||
                    _ReportData.COPTION == "brOmnesys2748" || _ReportData.COPTION == "brOmnesys2749" || _ReportData.COPTION == "brexrupee2824" ||
                     _ReportData.COPTION == "brexrupee2826" || _ReportData.COPTION == "brexrupee2830")
                {
                    // IsValid shows its own message and returns false when a visible firm or
                    // exchange section has no selection.
                    if (IsValid() == true)
                    {
                        if (_ReportData.COPTION == "brMoneyMaker2527" || _ReportData.COPTION == "brNOWFrontEn2610" || _ReportData.COPTION == "brBOLTWebFro2502" || _ReportData.COPTION == "br_4qt12dtru2580" || _ReportData.COPTION == "brOmnesys1751" || _ReportData.COPTION == "brOmnesys1617" || _ReportData.COPTION == "brOmnesys1892" || _ReportData.COPTION == "brexrupee2824") /// to check option
                        {
                            // A checked entire-exchange box overrides the cExchange text set
                            // earlier and sends it empty.
                            if (chkEntireExchange.IsChecked.GetValueOrDefault() && chkEntireExchange.IsChecked.HasValue)
                                _ReportData.cExchange = string.Empty;
                            if (_ReportData.COPTION == "brOmnesys1751" || _ReportData.COPTION == "brOmnesys1617" || _ReportData.COPTION == "brOmnesys1892")
                                _ReportData.CSTARTDEALERCODE = tcStartclientcode;
                            // Replaces any NCODEFILTER set by the family/account switch with the
                            // number typed in ctxtLastPrice. Non-numeric text throws into the
                            // catch.
                            if (_ReportData.COPTION == "brOmnesys1617")
                                _ReportData.NCODEFILTER = Convert.ToInt32(ctxtLastPrice.Text);
                            if (_ReportData.COPTION == "brOmnesys1892")
                            {
                                // For brOmnesys1892, NACTIVECLIENT is overwritten by the "Only
                                // Inactive Client" phrase instead of "Export Only Active Clients".
                                _ReportData.NACTIVECLIENT = (cboSeleCrit.Text.Contains("Only Inactive Client")) ? 1 : 0;
                            }
                        }
                        if (_ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brOmnesys1591") /// To check option
                        {
                            // The selected sequence item is read as Model.tblld, and its Str2 goes
                            // through Int16. A different item type gives null, and text outside
                            // ±32767 overflows; both throw into the catch.
                            _ReportData.nSequence = (int)Convert.ToInt16((ccboSequence.SelectedItemValue as Model.tblld).Str2);
                            _ReportData.cFrequency = ccboFrequency.SelectedItemValue.ToString();
                            if (_ReportData.COPTION == "brOmnesys1601")
                            {
                                _ReportData.tnAutotranpswreset = (chkAutotranpswreset.IsChecked.GetValueOrDefault() && chkAutotranpswreset.IsChecked.HasValue) ? 1 : 0;
                                _ReportData.tnResetansflag = (chkResetansflag.IsChecked.GetValueOrDefault() && chkResetansflag.IsChecked.HasValue) ? 1 : 0;
                                _ReportData.tcEventforsmsandemail = ctxtEventforsmsandemail.Text;
                            }

                        }
                        if (_ReportData.COPTION == "brNOWFrontEn2610")
                            _ReportData.DENDDATE = Convert.ToDateTime(dtxtFinUptodate.DateTime.ToString("dd/MM/yyyy"));
                        if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brexrupee2826") /// To check option
                        {
                            // nClientCategory becomes 1 only when the mapping text is exactly
                            // "Client To Dealer"; any other text gives 2.
                            _ReportData.nClientCategory=(cboMapping.Text.Equals("Client To Dealer"))?1:2;                            
                            
                        }
                        if (_ReportData.COPTION == "brNOWFrontEn2610")
                        {
                            _ReportData.nSebiProductFlag = (cboSeleCrit.Text.Contains("Entire Product")) ? 1 : 0;
                        }
                        _ReportData.CVERSIONNUMBER = cboVersionControl.Text;

                        // IsLoading and the flipper timer start just before the call. The handler
                        // is attached before the async call begins, so the completion cannot be
                        // missed.
                        IsLoading = true;
                        myFlipper.StartTimer();
                        loService.GetDealerclmappingCompleted += loService_GetDealerclmappingCompleted;
                        loService.GetDealerclmappingAsync(_ReportData);
                    }
                    else
                    {
                        // Here ShowValidationError runs after IsValid's own message, and the
                        // controls are re-enabled because no request was started.
                        ShowValidationError();
                        EnableDisable(true);
                        EnableDisableButtons(true);
                    }

                }
                else if (_ReportData.COPTION == "brAsianCERCF1277" || _ReportData.COPTION == "brAsianCERCF1279" || _ReportData.COPTION == "brAsianCERCF1423" ||
                    _ReportData.COPTION == "brAsianCERCF1408" || _ReportData.COPTION == "brAsianCERCF1475" || _ReportData.COPTION == "brAsianCERCF1537" ||
                     _ReportData.COPTION == "brAsianCERCF1579" || _ReportData.COPTION == "brAsianCERCF2003" || _ReportData.COPTION == "brAsianCERCF1771" || _ReportData.COPTION == "brAsianCERCF1684" || _ReportData.COPTION == "brAsianCERCF1697" || _ReportData.COPTION == "brOmnesys2730" || _ReportData.COPTION == "brOmnesys2746")
                {
                    // For brAsianCERCF1408, the flags come from cboSelectionCriteria through
                    // Helper.ComboSelectedItem, and angle selection is fixed at 1. A null or blank
                    // start dealer code is normalised to an empty string.
                    if (_ReportData.COPTION == "brAsianCERCF1408")
                    {
                        _ReportData.tnTplus1Basis = Helper.ComboSelectedItem(cboSelectionCriteria, "T+1 Basis");
                        _ReportData.tnIgnoreTodayBuy = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore Today Buying");
                        _ReportData.tnClearingHoliday = Helper.ComboSelectedItem(cboSelectionCriteria, "Clearing Holiday");
                        _ReportData.tcExportDataFor = ccboExportdatafor.Text;
                        _ReportData.tcCashsettlementfilter = PrepareExchangeOption("Sauda");
                        _ReportData.tnAngleSelection = 1;
                        _ReportData.CSTARTDEALERCODE = (string.IsNullOrWhiteSpace(_ReportData.CSTARTDEALERCODE)) ? string.Empty : _ReportData.CSTARTDEALERCODE;
                    }
                     if(_ReportData.COPTION == "brOmnesys2730" || _ReportData.COPTION == "brOmnesys2746")
                    {
                        // Only the date part of each picker is sent; the time of day is dropped.
                        _ReportData.DSTARTDATE =  DateTime.ParseExact(dtxtStartdate.DateTime.ToString("dd/MM/yyyy"),"dd/MM/yyyy",new CultureInfo("en-GB"));
                        _ReportData.DENDDATE = DateTime.ParseExact(dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        _ReportData.tnIgnoreprovider = (chkIgnoreProvider.IsChecked.GetValueOrDefault() && chkIgnoreProvider.IsChecked.HasValue) ? 1 : 0;
                        if(_ReportData.COPTION == "brOmnesys2730")
                            _ReportData.tnCashcomcombined = (chkcashcomcombined.IsChecked.GetValueOrDefault() && chkcashcomcombined.IsChecked.HasValue) ? 1 : 0;
                        if(_ReportData.COPTION == "brOmnesys2746")
                        _ReportData.tnIgnorezeroTransaction = (chkIgnoreTransaction.IsChecked.GetValueOrDefault() && chkIgnoreTransaction.IsChecked.HasValue) ? 1 : 0;
                    }
                    if (_ReportData.COPTION == "brAsianCERCF1279")
                    {
                        _ReportData.dNCLTransactionDate = Convert.ToDateTime(dtxtNCLTrandate.DateTime.ToString("dd/MM/yyyy"));
                    }
                    // In this branch, the option-specific fields are copied before validation. A
                    // failure only re-enables the controls, with no ShowValidationError call.
                    if (IsValid() == true)
                    {
                        IsLoading = true;
                        myFlipper.StartTimer();
                        // These three options go to getBTSTDetails after also sending the ad-hoc
                        // margin flag. Every other option in this group goes to
                        // ExportClientAsianFiles.
                        if (_ReportData.COPTION == "brAsianCERCF1408" || _ReportData.COPTION == "brOmnesys2730" || _ReportData.COPTION == "brOmnesys2746")
                        {
                            _ReportData.tnUnrecoamountinadhoc = (chkAdhocMar.IsChecked.GetValueOrDefault() && chkAdhocMar.IsChecked.HasValue) ? 1 : 0;
                            if(_ReportData.COPTION == "brOmnesys2746")
                                _ReportData.tnOnlyActiveclients = (chkactive.IsChecked.GetValueOrDefault() && chkactive.IsChecked.HasValue) ? 1 : 0;
                            loService.getBTSTDetailsCompleted += loService_getBTSTDetailsCompleted;
                            loService.getBTSTDetailsAsync(_ReportData);
                        }
                        else
                        {
                            loService.ExportClientAsianFilesCompleted += loService_ExportClientAsianFilesCompleted;
                            loService.ExportClientAsianFilesAsync(_ReportData);
                        }
                    }
                    else
                    {
                        EnableDisable(true);
                        EnableDisableButtons(true);
                    }
                }
                else
                {
                    // Fallback for all other options: it calls getFTDelMastExport without IsValid.
                    // The call passes its values as positional arguments, so their order must
                    // match the service signature.
                    string tcVersion = cboVersionControl.Text;
                    int tnModifiedRecords = (cboSeleCrit.Text.Contains("Only Modified")) ? 1 : 0;
                    int tnFilterCode = (cboSeleCrit.Text.Contains("Code Filter")) ? 1 : 0;
                    myFlipper.StartTimer();
                    IsLoading = true;
                    int tnFileDownload = (cboSeleCrit.Text.Contains("Only File Download")) ? 1 : 0;
                    loService.getFTDelMastExportCompleted += loService_getFTDelMastExportCompleted;
                    // The last phrase-based flags are computed inline here. lcFirmstring goes out
                    // as the trimmed comma list.
                    loService.getFTDelMastExportAsync(ltnEntireClient, tcStartclientcode, tnIgnoreinternetClients, lnEntireDate, ldtUPdtStartDate, ldtUpdtFnlUpdt, tcFilepath,
                                                   tcFilename, NullDate, ltnActiveClientSelection, tnEntireDealer, tcExportcriteria, lcFirmstring, UseCtclsBranchasDealer,
                                                   (cboSeleCrit.Text.Contains("Ignore Provider")) ? 1 : 0, (cboSeleCrit.Text.Contains("Map All Clients to H.O.")) ? 1 : 0,
                                                   _ReportData.COPTION, tnFileDownload, tcVersion, tnModifiedRecords, tnFilterCode);
                }
            }
            catch (Exception Ex)
            {
                // Undoes the loading state and the disabled controls that an earlier step may have
                // set, then writes the message, stack trace and method name to the error log.
                IsLoading = false;
                this.EnableDisable(true);
                this.EnableDisableButtons(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks only sections that are on screen. A null (indeterminate) entire-firm box does not
        /// trigger the firm message. The exchange rule applies only when both the group and its
        /// checkbox are visible and nEntireExchange is 0.
        /// </summary>
        private bool IsValid()
        {
            
            if(lytgFirmnumber.Visibility ==Visibility.Visible)
            {
                if(nchkEntireFirmnumber.IsChecked==false && ccboFirmnumber.SelectedItems.Count==0)
                {
                    AppControls.MessageHelper.Show("Select at least one firm");
                            return false;
                }
            }
            if (lgExchange.Visibility == System.Windows.Visibility.Visible && (chkEntireExchange.Visibility == System.Windows.Visibility.Visible) && _ReportData.nEntireExchange == 0)
            {
                if (cboEntireExchange.SelectedItems.Count == 0)
                {
                    AppControls.MessageHelper.Show("Select at least one exchange");
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Saves the export's zip to the file the user picks, as the class's other download paths
        /// do with objSFD. No file of the source holds this member.
        /// </summary>
        private void SaveFileDialogToSaveFileStream(byte[] lcZipStream, string lcFileName)
        {
            // A new dialog is created on each call, offering .zip and suggesting lcFileName.
            objSFD = new SaveFileDialog();
            objSFD.DefaultExt = "*.zip";
            objSFD.Filter = "All files (*.Zip)|*.Zip";
            objSFD.DefaultFileName = lcFileName;
            objSFD.FilterIndex = 1;
            // ShowDialog returns a nullable bool; only an explicit true writes the file, so
            // cancelling does nothing.
            if (objSFD.ShowDialog() == true)
            {
                // Writes the whole byte array to the chosen file. Closing the writer also closes
                // the stream that OpenFile returned.
                BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                writer.Write(lcZipStream);
                writer.Close();
                // Shown only after the write and close have completed.
                MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
            }
        }
    }
}
