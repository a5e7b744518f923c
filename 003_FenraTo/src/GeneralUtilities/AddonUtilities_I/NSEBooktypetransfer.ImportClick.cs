/*
 * Reads the OptionName string to build grid column layouts and to start asynchronous imports of
 * the selected files through service proxies. GridColumnGenerator fills six pipe-separated layout
 * strings for an option and passes them to grdcolumnGenerate.Generate, which targets gridObreTro
 * or, for one option, gribsesecalloc. ImportClick checks the chosen file and the form inputs,
 * creates a proxy client, subscribes a completion handler and fires one async call. Several
 * options return right after their call; the rest fall through to a shared setup that shows the
 * loading panel and disables the form. The completion handlers shown detach themselves and clear
 * IsLoading, then either report a message or bind the decoded result lists to the grids.
 */
namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using AppControls;

    public partial class NSEBooktypetransfer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Options are matched by exact, case-sensitive string equality. Any exception, including
        /// one thrown by Generate, is written to the error log and swallowed, so the caller gets no
        /// signal and gridObreTro may stay empty after the clear.
        /// </summary>
        private void GridColumnGenerator(string OptionName)
        {
            try
            {
                // Only gridObreTro is cleared here, including for the option that builds its
                // columns on gribsesecalloc. An option that matches none of the branches below
                // keeps whatever lc strings were set last.
                gridObreTro.Columns.Clear();
                // Each branch sets header text, width, field name, visibility, data-type code and
                // summary strings, each separated by "|". Generate receives all six together.
                if (OptionName == "brAddonUtili1507")
                {
                    lcFieldHeader = "Client Code|Client Name|Trace Number|Amt.Credited|Order Number|Remark";
                    lcColumnWidth = "90|250|80|85|100|450";
                    lcFieldName = "ClientCode|ClientName|NTraceNumber|NAmtCredited|COrderNumber|CRemark";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|N|N|C|C";
                    lcColumnSummary = "N|N|N|N|N|N";
                }
                else if (OptionName == "brPersonalAd2778")
                {
                    lcFieldHeader = "Scrip Code|Scrip Name|Bse Scrip Code|Nse Symbol|Sector Name|Bse Sector Name";
                    lcColumnWidth = "100|155|100|95|155|155";
                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|CBSESCRIPCODE|CNSESYMBOL|CSECTORNAME|CBSESECTORNAME";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|C|C|C";
                    lcColumnSummary = "N|N|N|N|N|N";
                }
                else if (OptionName == "brImpindfile2926")
                {
                    lcFieldHeader = "Invoice Number|QR Code|IRN Number|IRN Date";
                    lcColumnWidth = "100|200|150|95";
                    lcFieldName = "NINVOICENUMBER|CQRCODE|CIRDNUMBER|DIRNDATE";
                    lcColumnVisible = "Y|Y|Y|Y";
                    lcDataType = "N|C|C|D";
                    lcColumnSummary = "N|N|N|N";
                }
                else if (OptionName == "brImpindfile2961")
                {
                    lcFieldHeader = "Client|Pan Status|Create Date|Segment";
                    lcColumnWidth = "200|300|150|95";
                    lcFieldName = "ClientCode|lcpanstatus|dcreatedate|lcsegment";
                    lcColumnVisible = "Y|Y|Y|Y";
                    lcDataType = "C|C|D|C";
                    lcColumnSummary = "N|N|N|N";
                }

                else if (OptionName == "braddon33000" || OptionName == "braddon32987")
                {
                    // braddon33000 and braddon32987 share this layout, which has a single entry in
                    // each string.
                    lcFieldHeader = "Client Code";
                    lcColumnWidth = "200";
                    lcFieldName = "ClientCode";
                    lcColumnVisible = "Y";
                    lcDataType = "C";
                    lcColumnSummary = "N";
                }
                else if (OptionName == "brImpindfile2901")
                {
                    lcFieldHeader = "Exch Code|Client Code|Client Name|Branch Code|Term Code|Scrip Code|Scrip Name|Symbol|Series|Settlement No|Qty|Avg Value|Total Amt";
                    lcColumnWidth = "100|100|155|100|100|100|150|100|85|100|100|100|100|100";
                    lcFieldName = "CEXCHANGE|ClientCode|ClientName|CBRANCHCODE|CTERMCODE|CSCRIPCODE|CSCRIPNAME|CSYMBOL|CSERIES|NSETTLEMENTNO|NQTY|NAVGVALUE|NTOTALAMT";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|C|C|C|C|C|C|N|N2|N2|N2";
                    // The flags line up by position with the headers. The 11th and 13th entries
                    // are "Y", which match Qty and Total Amt.
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|N|Y";
                }
                else if (OptionName == "brImpindfile2902")
                {
                    lcFieldHeader = "Client Code|Scrip Code|Pledgee DP ID|Pledgee DP Code|ISIN Code|Depository|Transaction dt|Pledge Qty";
                    lcColumnWidth = "90|100|100|100|100|85|100|100";
                    lcFieldName = "ClientCode|CSCRIPCODE|CDPID|CDPCODE|CISINCODE|CDEPOSITORY|DDTOFTRAN|NPLEDGEQUANTITY";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|C|C|C|D|N2";
                    lcColumnSummary = "N|N|N|N|N|N|N|Y";
                }
                else if (OptionName == "brImpindfile2916")
                {
                    lcFieldHeader = "Holding Date|Depository|Unique DP No.|Term Code|CM Code|ISIN Code|Dp Code|Dp Id|Pledgee Dp Code|Pledgee Dp Id|Pledge Qty|Repledge Qty|Return Qty|Invoked Qty|ReInvoked Qty|CurPledge Qty";
                    lcColumnWidth = "80|60|180|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcFieldName = "DHOLDINGDATE|CNSDLCDSL|NUNIQUEDPNUMBER|CTERMINALCODE|CCMCODE|CISINCODE|CDPCODE|CDPID|CPLEDGEEDPCODE|CPLEDGEEDPID|NPLEDGEQTY|NREPLEDGEQTY|NRETURNQTY|NINVOKEDQTY|NREINVOKEDQTY|NCURPLEDGEQTY";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "D|C|N00|C|C|C|C|C|C|C|N3|N3|N3|N3|N3|N3";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "brAddonUtili1544")
                {
                    lcFieldHeader = "Symbol|Series|Settlement Type|Settlement|Quantity|Value|Auction Value|Auction Difference|Funds Rate|Rate|Message";
                    lcColumnWidth = "90|90|100|90|100|100|100|100|100|100|250";
                    lcFieldName = "CSYMBOL|CSERIES|CSETTTYPE|NVALLAN|NQUANTITY|NVALUE|NAUCVALUE|NAUCDIFF|NFUNDSRATE|NRATE|CMESSAGE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|N|N|N|N|N|N|N|C";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "braddonpart21783")
                {
                    lcFieldHeader = "Position Date|Filler1|Filler2|Clearing|Filler3|Clearing Code|Procl Trade|Terminal Code|Intstr.Type|Symbol|Expiry Date|Strike Price|Option Type|ExAdType|Ex.Buy Quantity|Ex.Buy Value|Ex.Sell Quantity|Ex.Sell Value|Adj.Buy Quantity|Adj.Buy Value|Adj.Sell Quantity|Adj.Sell Value|Adj.Factor|New Strike Price|New Market Rate";
                    lcColumnWidth = "90|50|50|80|50|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                    lcFieldName = "CPOSITIONDATE|CFILLER1|CFILLER2|CCLEARING|CFILLER3|CCLEARINGCODE|CPROCLTRADE|CTERMINALCODE|CINSTRUTYPE|CSYMBOL|CEXPIRYDATE|NSTRIKEPRICE|COPTIONTYPE|NEXADTYPE|NEXBUYQUANTITY|NEXBUYVALUE|NEXSELLQUANTITY|NEXSELLVALUE|NADJBUYQUANTITY|NADJBUYVALUE|NADJSELLQUANTITY|NADJSELLVALUE|NADJFACTOR|NNEWSTRIKEPRICE|NNEWMARKETRATE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "brAddonUtili1139")
                {
                    lcFieldHeader = "Member Code|Scrip Code|Scrip Name|Auction #|Notice #|Auction Date|Auction STT #|Auction TP|Auction Qty|Quantity|Close Qty|STD Rate|Auction Rt|Close Rt|Auc Comm|Debit|Credit|Flag|Filler 1|Filler 2|Filler 3|Filler 4|Client ID";
                    lcColumnWidth = "90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    lcFieldName = "NMEMBERCD|NSCRIPCODE|CSCRIPNAME|NAUCTIONNO|CNOTICENO|DAUCTIONDT|NAUCSTTNO|CAUCTIONTP|NAUCQTY|NQUANTITY|NCLOSEQTY|NSTDRATE|NAUCTIONRT|NCLOSERT|NAUCCOMM|NDEBIT|NCREDIT|CFLAG|NFILLER1|NFILLER2|NFILLER3|NFILLER4|CCLIENTID";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "N|C|C|N|C|D|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "brAddonUtili1135")
                {
                    lcFieldHeader = "Internal Code|Scrip Code|Scrip Name|Face Value|Market Lot|Market Type|Stkcode|Symbol|Series|Exchange|Booktype|Bookshort|Active|BookExist|Breakup|Brokshort";
                    lcColumnWidth = "100|80|150|80|80|80|80|100|80|80|80|80|80|80|80|80";
                    lcFieldName = "CINTERNALCODE|CSCRIPCODE|CSCRIPNAME|NFACEVALUE|NMARKLOT|CMARKETTYPE|CSTKCODE|CSYMBOL|CSERIES|CEXCHANGE|CBOOKTYPE|CBOOKSHORT|CACTIVE|NBOOKEXIST|NBREAKUP|CBROKSHORT";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|N|N|C|C|C|C|C|C|C|C|N|N|C";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "braddon32740")
                {
                    lcFieldHeader = "Scrip Code|Scrip Name|Expiry Date|Symbol|Multiplier|Physical Flag|Status";
                    lcColumnWidth = "100|200|100|100|100|100|100";
                    lcFieldName = "cScripcode|cScripname|dexpirydate|cSymbol|MULTIPLIER|CPHYSICAL|cStatus";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|D|C|N0|C|C";
                    lcColumnSummary = "N|N|N|N|N|N|N";
                }
                else if (OptionName == "brImpindfile2955")
                {
                    lcFieldHeader = "Segment|Code|Name|PAN No.|Ucc Pan No.|Category|Mobile|Ucc Mobile|Email|Ucc Email|Address|Ucc Address|Pin Code|Ucc Pin Code|Gross Annual Range|Ucc Gross Range|Status|CLT Status|Ucc Client Status|TEL ISD|Ucc Tel ISD|TEL STD|Ucc Tel STD|Tel Office|Ucc Tel Office|CP Code|Ucc CP Code|CP Name|Ucc CP Name|CP PAN|Ucc CP PAN|CP EMAIL|Ucc CP Email|CP STD|Ucc CP STD|CP ISD|Ucc CP ISD|CP Tel|Ucc CP Tel|CP Mob|Ucc CP Mob|CP Address|Ucc CP Address|CP ADD CITY|Ucc Address City|CP ADD STATE|Ucc CP Add State |CP ADD STATE Oth|CP Add State Oth|CP ADD COUNTRY|Ucc CP Add Country|CP ADD PIN|Ucc CP Pin|Create Date|Ucc Create Date|Comments";
                    lcColumnWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|250";
                    lcFieldName = "Csegment|clientcode|cName|cPannumber|cUCCPanno|Ucccategory|CMobile|CUccMobile|cEmail|cUccEmail|cAddress|CUccAddress|nPincode|nUccPincode|nGrossRange|nUccGrossRange|cCleintStatus|cCleintStatus|cUccCleintStatus|nTelIsd|nUccTelIsd|cTelStd|cUccTelStd|cTelOfc|cUccTelOfc|cCpCode|cCpUccCode|cCpName|cCpUccName|cCpPan|cCpUccPan|cCpEmail|cCpUccEmail|cCpStdcode|cCpUccStdcode|cCpisdcode|cCpUccisdcode|cCpUTel1|cCpUccTel1|cCpMobile|cCpUccMobile|cCpAddress|cCpUccAddress|cCpCity|cCpUccCity|cCpSate|cCpUccSate|cCpStateother|cCpUccStateother|cCpCountry|cCpUccCountry|nCpPincode|nCpUccPincode|dCreateDate|dCreateDate|cComment";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                // The scrip option shows its results in gribsesecalloc. Every other option uses
                // gridObreTro.
                if (OptionName == "brPersonalAd2778")
                {
                    grdcolumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, gribsesecalloc, "");
                }
                else
                {
                    grdcolumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, gridObreTro, "");
                }
            }
            catch (Exception ex)
            {
                // The method name comes from reflection. Nothing is rethrown, so a layout failure
                // only shows up in the log.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region tranfers
        /// <summary>
        /// Starts the import for the current OptionName. The order of the checks matters: the
        /// segregation upload and the no-file lien fetch come before the generic "select a file"
        /// guard because neither needs lcNseTranferfile. Options that return early skip the shared
        /// setup below. Those are the segregation upload, the no-file lien fetch, braddon32990 and
        /// any failed validation.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                // This local is 1 when the clearing combo reads exactly "NSCCL" and 2 otherwise.
                // It hides the field of the same name. The lien calls use this local, while the
                // generic transfer call uses this.tnCorporateaction.
                int tnCorporateaction = (cboClear.Text == "NSCCL" ? 1 : 2);
                string tcExchCode, tcExchOperation, tcParty, tnAssetClass, lcFileName;
                DateTime ltSetttlementDate;
                string tcexchange;

                // This option uploads lcSegresponsefile with the CC lookup text and dtTransDate1.
                // It returns before any file check, and only the completion handler clears
                // IsLoading again.
                if (OptionName == "brSEBIInspec2993")
                {
                    IsLoading = true;
                    loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                    loUtilitySrv.importSegregationalloresponseCompleted += new EventHandler<FenraTo.UtilityServiceProxy.importSegregationalloresponseCompletedEventArgs>(loUtilitySrv_importSegregationalloresponseCompleted);
                    loUtilitySrv.importSegregationalloresponseAsync(CboCCLookup.Text, dtTransDate1.DateTime, lcSegresponsefile);
                    return;
                }
                // With no file chosen, these three options still call the lien service. They send
                // an empty file name and a blank DP id and code, along with dtTransDate and the
                // corporate-action value.
                if ((OptionName == "brImpindfile2901" || OptionName == "brImpindfile2902" || OptionName == "brImpindfile2916") && string.IsNullOrWhiteSpace(lcNseTranferfile))
                {
                    // For 2901 the checkbox replaces the clearing-based value: checked gives 1,
                    // while unchecked or indeterminate gives 0.
                    if (OptionName == "brImpindfile2901")
                        tnCorporateaction = (chkcorpact.IsChecked.GetValueOrDefault() && chkcorpact.IsChecked.HasValue ? 1 : 0);
                    IsLoading = true;
                    loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                    loUtilitySrv.GetObreTroLienDetailsCompleted += new EventHandler<FenraTo.UtilityServiceProxy.GetObreTroLienDetailsCompletedEventArgs>(lodata_GetObreTroLienDetailsCompleted);
                    loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, dtTransDate.DateTime, "", "", tnCorporateaction);
                    return;
                }
                // After this guard, options other than 2941 reach the code below only with a
                // non-blank lcNseTranferfile. 2941 is left out because it accepts any one of three
                // files.
                if (string.IsNullOrWhiteSpace(lcNseTranferfile) && OptionName != "brImpindfile2941" && OptionName != "brSEBIInspec2993")
                {
                    // The start button is re-enabled so the user can pick a file and start again.
                    MessageHelper.Show("Please Select file to Import");
                    btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
                    return;
                }
                if (OptionName == "brImpindfile2941")
                {
                    // At least one of the NSE, BSE XML or CSV paths must be set. Any blank ones
                    // are still sent as they are.
                    if (string.IsNullOrWhiteSpace(lcNseTranferfile) && string.IsNullOrWhiteSpace(lcBSExmlFile) && string.IsNullOrWhiteSpace(lcCSVxmlFile))
                    {
                        MessageHelper.Show("Please Select file to Import");
                        btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
                        return;
                    }
                    proxyday = ServiceFactory.CreateDayToDayClient();
                    proxyday.getPoatoMarginPledgeCompleted += new EventHandler<FenraTo.DayToDayProxy.getPoatoMarginPledgeCompletedEventArgs>(proxyday_getPoatoMarginPledgeCompleted);
                    // No return follows this call, so control falls into the shared setup below,
                    // which shows the loading panel and disables the form. The file branch there
                    // excludes this option, so no second request goes out. IsLoading is never set
                    // for this option.
                    proxyday.getPoatoMarginPledgeAsync(DateTime.Today, String.Empty, lcNseTranferfile, DateTime.Today, lcBSExmlFile, lcCSVxmlFile, 0, "brImpindfile2941", "");
                }
                if (OptionName == "braddon32990")
                {
                    if (string.IsNullOrWhiteSpace(lcNseTranferfile))
                    {
                        MessageHelper.Show("Please Select file to Import");
                        btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
                        return;
                    }
                    IsLoading = true;
                    loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                    loUtilitySrv.TransferNseBooktypeCompleted += new EventHandler<FenraTo.UtilityServiceProxy.TransferNseBooktypeCompletedEventArgs>(lodata_TransferNseBooktypeCompleted);
                    // Sends the clearing combo text as the exchange, a corporate action of 0 and
                    // DateTime.Now as the date. It then returns before the shared setup.
                    loUtilitySrv.TransferNseBooktypeAsync(lcNseTranferfile, cboClear.Text, "", 0, OptionName, "", DateTime.Now, "");
                    return;

                }

                // Both options need a file and a CC code. As with 2941, no return follows the
                // call, so the shared setup still runs and the file branch below skips them.
                if (OptionName == "braddon33000" || OptionName == "braddon33002")
                {
                    if (string.IsNullOrWhiteSpace(lcNseTranferfile))
                    {
                        MessageHelper.Show("Please Select file to Import");
                        btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
                        return;
                    }
                    if (string.IsNullOrWhiteSpace(ccboCode.Text))
                    {
                        MessageHelper.Show("Please Select CC Code");
                        btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
                        return;
                    }
                    IsLoading = true;
                    loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                    loUtilitySrv.TransferNseBooktypeCompleted += new EventHandler<FenraTo.UtilityServiceProxy.TransferNseBooktypeCompletedEventArgs>(lodata_TransferNseBooktypeCompleted);
                    // The CC code and segment texts fill the exchange and operation arguments, and
                    // the date comes from dtTransDatemg.
                    loUtilitySrv.TransferNseBooktypeAsync(lcNseTranferfile, ccboCode.Text, ccboSegment.Text, 0, OptionName, "", dtTransDatemg.DateTime, "");

                }

                // Shared setup for every option that has not returned yet. It shows the loading
                // panel, disables the inputs and the start button, and resets the locals used by
                // the generic transfer call.
                StartLoadingPanel("Updating Data");
                EnableDisable(false);
                tcExchCode = string.Empty;
                tcExchOperation = string.Empty;
                tcParty = string.Empty;
                btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, false);
                tnAssetClass = string.Empty;
                lcFileName = string.Empty;
                // The settlement date defaults to the current time. Only 2878, 2901 and 2949
                // replace it below.
                ltSetttlementDate = DateTime.Now;
                tcexchange = string.Empty;

                // The generic transfer branch subscribes to this client. The pledge, 2961 and 2926
                // branches each create another client before subscribing.
                loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                lcFileName = lcNseTranferfile;
                // lcNseTranferfile is compared only with String.Empty here. For most options the
                // earlier guard has already rejected blank names.
                if (lcFileName != String.Empty)
                {
                    if (OptionName != "brImpindfile2941" && OptionName != "braddon33000" && OptionName != "braddon33002")
                    {
                        // These CboExch-based values are defaults for the generic transfer call.
                        // Branches further down may overwrite them.
                        tcexchange = CboExch.DisplayText;
                        // The field is set only when the box is checked. Nothing in this method
                        // sets it back to 0, so an unchecked box leaves its earlier value.
                        if (chkcorpact.IsChecked.GetValueOrDefault() && chkcorpact.IsChecked.HasValue) this.tnCorporateaction = 1;
                        // The first character of the selected exchange value becomes the operation
                        // code. A null selection or an empty value throws here, and the catch
                        // below restores the form and logs the error.
                        this.tcExchOperation = CboExch.SelectedItemValue.ToString().Substring(0, 1);
                        // For 2818 the operation code is the selected ExchangeMaster's
                        // CSEGMENTPERMITTED instead of the first character.
                        if (OptionName == "brImpindfile2818") this.tcExchOperation = ((Model.ExchangeMaster)this.CboExch.SelectedItem).CSEGMENTPERMITTED;

                        // Pledge imports that have a file. 2902 requires a selected pledge DP row,
                        // while 2916 sends the depository combo text and a blank DP code.
                        if (OptionName == "brImpindfile2902" || OptionName == "brImpindfile2916")
                        {
                            if (OptionName != "brImpindfile2916")
                            {
                                // Only 2902 reaches this check, so 2916 proceeds even when no
                                // pledge row is selected.
                                if (this.lePledDpdetails.SelectedItem is null)
                                {
                                    // The loading state and the controls are restored before the
                                    // message is shown, so the user can retry after the return.
                                    IsLoading = false;
                                    EnableDisable(true);
                                    btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
                                    prgrBar.Visibility = System.Windows.Visibility.Collapsed;

                                    MessageHelper.Show("Pledge details does not exist");
                                    return;
                                }

                            }
                            // For 2916 lo may be null, but the conditional arguments below never
                            // read it for that option.
                            Model.PledgeDetails lo = this.lePledDpdetails.SelectedItem as Model.PledgeDetails;
                            loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                            loUtilitySrv.GetObreTroLienDetailsCompleted += new EventHandler<FenraTo.UtilityServiceProxy.GetObreTroLienDetailsCompletedEventArgs>(lodata_GetObreTroLienDetailsCompleted);
                            // The file name is passed along this time, unlike the no-file call
                            // above. The corporate action is still the clearing-based local.
                            loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, dtTransDate.DateTime, OptionName == "brImpindfile2916" ? cboDepo.Text : lo.CDPID, OptionName == "brImpindfile2916" ? "" : lo.CDPCODE, tnCorporateaction);
                        }
                        else if (OptionName == "brImpindfile2961")
                        {
                            // 2961 sends the CboExchmg text in the DP id slot and a single space
                            // as the DP code.
                            string tcexch = CboExchmg.DisplayText;
                            loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                            loUtilitySrv.GetObreTroLienDetailsCompleted += new EventHandler<FenraTo.UtilityServiceProxy.GetObreTroLienDetailsCompletedEventArgs>(lodata_GetObreTroLienDetailsCompleted);
                            loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, dtTransDate.DateTime, tcexch, " ", tnCorporateaction);
                        }
                        else if (OptionName == "brImpindfile2955")
                        {
                            // The grid is emptied and myFlipper started before the call.
                            // loqwry_getregofsecCompleted stops the timer and rebinds the grid
                            // when decoding succeeds.
                            IsLoading = true;
                            gridObreTro.ItemsSource = null;
                            myFlipper.StartTimer();

                            loqwry = ServiceFactory.CreateQuanevoDataClient();
                            loqwry.getregofsecCompleted += new EventHandler<FenraTo.QueryDataProxy.getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                            // Both date arguments are the current time. The exchange and segment
                            // come from the CboExch and CboSegment texts.
                            loqwry.getregofsecAsync(System.DateTime.Now, System.DateTime.Now, lcNseTranferfile, CboExch.Text, CboSegment.Text, 0, "", OptionName, 0, "");
                        }
                        else if (OptionName == "brImpindfile2926")
                        {
                            loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                            loUtilitySrv.BSENseScripcreationCompleted += new EventHandler<FenraTo.UtilityServiceProxy.BSENseScripcreationCompletedEventArgs>(loUtility_BSENseScripcreationCompleted);
                            // The contract flag travels as the string "true" or "false". It is
                            // "true" only when cboContract reads exactly "Contract".
                            loUtilitySrv.BSENseScripcreationAsync(lcNseTranferfile, cboContract.Text == "Contract" ? "true" : "false", OptionName, dtTransDatemg.DateTime, "N");

                        }
                        else
                        {
                            // Generic transfer path for every remaining option, including 2818,
                            // 2878, 2901, 2949 and braddon32986.
                            if (OptionName == "brImpindfile2878")
                            {
                                // When no book type is selected, the exchange and operation taken
                                // from CboExch above are kept.
                                if (this.leExchBookType.SelectedItem != null)
                                {
                                    this.tcExchOperation = ((Model.getSettlementMaster)this.leExchBookType.SelectedItem).OPERATION;
                                    tcexchange = ((Model.getSettlementMaster)this.leExchBookType.SelectedItem).EXCHCODE;

                                }

                                tcParty = "";
                                // Formatting the date to "dd-MMM-yyyy" and parsing it back drops
                                // the time of day, so the settlement date becomes midnight of the
                                // picked day.
                                ltSetttlementDate = DateTime.ParseExact(dtTransDate.DateTime.ToString("dd-MMM-yyyy"), "dd-MMM-yyyy", new System.Globalization.CultureInfo("en-GB", true));
                            }
                            if (OptionName == "brImpindfile2901")
                            {
                                tcexchange = CboExch.Text;
                                // Exchanges other than NSE and BSE keep the operation code taken
                                // from the first character of CboExch's value.
                                if (CboExch.Text == "NSE") this.tcExchOperation = "N"; else if (CboExch.Text == "BSE") this.tcExchOperation = "B";
                                tcParty = "";
                                ltSetttlementDate = DateTime.ParseExact(dtTransDate.DateTime.ToString("dd-MMM-yyyy"), "dd-MMM-yyyy", new System.Globalization.CultureInfo("en-GB", true));
                            }
                            if (OptionName == "brImpindfile2949")
                            {
                                // 2949 puts the from-client text into the exchange argument and
                                // takes its date from dtTransDatemg. tcParty stays empty from the
                                // setup.
                                tcexchange = ctxtFromClient.Text;
                                ltSetttlementDate = DateTime.ParseExact(dtTransDatemg.DateTime.ToString("dd-MMM-yyyy"), "dd-MMM-yyyy", new System.Globalization.CultureInfo("en-GB", true));
                            }

                            // The handler is attached to the client created before the file check,
                            // which no branch in this path replaces.
                            loUtilitySrv.TransferNseBooktypeCompleted += new EventHandler<FenraTo.UtilityServiceProxy.TransferNseBooktypeCompletedEventArgs>(lodata_TransferNseBooktypeCompleted);
                            // braddon32986 sends only the file, the option name and the setup's
                            // current time. Its exchange, operation and party are blank and its
                            // corporate action is 0.
                            if (OptionName == "braddon32986")
                                loUtilitySrv.TransferNseBooktypeAsync(lcNseTranferfile, "", "", 0, OptionName, "", ltSetttlementDate, "");
                            else
                                loUtilitySrv.TransferNseBooktypeAsync(lcNseTranferfile, tcexchange, this.tcExchOperation, this.tnCorporateaction, OptionName, tcParty, ltSetttlementDate, "");

                        }
                    }

                }
            }
            catch (Exception ex)
            {
                // Undoes the shared setup so the form can be used again. Only exceptions thrown
                // while starting a call land here; failures inside a finished call reach the
                // completion handlers instead.
                EnableDisable(true);
                btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region events

        /// <summary>
        /// Completion handler for the segregation response upload.
        /// </summary>
        private void loUtilitySrv_importSegregationalloresponseCompleted(object sender, FenraTo.UtilityServiceProxy.importSegregationalloresponseCompletedEventArgs e)
        {
            IsLoading = false;
            // Removing a freshly created delegate works because delegates compare equal when their
            // target and method match.
            loUtilitySrv.importSegregationalloresponseCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.importSegregationalloresponseCompletedEventArgs>(loUtilitySrv_importSegregationalloresponseCompleted);
            // When DeCompressor.ErrorHandle returns false, the handler ends without showing any
            // message of its own.
            if (!DeCompressor.ErrorHandle(e.Error))
                return;
            // A reply counts as success only when its first two characters are "99". A null or
            // one-character result takes the message branch. For example, "99 ok" shows the
            // success text, while "Bad file~" is shown as "Bad file".
            if (e.Result == null || e.Result.Length < 2 || e.Result.Substring(0, 2) != "99")
            {
                MessageHelper.Show((e.Result ?? "").Replace("~", ""), "Message");

            }
            else
            {
                MessageHelper.Show(e.UserState+" Uploaded Successfully", "Import");
            }
        }

        /// <summary>
        /// Completion handler for the 2955 call. It decodes two row lists, binds them, and
        /// re-enables buttons depending on their sizes.
        /// </summary>
        private void loqwry_getregofsecCompleted(object sender, FenraTo.QueryDataProxy.getregofsecCompletedEventArgs e)
        {
            loqwry.getregofsecCompleted -= new EventHandler<FenraTo.QueryDataProxy.getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
            IsLoading = false;

            // Both lists start empty on every completion, so a failed decode leaves them empty
            // instead of holding the previous run's rows.
            listregsec = new List<Model.dealerpsw>();
            listregsec1 = new List<Model.dealerpsw>();
            List<Model.ListContainer> OutputarrayofListContainer = new List<Model.ListContainer>();
            // On a call error or a result that cannot be decoded, only the start button is
            // re-enabled. The grid's loading panel and the flipper timer are left as they were.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out OutputarrayofListContainer))
                {
                    // Entry 4 of the decoded container feeds the main grid and entry 5 the failure
                    // rows, so the container must hold at least six entries.
                    listregsec = DeCompressor.Execute<List<Model.dealerpsw>>(OutputarrayofListContainer[4].ListItem);
                    listregsec1 = DeCompressor.Execute<List<Model.dealerpsw>>(OutputarrayofListContainer[5].ListItem);
                    // The failure tab is shown and its columns built only when there are failures.
                    // A run with none leaves the tab as it was.
                    if (listregsec1.Count > 0)
                    {
                        tbiTrade.Visibility = System.Windows.Visibility.Visible;
                        tbiTrade.Header = "Failure Records";
                        GridcolumnGenerator1();
                        gridTrade.ItemsSource = listregsec1;

                    }
                    // The main grid is rebound and its loading panel hidden on every successful
                    // decode, even when the list is empty.
                    gridObreTro.ItemsSource = listregsec;
                    gridObreTro.ShowLoadingPanel = false;
                    myFlipper.StopTimer();
                    // CSV export is enabled unless both lists have the same count. For example, 10
                    // and 3 turns it on, while 10 and 10, or 0 and 0, leaves it off.
                    if (!(listregsec.Count() == listregsec1.Count())) btnbasic.EnableButton(AppControls.ButtonType.BTN_FILECSV, true);
                    btnbasic.EnableButton(AppControls.ButtonType.CANCELIMPORT, true);
                    // CsvFileName keeps its earlier value when e.lcuccrecofile comes back blank.
                    if (!string.IsNullOrWhiteSpace(e.lcuccrecofile))
                        CsvFileName = e.lcuccrecofile;
                }

                else btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
            }
            else btnbasic.EnableButton(AppControls.ButtonType.STARTIMPORT, true);
        }
        #endregion


    }
}
