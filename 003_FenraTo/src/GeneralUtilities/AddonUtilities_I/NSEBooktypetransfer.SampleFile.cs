/*
 * Picks which sample import file, and which delimiter, to request from the addon service for the
 * current menu option (OptionName), then fills the shortcut-key help rows and the column layout of
 * gridTrade for the same screen. CommandSampleFile works in two passes over OptionName. The first
 * sets the file type and format, sometimes using a segment or exchange combo. The second handles
 * options that need a prompt, a history log entry or an exchange check, and sends the request.
 * Each request creates a new addon service client and stores it in mOptionHistory, and the result
 * arrives asynchronously.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Xml.Linq;
using FenraTo.AddonProxy;
using Model;


#pragma warning disable 1591

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    public partial class NSEBooktypetransfer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Builds the file type key (the lcFileTyp field) and format string (local), then starts
        /// one getSampleFilesAsync request. Returns false only when the Import CC Repledge
        /// Valuation option stops before sending a request.
        /// </summary>
        private bool CommandSampleFile()
        {
            // Starts empty on each call. Every branch below sets a format, except the UCC PAN
            // status option when no exchange branch matches, which sends an empty format.
            string lcFormatType = string.Empty;           
            if (string.IsNullOrWhiteSpace(this.lcFileTyp))
                lcFileTyp = (OptionName == "brAddonUtili1507") ? "ObreTroLienFile" : (OptionName == "brAddonUtili2503") ? "FATCAGuaPOAImport" : (OptionName == "brImpindfile2878") ? "exchcashmg13" : (OptionName == "brImpindfile2926") ? "QRReponse" : (OptionName == "brImpindfile2916") ? "DPpledgesecstockfile" : ((OptionName == "brImpindfile2902") ? "CCpledgesecstockfile" : "");
            // Runs on every call: each listed option name maps to its service file type key, and
            // any other option gets an empty string, which the branches below may replace.
            this.lcFileTyp = (OptionName == "brAddonUtili1507") ? "ObreTroLienFile" : (OptionName == "brAddonUtili2503") ? "FATCAGuaPOAImport" : (OptionName == "brImpindfile2818") ? "TokenMaster" : (OptionName == "brImpindfile2878") ? "exchcashmg13" : (OptionName == "brImpindfile2926") ? "QRReponse" : (OptionName == "brImpindfile2916") ? "DPpledgesecstockfile" : (OptionName == "brImpindfile2902") ? "CCpledgesecstockfile" : ((OptionName == "brImpindfile2961") ? "ExchangeUccPanStatusfile" : "");
            // Options in this chain keep the file type from the mapping above unless a branch sets
            // its own; any option not listed falls to Pipe Delimited.
            if (OptionName == "brImpindfile2878")
                lcFormatType = "Comma Seperated";
            else if (OptionName == "braddon32951")
            {
                // The eight segment checks are separate ifs, but the codes exclude each other, so
                // at most one applies. Segment text outside the list leaves the empty file type
                // from the mapping above.
                if (ccboSegmentRe.DisplayText == "CD") lcFileTyp = "EXRepledgeDetails_CD";
                if (ccboSegmentRe.DisplayText == "CM") lcFileTyp = "EXRepledgeDetails_CM";
                if (ccboSegmentRe.DisplayText == "CO") lcFileTyp = "EXRepledgeDetails_CO";
                if (ccboSegmentRe.DisplayText == "DT") lcFileTyp = "EXRepledgeDetails_DT";
                if (ccboSegmentRe.DisplayText == "FO") lcFileTyp = "EXRepledgeDetails_FO";
                if (ccboSegmentRe.DisplayText == "OFS") lcFileTyp = "EXRepledgeDetails_OFS";
                if (ccboSegmentRe.DisplayText == "SLB") lcFileTyp = "EXRepledgeDetails_SLB";
                if (ccboSegmentRe.DisplayText == "TPR") lcFileTyp = "EXRepledgeDetails_TPR";
                // The format is set even when no segment matched.
                lcFormatType = "Comma Seperated";
            }
            else if (OptionName == "brImpindfile2949")
            {
                lcFileTyp = "Import-Opening-Balance";
                lcFormatType = "Tilde Delimited";
            }
            else if (OptionName == "braddon33000")
            {
                lcFileTyp = "ImportCCShortAllocationResponse";
                lcFormatType = "Comma Seperated";
            }
            else if (OptionName == "braddon33002")
            {
                // Same segment-to-key pattern as the repledge option above, but read from
                // ccboSegment and producing Import CC Repledge Release keys.
                if (ccboSegment.DisplayText == "CD") lcFileTyp = "ImportCCRepledgeReleaseDetails_CD";
                if (ccboSegment.DisplayText == "CM") lcFileTyp = "ImportCCRepledgeReleaseDetails_CM";
                if (ccboSegment.DisplayText == "CO") lcFileTyp = "ImportCCRepledgeReleaseDetails_CO";
                if (ccboSegment.DisplayText == "DT") lcFileTyp = "ImportCCRepledgeReleaseDetails_DT";
                if (ccboSegment.DisplayText == "FO") lcFileTyp = "ImportCCRepledgeReleaseDetails_FO";
                if (ccboSegment.DisplayText == "OFS") lcFileTyp = "ImportCCRepledgeReleaseDetails_OFS";
                if (ccboSegment.DisplayText == "SLB") lcFileTyp = "ImportCCRepledgeReleaseDetails_SLB";
                if (ccboSegment.DisplayText == "TPR") lcFileTyp = "ImportCCRepledgeReleaseDetails_TPR";
                lcFormatType = "Comma Seperated";
            }
            else if (OptionName == "brImpindfile2961")
            {
                // NSE and BSE use pipe-delimited files, while NCDX and CALTATRA use
                // comma-separated ones. With no match, the file type stays
                // ExchangeUccPanStatusfile from the mapping above and the format stays empty.
                if (CboExchmg.SelectedItem == "NSE")
                {
                    lcFileTyp = "Import-Exchange-UCC-Pan-Status-NSE";
                    lcFormatType = "Pipe Delimited";
                }
                else if (CboExchmg.SelectedItem == "BSE")
                {
                    lcFileTyp = "Import-Exchange-UCC-Pan-Status-BSE";
                    lcFormatType = "Pipe Delimited";
                }
                else if (CboExchmg.SelectedItem == "NCDX")
                {
                    lcFileTyp = "Import-Exchange-UCC-Pan-Status-NCDX";
                    lcFormatType = "Comma Seperated";
                }
                else if (CboExchmg.SelectedItem == "CALTATRA")
                {
                    lcFileTyp = "Import-Exchange-UCC-Pan-Status-CALTATRA";
                    lcFormatType = "Comma Seperated";
                }
            }
            else if (OptionName == "brImpindfile2902" || OptionName == "brImpindfile2916")
            {
                // The two pledge options share this branch. 2902 gives the CC key, and any other
                // value reaching here (only 2916) gives the DP key.
                this.lcFileTyp = OptionName == "brImpindfile2902" ? "CC-Pledge-Security-Stocks" : "DP-Pledge-Security-Stocks";
                lcFormatType = "Comma Seperated";
            }
            else if (OptionName == "braddon32990")
            {
                // Any clearing text other than "BSE", including an empty box, requests the NSE
                // file.
                if (cboClear.Text == "BSE")
                {
                    lcFileTyp = "Update T+1 Scrip Flag BSE";
                    // The format text here differs from the "Comma Seperated" used elsewhere and
                    // is passed to the service as written.
                    lcFormatType = "Csv Comma seperated";
                }
                else
                {
                    lcFileTyp = "Update T+1 Scrip Flag NSE";
                    lcFormatType = "Csv Comma seperated";
                }
            }
            else if (OptionName == "brSEBIInspec2993")
            {
                lcFormatType = "Comma Seperated";
                lcFileTyp = "Segregation Allocation Response";
            }
            else if (OptionName == "brImpindfile2955")
            {
                lcFileTyp = "Six Attribute Reco File";
                lcFormatType = "Csv Pipe Delimited";
            }
            else if (OptionName == "brImpindfile2901")
            {
                // Uses Contains rather than equality, so any display text with "BSE" in it, such
                // as "BSE-FO", picks the BSE response file. All other text, including empty, picks
                // NSE.
                if (CboExch.DisplayText.Contains("BSE"))
                {
                    lcFileTyp = "BSE EP Response";
                    lcFormatType = "Pipe Delimited";
                }
                else
                {
                    lcFileTyp = "NSE EP Response";
                    lcFormatType = "Pipe Delimited";
                }
            }
            else
                lcFormatType = "Pipe Delimited";

            // This second chain runs after the first, so options handled here override the values
            // chosen above. Every branch in it ends with a sample request except where noted.
            if (OptionName == "braddon32950")
            {
                // Set before the prompt so both answers request a comma-separated file.
                lcFormatType = "Comma Seperated";
                // The user picks the exchange here. A result other than Yes or No sends no
                // request, and the method still returns true.
                var Exchangetype = MessageHelper.Show("Click YES to Show BSE Sample File or NO to Show NSE Sample File", "Show BSE / NSE Sample File", MsgBoxBtnType.YesNo);
                if (Exchangetype == ErrorWindow.Result.Yes)
                {
                    lcFileTyp = "CommonScripMaster-BSE-File";
                    // A fresh client is created for each request and replaces the previous one
                    // held in mOptionHistory.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFormatType, this,null);
                }
                else if (Exchangetype == ErrorWindow.Result.No)
                {
                    lcFileTyp = "CommonScripMaster-NSE-File";
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFormatType, this,null);
                }
            }

            else if (OptionName == "braddon32989")
            {
                // These values override the first chain's default for this option before the
                // request is sent.
                lcFileTyp = "POA Margin Shortfall";
                lcFormatType = "Pipe Delimited";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFormatType, this,null);
            }
            else if (OptionName == "braddonpart21783")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Logs the sample-file click under "General Utilities" with option id 21783. A
                // second client is then created for the sample request itself.
                mOptionHistory.OptionHistoryAsync("General Utilities", "Addon Utilies II - Strike Price Modification - Sample File Clicked", 21783, null);
                lcFileTyp = "Strike-Price-Modification";
                lcFormatType = "Xls Tab Delimited";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFormatType, this,null);
            }
            else if (OptionName == "braddon32986")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Same logging step as above, with option id 32986.
                mOptionHistory.OptionHistoryAsync("General Utilities", "Addon Utilies III - Company Bond Scrips - Sample File Clicked", 32986, null);
                lcFileTyp = "Company-Bond-Scrips";
                lcFormatType = "Comma Seperated";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFormatType, this,null);
            }
            else if (OptionName == "braddon32987")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The click is logged before the exchange check, so it is recorded even when the
                // method then returns false.
                mOptionHistory.OptionHistoryAsync("General Utilities", "Addon Utilies III - Import CC Repledge Valuation - Sample File Clicked", 32987, null);
                // Stops with false, after the user has been prompted, when the exchange combo
                // holds no ExchSpanMarginSC.
                if (!IsSpanExchangeSelected()) return false;
                string Exchange = (cbcExchange.SelectedItem as ExchSpanMarginSC).EXCHCODE.Trim().ToUpper();
                // OPERATION is trimmed and upper-cased, so an operation of " xc " becomes "XC" and
                // matches the N-XC branch below.
                string Exchsegment = (cbcExchange.SelectedItem as ExchSpanMarginSC).OPERATION.Trim().ToUpper();             
                lcFormatType = "Comma Seperated";
                // Operations share files in pairs: N and XC use one key, B and FX another, while M
                // and X each have their own.
                if (Exchsegment == "N" || Exchsegment == "XC")
                {
                    lcFileTyp = "Import-CC-Repledge-Valuation-N-XC";
                }
                else if (Exchsegment == "B" || Exchsegment == "FX")
                {
                    lcFileTyp = "Import-CC-Repledge-Valuation-B-FX";
                }
                else if (Exchsegment == "M")
                {
                    lcFileTyp = "Import-CC-Repledge-Valuation-M";
                }
                else if (Exchsegment == "X")
                {
                    lcFileTyp = "Import-CC-Repledge-Valuation-X";
                }
                else
                {
                    // Unmapped operations stop here without a server call. This path also
                    // returns false.
                    MessageHelper.Show("Sample File Not Available for This Exchange Operation", "Sample File Problem");
                    // Returns before any sample request, after the history entry was already sent.
                    return false;
                }
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFormatType, this,null);
            }
            else
            {
                // Options from the first chain reach this request with whatever file type and
                // delimiter were set above, even when the file type is empty.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Covers all options not handled in this chain, so most requests go out from here.
                mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFormatType, this,null);
            }            

            // True only means no exchange check stopped the request. The sample arrives later
            // through the async callback, so a request may still fail.
            return true;
        }

        /// <summary>
        /// Returns false, after asking the user to select one, when no ExchSpanMarginSC exchange
        /// is selected.
        /// </summary>
        private bool IsSpanExchangeSelected()
        {
            // A null selection or an item of another type fails this test.
            if (cbcExchange.SelectedItem is ExchSpanMarginSC) return true;
            MessageHelper.Show("Please Select Exchange");
            return false;
        }

        /// <summary>
        /// Only raises the ShowShortcutKeyInfo flag. The rows themselves are supplied by
        /// ShortCutBind through ShortcutKeyInfo.FillGrid.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }


        /// <summary>
        /// Each matched option adds one row: action label, key combination, description and a code
        /// in STr4. That row goes to ShortcutKeyInfo. An option that matches no branch makes no
        /// FillGrid call.
        /// </summary>
        private void ShortCutBind()
        {
            // A new list is built on each call, so rows from earlier calls are not carried into
            // it.
            List<tbllds> list = new List<tbllds>();
            // The four options share one row layout and differ only in the STr4 code chosen below.
            if (OptionName == "brAddonUtili1507" || OptionName == "brAddonUtili2503" || OptionName == "braddonpart21783" || OptionName== "braddon32740")
            {
                // brAddonUtili2503 gets FATCAPOAGURIMPORT, and the other options in this branch
                // get an updatephysicalflag code.
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Update Data", STr4 = OptionName == "braddon32740" ? "updatephysicalflag " : OptionName == "brAddonUtili2503" ? "FATCAPOAGURIMPORT" : "updatephysicalflag" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brSEBIInspec2641" || OptionName == "brSystemSupp2608")
            {
                // The only branch that passes false as FillGrid's second argument; every other
                // branch passes true.
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = OptionName == "brSystemSupp2608" ? "LICENSEACTIVATION" : "IMPORTBANKBALANCE" });
                ShortcutKeyInfo.FillGrid(list, false);
            }
            else if (OptionName == "brPersonalAd2778")
            {
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "BSESECTORALLOC" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brImpindfile2878")
            {
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "NSECASHVARMG13" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brImpindfile2926")
            {
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPQRRESPONSE" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "braddon33000")
            {
                // This option's row carries an empty STr4 code.
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "braddon33002")
            {
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPCCREPLEDGEDTLS" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brImpindfile2916")
            {
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPDPPLEDGESECSTOCK" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brImpindfile2902")
            {
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPCCPLEDGESECSTOCK" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brPersonalAd2877")
            {
                list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPBSE52WEEKHIGHLOW" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "braddon32951")
            {
                list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPEXREPLEDGEDTLS" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brSEBIInspec2993")
            {
                list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "SEGALLOCATERESPONSE" });
                ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brAddonUtili1135" || OptionName == "brAddonUtili2438" || OptionName == "brImpindfile2818" || OptionName == "braddon32807" || OptionName == "brImpindfile2901" || OptionName == "braddon32989" || OptionName == "braddon32987")
            {
                if (OptionName == "brAddonUtili1135")
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "TRANSFERSCRIPSBOOKTYPE" });
                else if (OptionName == "brAddonUtili2438" || OptionName == "braddon32986")
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "NSEBKTYPETRF" });
                else if (OptionName == "brImpindfile2818")
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPORTTOKENMAST" });
                else if (OptionName == "braddon32807")
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "CLEARCORPSCRIPUPDATE" });
                else if (OptionName == "brImpindfile2901")
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "EXCHEPRESPONSEIMP" });
                else if (OptionName == "braddon32989")
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPPOAMARSHORTFALL" });
                else if (OptionName == "braddon32987")
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPCCREPLEDGEVALUATION" });

                else
                    list.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
                 // One FillGrid call serves every import option in this group.
                 ShortcutKeyInfo.FillGrid(list, true);
            }
            else if (OptionName == "brImpindfile2961")
            {
                // STr4 is a single space for this option rather than a code.
                list.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = " " });
                ShortcutKeyInfo.FillGrid(list, true);
            }
        }

        #region Grid Column Generator Function
        /// <summary>
        /// Sets six pipe-separated strings: headers, widths, field names, visibility, data types
        /// and summary flags. Entries at the same position describe one column. The strings are
        /// then passed with gridTrade to grdcolumnGenerate.Generate.
        /// </summary>
        private void GridcolumnGenerator1()
        {
            if (OptionName == "brImpindfile2955")
            {
                // The Six Attribute Reco option gets a two-column layout, client code and a wide
                // remark column. Both are visible character columns with no summary.
                lcFieldHeader = "Client Code|Remark";
                lcColumnWidth = "90|500";
                lcFieldName = "clientcode|cComment";
                lcColumnVisible = "Y|Y";
                lcDataType = "C|C";
                lcColumnSummary = "N|N";
            }
            else
            {
                // The trade layout clears gridTrade's existing columns before the new ones are
                // generated.
                gridTrade.Columns.Clear();
                // Example of the position rule: the 12th header, Trade Price, pairs with field
                // NTRADEPRICE, width 90, visible flag Y and data type N2. Adding or removing a
                // column means editing all six strings at the same position.
                lcFieldHeader = "Trade No|Trade Date|Trade Time|Symbol|Series|Sec Code|Sec Tp|Buy TmCode|Buy Dealer|Sell TmCode|Sell Dealer|Trade Price|Trade Quantity|Buy OrderNo|Sell OrderNo|Byu Custodian|Sell Custodian|Buy Cust.Code|Sell Cust.Code|Buy Client Account|Sell Client Account|ISIN Code|Market Flag|ND Flag|Sell CF Flag|Trade Auction No|Trade Auction Type|Trade Buy CNC|Trade Sell CNC|Trade BOCP|Trade Sell CP|Tarde BOCS|Trade Sell CS";
                lcColumnWidth = "90|90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                lcFieldName = "CTRADENO|CTRADEDATE|CTRADETIME|CSYMBOL|CSERIES|CSECCODE|CSECTP|CBUYTMCODE|CBUYDEALER|CSELLTMCODE|CSELLDEALER|NTRADEPRICE|NTRADEQUANTITY|CBUYORDERNO|CSELLORDERNO|CBUYCUSTODIAN|CSELLCUSTODIAN|CBUYCUSCODE|CSELLCUSCODE|CBUYCLIENTACCOUNT|CSELLCLIENTACCOUNT|CISINCODE|CMARKETFLAG|CNDFLAG|CSELLCFFLAG|NTRADEAUCTIONNO|NTRADEAUCTIONTYPE|NTRADEBUYCNC|NTRADESELLCNC|CTRADEBOCP|CTRADESELLCP|CTRADEBOCS|CTRADESELLCS";
                // Sec Code, Sec Tp (6th and 7th) and the Market Flag, ND Flag and Sell CF Flag
                // columns (23rd to 25th) are hidden. All 33 header positions have a visibility
                // entry.
                lcColumnVisible = "Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";
                // N2 marks only Trade Price. Plain N marks the quantity and the four auction and
                // CNC numeric fields, and every other column is C.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N|N|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            // Runs for both layouts with whichever six strings were set above.
            grdcolumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, gridTrade, "", false, "", "");
        }
        #endregion
    }
}
