/*
 * Checks the import form, then starts one asynchronous import-service call chosen by OptionName,
 * and builds the result grid's columns for the same option. OkClick checks that the needed file
 * paths are filled. It then splits the exchange/book-type combo text, matches it against the
 * settlement list to get group name and operation, and parses the transaction date before
 * subscribing a completion handler and calling the matching Async method. Before each call,
 * IsLoading is set and inputs are disabled through EnableDisable(false); the completion handler
 * and OkClick's catch block turn them back on. GridColumnGenerator fills six parallel
 * pipe-separated column specs per option and hands them to SearchBox.Generate, while the upload
 * handlers pass upload results to a utility service or to the UploadedSuccessfully event.
 */
using System;
using AppControls;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using System.IO;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Messaging;
using Model;
using System.Reflection;
using DevExpress.Xpf.PrintingRoot;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Ribbon;
using System.Globalization;
using DevExpress.Office.Internal;
using System.Diagnostics;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors;
using DevExpress.Utils;

using FenraTo.ImportProxy;



namespace FenraTo.Import
{
    public partial class ImportHairCut : BaseControl
    {
        
        /// <summary>
        /// Returns nothing; its work is the shared fields it sets and the async call it starts.
        /// Validation failures show a message and return before any control is disabled, so the
        /// form stays editable.
        /// </summary>
        private void OkClick()
        {
            try
            {
                
                // These nine options need the primary file path in lcVarFile; a null, empty or
                // whitespace-only path counts as missing.
                if (OptionName == "brdemflconv997" || OptionName == "brdemflconv1151" || OptionName == "brdemflconv1960" || OptionName == "brAddonUtili1271" || OptionName == "brAddonUtili1410" || OptionName == "brps03gen1616" || OptionName == "brftmenu2563" || OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570")
                {
                    if (string.IsNullOrWhiteSpace(lcVarFile))
                    {
                        // The wording of the message depends on the option group; each group names
                        // the file it expects.
                        if (OptionName == "brps03gen1616")
                        {
                            MessageHelper.Show("PS04 File Name cannot be Left Empty");
                        }
                        else if (OptionName == "brftmenu2563" || OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570")
                        {
                            MessageHelper.Show("Bhav Copy File cannot be Left Empty");
                        }
                        else
                        {
                            MessageHelper.Show("Conversion File Name cannot be Left Empty");
                        }
                        return;
                    }
                }

                // Four options also need a second file in lcVarFile2, checked after the first so
                // the user sees one missing file at a time.
                if (OptionName == "brps03gen1616" || OptionName == "brftmenu2563" || OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570")
                {
                    if (lcVarFile2.Trim() == string.Empty)
                    {
                        if (OptionName == "brps03gen1616")
                        {
                            MessageHelper.Show("PS03 File Name cannot be Left Empty");
                        }
                        else
                        {
                            MessageHelper.Show("Ban Scrip File Name cannot be Left Empty");
                        }
                        return;
                    }
                }

                // tcFilename is set for every option and is the file argument most of the service
                // calls below receive.
                tcFilename = lcVarFile;
                // Five options skip the book-type block, so for them tcExchangecode,
                // tcBooktypecode, tnSettlement and tdTransactiondate keep whatever values they
                // already held unless their own branch sets them.
                if (OptionName != "brAddonUtili1410" && OptionName != "brAsianCERCF1281" && OptionName != "brftmenu2563" && OptionName != "brNOWFrontEn2571" && OptionName != "brOmnesys2570")
                {

                    // The combo text must hold at least three semicolon-separated parts,
                    // exchange;book type;settlement. For example "AB;CD;42" gives tcExchangecode
                    // "AB", tcBooktypecode "CD" and tnSettlement 42. Fewer parts or a non-numeric
                    // third part raise an exception that the catch below logs.
                    string[] _BookTypedetails = ((TextEdit)cboExchangeBooktype).Text.ToString().Split(';');
                    tcExchangecode = _BookTypedetails[0];
                    tcBooktypecode = _BookTypedetails[1];
                    // These derived values are cleared first, so a combination with no matching
                    // settlement row sends empty strings rather than values left from an earlier
                    // click.
                    tcBooktype = string.Empty;
                    tnSettlement = Convert.ToInt32(_BookTypedetails[2]);
                    tcExchangeOperation = string.Empty;
                    tcNsdlbooktype = string.Empty;
                    tcCdslbooktype = string.Empty;

                    // The combo's ItemsSource is read back as the settlement list; the lookup
                    // below matches against these rows.
                    List<Model.getSettlementMaster> lotempSett = ((LookUpEditBase)cboExchangeBooktype).ItemsSource as List<Model.getSettlementMaster>;

                    // Linear scan: a row matches only when exchange code, group code and VALLAN
                    // (compared as strings with tnSettlement) all agree. If several rows match,
                    // the last one's values win.
                    for (int i = 0; i <= lotempSett.Count - 1; i++)
                    {
                        if (lotempSett[i].EXCHCODE == tcExchangecode.ToString() && lotempSett[i].GROUPCODE == tcBooktypecode.ToString() && Convert.ToString(lotempSett[i].VALLAN) == tnSettlement.ToString())
                        {
                            tcBooktype = lotempSett[i].GROUPNAME;
                            tcExchangeOperation = lotempSett[i].OPERATION;

                            // The depository book types are filled only when _BookType is loaded
                            // and the option is not one of these three; again the last matching
                            // _BookType row wins.
                            if (_BookType != null && OptionName != "brps03gen1614" && OptionName != "brps03gen1616" && OptionName != "brAddonUtili1271")
                            {
                                for (int j = 0; j <= _BookType.Count - 1; j++)
                                {
                                    if (_BookType[j].Code == tcExchangecode.ToString() && _BookType[j].GroupCode == tcBooktypecode.ToString())
                                    {
                                        tcNsdlbooktype = _BookType[j].DEMPRINT;
                                        tcCdslbooktype = _BookType[j].CdslBook;
                                    }
                                }
                            }

                        }
                    }
                    // The display text is passed through Helper.year4Dig and must then match
                    // dd/MM/yyyy exactly. A mismatch throws FormatException, which ends OkClick
                    // through the catch.
                    tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(((TextEdit)dtxtTransactionDate).DisplayText.ToString()), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }

                // A new import client is created on each click, and the handler below is attached
                // to that instance.
                loWebSrv = ServiceFactory.CreateImportClient();
                // Both flags default to 0 and become 1 from chkDirectPayout, but which flag the
                // checkbox drives depends on the option.
                int lnExcludeclacom = 0;
                int tnDailyNseDiffPosn = 0;

                // Each branch follows the same order: mark loading, disable inputs, attach the
                // completion handler, then start the call. The handler must be attached before the
                // Async call so the result is not missed.
                if (OptionName == "brdemflconv997")
                {
                    string lcRCBlPath = string.Empty;
                    // For this option the depository combo text is sent as the BO id.
                    string tcBoid = ((TextEdit)ccboDepository).Text;

                    if (chkDirectPayout.IsChecked == true)
                    {
                        lnExcludeclacom = 1;
                    }

                    IsLoading = true;
                    EnableDisable(false);
                    
                    loWebSrv.getRCBDLConversionCompleted += new EventHandler<getRCBDLConversionCompletedEventArgs>(loWebSrv_getRCBDLConversionCompleted);                  
                    // The payout date is taken straight from the editor's DateTime rather than
                    // parsed from display text like the transaction date.
                    loWebSrv.getRCBDLConversionAsync(tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcBoid, tcExchangeOperation, lnExcludeclacom, tcNsdlbooktype, tcCdslbooktype, lcRCBlPath, dtxtPayoutDate.DateTime);
                }
                else if (OptionName == "brdemflconv1151")
                {
                    string lcRCBlPath = string.Empty;
                    string tcBoid = string.Empty;
                    // This option sends the conversion format text and an empty BO id, and it does
                    // not read chkDirectPayout, so lnExcludeclacom stays 0.
                    string tcFormat = ((TextEdit)ccboConvFile).Text;
                    IsLoading = true;
                    EnableDisable(false);
                    

                    loWebSrv.getNSEPrnFileCompleted += new EventHandler<getNSEPrnFileCompletedEventArgs>(loWebSrv_getNSEPrnFileCompleted);                    
                    loWebSrv.getNSEPrnFileAsync(tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcExchangeOperation, tcFormat, lnExcludeclacom, tcNsdlbooktype, tcCdslbooktype, lcRCBlPath, tcBoid, dtxtPayoutDate.DateTime);
                }                
                else if (OptionName == "brdemflconv1960")
                {
                    string lcRCBlPath = string.Empty;
                    string tcBoid = ((TextEdit)ccboDepository).Text;

                    if (chkDirectPayout.IsChecked == true)
                    {
                        lnExcludeclacom = 1;
                    }

                    IsLoading = true;
                    EnableDisable(false);
                   
                    loWebSrv.getARBDLConversionCompleted += new EventHandler<getARBDLConversionCompletedEventArgs>(loWebSrv_getARBDLConversionCompleted);
                    loWebSrv.getARBDLConversionAsync(tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdTransactiondate, tcBooktype, tcBoid, tcExchangeOperation, lnExcludeclacom, tcNsdlbooktype, tcCdslbooktype, lcRCBlPath, dtxtPayoutDate.DateTime);
                }
                else if (OptionName == "brAddonUtili1271")
                {
                    string lcRCBlPath = string.Empty;

                    if (chkDirectPayout.IsChecked == true)
                    {
                        // Here chkDirectPayout sets tnDailyNseDiffPosn instead of lnExcludeclacom.
                        tnDailyNseDiffPosn = 1;
                    }
                    IsLoading = true;
                    EnableDisable(false);
                    
                    // The STT checkbox becomes a 1/0 flag for the service.
                    int tnSTTCharge = (chkIgSTT.IsChecked == true) ? 1 : 0;
                    // This option sends the data download date instead of tdTransactiondate,
                    // parsed under the same strict dd/MM/yyyy rule.
                    DateTime tdDataDownloadDate = DateTime.ParseExact(Helper.year4Dig(((TextEdit)dtxtDataDownloadDate).DisplayText.ToString()), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    loWebSrv.getNSESqOffConversionCompleted += new EventHandler<getNSESqOffConversionCompletedEventArgs>(loWebSrv_getNSESqOffConversionCompleted);
                    loWebSrv.getNSESqOffConversionAsync(tcFilename, tcExchangecode, tcBooktypecode, tnSettlement, tdDataDownloadDate, tcBooktype, tcExchangeOperation, tnDailyNseDiffPosn, tnSTTCharge, null);                    
                }

                else if (OptionName == "brAddonUtili1410")
                {
                    string lcRCBlPath = string.Empty;


                    // The purpose code comes from the selected purpose row's NCODE, converted to
                    // int. No selection leaves SelectedItem null, and the exception is logged by
                    // the catch.
                    int lnPurposeCode = Convert.ToInt32((((LookUpEditBase)lePurpose).SelectedItem as Model.Purposecode).NCODE);
                    tcSeries = (leSeries.SelectedItem as Model.getSeriesmaster).SERIESCODE;
                    tcBankcode = ((TextEdit)mylookupBankCode).Text;
                    tcExchange = ((TextEdit)ccboExchange).Text;
                    tcNarration1 = ctxtNarration1.Text;
                    tcNarration2 = ctxtNarration2.Text;
                    tcNarration3 = ctxtNarration3.Text;
                    tcNarration4 = ctxtNarration4.Text;
                    tcFiletype = ((TextEdit)cboFileType).Text;
                    // The file type text chooses tnAngleselection: "Now" gives 2, "DION" gives 3,
                    // and any other text, including empty, gives 1.
                    if (((TextEdit)cboFileType).Text == "Now")
                        tnAngleselection = 2;
                    else if (((TextEdit)cboFileType).Text == "DION")
                        tnAngleselection = 3;
                    else
                        tnAngleselection = 1;
                   

					IsLoading = true;
                    EnableDisable(false);
                    loWebSrv.getExtBankFileInterfaceCompleted += new EventHandler<getExtBankFileInterfaceCompletedEventArgs>(loWebSrv_getExtBankFileInterfaceCompleted);                    
                    // tnIgnoreThirdpartychq, tcBanktype, tnProductcode and tcMailFileName are sent
                    // with their current field values, which this method does not set. The
                    // account-number checkbox is sent as 1 or 0.
                    loWebSrv.getExtBankFileInterfaceAsync(tcFilename, tcSeries, tcBankcode, tcExchange, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tnAngleselection, tnIgnoreThirdpartychq, tcFiletype, tcBanktype, tnProductcode, lcRCBlPath, tcMailFileName, ((chkAcNo.IsChecked == true) ? 1 : 0), lnPurposeCode);
                }

                else if (OptionName == "brAsianCERCF1281")
                {
                    string lcRCBlPath = string.Empty;
                    // Semicolons in the firm selection become commas, so "F1;F2" is sent as
                    // "F1,F2".
                    string tcFirmselection = ((TextEdit)cboFirmSelection).Text.Replace(";", ",");
                    int tnexchangemaster = 0;
                    string tcExchange = ((TextEdit)ccboExchange2).Text;																				 
					IsLoading = true;
                    
                    EnableDisable(false);


                    // This option skipped the book-type block, so this line is its only setting of
                    // tdTransactiondate, taken from the "stock upto" date editor.
                    tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(((TextEdit)dtxtBenStkUpto).DisplayText.ToString()), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (chkBenMastExchange.IsChecked == true) tnexchangemaster = 1;

                    loWebSrv.getBenInformationCompleted += new EventHandler<getBenInformationCompletedEventArgs>(loWebSrv_getBenInformationCompleted);                    
                    // tnAngleselection is sent as it currently stands. OptionName itself is passed
                    // so the service knows which screen called it.
                    loWebSrv.getBenInformationAsync(tdTransactiondate, tnAngleselection, lcRCBlPath, tnexchangemaster, tcFirmselection, OptionName, tcExchange);                        
                }

                else if (OptionName == "brps03gen1614")
                {
                    IsLoading = true;
                    EnableDisable(false);                    

                    loWebSrv.getArbitrageClientsCompleted += new EventHandler<getArbitrageClientsCompletedEventArgs>(loWebSrv_getArbitrageClientsCompleted);
                    // This option is not in either file-path check, so it reaches the service
                    // without a file test. It relies on the book-type fields parsed above.
                    loWebSrv.getArbitrageClientsAsync(tnAngleselection, tdTransactiondate, PrepareExchangeOption("Fosauda"), tcExchangecode, tcBooktypecode, tnSettlement);
                }
                else if (OptionName == "brps03gen1616")
                {
                    IsLoading = true;
                    EnableDisable(false);
                    int tnSimplyMergeFile = 0;
                    if (chkSimplyMergeFile.IsChecked == true)
                    {
                        tnSimplyMergeFile = 1;
                    }
                    // The second file path is stored in tcPS03Filename, and the call takes the
                    // merge flag, date, book-type fields, then the second and first paths.
                    tcPS03Filename = lcVarFile2;
                    loWebSrv.getClearingMembersCompleted += new EventHandler<getClearingMembersCompletedEventArgs>(loWebSrv_getClearingMembersCompleted);
                    loWebSrv.getClearingMembersAsync(tnSimplyMergeFile, tdTransactiondate, tcExchangecode, tcBooktypecode, tnSettlement, tcPS03Filename, tcFilename);
                }
                else if (OptionName == "brftmenu2563")
                {
                    EnableDisable(false);
                    IsLoading = true;
                    // This option always sends "N" as the converted flag.
                    string tcConverted = "N";
                    // The date is parsed here because this option skipped the book-type block
                    // above.
                    tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(((TextEdit)dtxtTransactionDate).DisplayText.ToString()), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    loWebSrv.getFOBanScripExportCompleted += new EventHandler<getFOBanScripExportCompletedEventArgs>(loWebSrv_getFOBanScripExportCompleted);
                    loWebSrv.getFOBanScripExportAsync(lcVarFile, lcVarFile2, tcConverted, tdTransactiondate);
                }

                else if (OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570" || OptionName == "brOmnesys2570")
                {
                    IsLoading = true;
                    EnableDisable(false);
                    // The converted flag and exchange code both come from the selected exchange
                    // row. IsOmnesys separates the two options that share this service method.
                    string tcConverted = (((LookUpEditBase)ccboExchange).SelectedItem as Model.getExchangemaster).OPERATION;
                    bool IsOmnesys = OptionName == "brOmnesys2570";
                    tcExchangecode = (((LookUpEditBase)ccboExchange).SelectedItem as Model.getExchangemaster).CODE;
                    tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(((TextEdit)dtxtTransactionDate).DisplayText.ToString()), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    loWebSrv.OmnenowderivativesbannedCompleted += new EventHandler<OmnenowderivativesbannedCompletedEventArgs>(loWebSrv_OmnenowderivativesbannedCompleted);
                    loWebSrv.OmnenowderivativesbannedAsync(lcVarFile, lcVarFile2, tcConverted, tdTransactiondate, IsOmnesys, tcExchangecode);
                }


            }
            catch (Exception errMsg)
            {
                // On any exception the loading state and inputs are restored and the error is
                // written to the log with the method name; the user sees no message.
                IsLoading = false;
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(errMsg.Message, errMsg.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region events
        /// <summary>
        /// The UI is restored before the result is examined, so the form becomes usable again even
        /// when the call failed.
        /// </summary>
        private void loWebSrv_OmnenowderivativesbannedCompleted(object sender, OmnenowderivativesbannedCompletedEventArgs e)
        {
            this.IsLoading = false;
            loWebSrv.getFOBanScripExportCompleted -= new EventHandler<getFOBanScripExportCompletedEventArgs>(loWebSrv_getFOBanScripExportCompleted);
            this.navCrud.EnableButton(ButtonType.Save, true);
            btnPath.IsEnabled = true;
            EnableDisable(true);

            // The list is replaced first, so an earlier result is never shown again if this call
            // failed.
            _listFOBanScrip = new List<Model.FoBanScripSC>();
            // BanScrip runs only when ErrorHandle accepts e.Error and Execute fills the list from
            // e.Result; it receives the list together with e.vFileDetail.
            if (DeCompressor.ErrorHandle(e.Error, "", null, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, out _listFOBanScrip, false, "", string.Empty))
                {
                    BanScrip(_listFOBanScrip, e.vFileDetail);
                }
            }

        }

       
        #endregion

        #region Function
        /// <summary>
        /// Turns the shared set of input controls on or off together; OkClick disables them before
        /// a call and the handlers and catch turn them back on. Controls not listed here, such as
        /// the file type or purpose editors, stay as they are.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            ccboExchange.IsEnabled = p_Opt;
            ccboExchange2.IsEnabled = p_Opt;
            chkImpTZScrip.IsEnabled = p_Opt;
            leDpDetails.IsEnabled = p_Opt;
            ctxtDPName.IsEnabled = p_Opt;
            ctxtPoaID.IsEnabled = p_Opt;
            btnPath.IsEnabled = p_Opt;
            btnPath2.IsEnabled = p_Opt;

            cboExchangeBooktype.IsEnabled = p_Opt;
            ccboDepository.IsEnabled = p_Opt;
            dtxtTransactionDate.IsEnabled = p_Opt;
            chkDirectPayout.IsEnabled = p_Opt;
            chkSimplyMergeFile.IsEnabled = p_Opt;


        }

        #endregion

        #region  Grid Column Generator


        /// <summary>
        /// Rebuilds the grid's columns for the current option. The six strings are parallel lists:
        /// position i in each describes the same column, so every string in a branch must have the
        /// same number of entries. For example, the brdemflconv1960 branch has six of each.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Existing columns are cleared first, so columns from a previously chosen option
                // do not remain.
                grdImportData.Columns.Clear();

                // If OptionName matches no branch, the six properties keep their earlier values
                // and Generate rebuilds from those.
                if (OptionName == "brPersonalAd2659")
                {
                    FieldHeader = "Tran. Date|File Name|Transaction ID|Client Code|Firmnumber|Holder|User|Status|Info";
                    FieldName = "DDATE|CFILENAME|NTRANSACTIONID|CCLIENTCODE|CFIRMNUMBER|NHOLDER|CUSER|CIMPORTSTATUS|CINFO";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|100|100|100|80|100|100|100";
                    DataType = "D|C|N|C|C|N|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N";
                }

                else if (OptionName == "brdemflconv1960")
                {
                    FieldHeader = "ISIN Code|Quantity|Pool|Filler 1|Filler 2|Message";
                    FieldName = "CISINCODE|NQUANTITY|CPOOL|CFILLER1|CFILLER2|CMESSAGE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "120|100|100|190|190|200";
                    // Quantity is typed N2 and is the only column with summary set to Y in this
                    // layout.
                    DataType = "C|N2|C|C|C|C";
                    ColumnSummary = "N|Y|N|N|N|N";
                }
                else if (OptionName == "brdemflconv997")
                {
                    // Nine entries per string, with Quantity again the single N2 column marked Y
                    // for summary.
                    FieldHeader = "Scrip Code|Dp Code|ISIN Code|Quantity|Pool|Filler 1|Filler 2|Filler 3|Message";
                    FieldName = "CSCRIPCODE|CBOID|CISINCODE|NQUANTITY|CPOOL|CFILLER21|CFILLER2|CFILLER3|CMESSAGE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|100|120|100|100|190|190|190|200";
                    DataType = "C|C|C|N2|C|C|C|C|C";
                    ColumnSummary = "N|N|N|Y|N|N|N|N|N";
                }
                else if (OptionName == "brdemflconv1151")
                {
                    // Thirteen columns, where Receivable and Rec. Qty are the ones marked Y for
                    // summary.
                    FieldHeader = "Rec.Type|Booktype|Settlement|Txn Type|Symbol|Series|ISIN Code|Receivable|Depository|Benificiary Id|Rec. Qty|Transaction #|Message";
                    FieldName = "CRECTYPE|CBOOKTYPE|NVALLAN|CTRANTYPE|CSYMBOL|CSERIES|CISINCODE|NRECEIVABLE|CDEPO|CBENIFICIARY|NRECQTY|NTRANSNO|CMESSAGE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "70|70|80|80|80|50|110|100|100|120|100|100|150";
                    DataType = "C|C|N|C|C|C|C|N2|C|C|N2|N|C";
                    ColumnSummary = "N|N|N|N|N|N|N|Y|N|N|Y|N|N";
                }
                else if (OptionName == "brAddonUtili1271")
                {
                    FieldHeader = "Symbol|Series|Settlement Type|Settlement|Quantity|Rate|Dr. Amount|Message";
                    FieldName = "CSYMBOL|CSERIES|CTRANTYPE|NVALLAN|NRECQTY|NRECEIVABLE|NTRANSNO|CMESSAGE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|100|100|100|100|100|100|300";
                    DataType = "C|C|C|N|N2|N2|N2|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N";
                }

                else if (OptionName == "brAddonUtili1410")
                {
                    FieldHeader = "Client Code|Tranaction ID|Transaction Date|Amount|Bank Code|Ref #|Terminal Code|Record Processed";
                    FieldName = "CCLIENTCODE|CTRANSACTIONID|DTRANSACTIONDATE|NAMOUNT|CBANKCODE|NREFERENCENUMBER|CTERMINALCODE|CRECORDPROCESSED";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|100|100|100|100|100|100|300";
                    DataType = "C|C|D|N2|C|N|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N";
                }

                else if (OptionName == "brAsianCERCF1281")
                {
                    // Eighteen columns: Branch Code through Relationship Code are hidden (N),
                    // while Segment at the end stays visible.
                    FieldHeader = "Dp Code|Dp ID|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Quantity|Branch Code|Family|Sub Family|Sub Code|Terminal Code|Dealer Code|Introducer Code|Teamleader|Relationship Code|Segment";
                    FieldName = "CDPCODE|CDPID|CISINCODE|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NQUANTITY|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|CSEGMENT";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y";
                    ColumnWidth = "100|100|110|100|150|100|220|100|100|100|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|C|C|C|C|N2|C|C|C|C|C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "brps03gen1614")
                {
                    // A wide layout whose headers map by position onto the FieldName list below;
                    // Terminal Code through Relationship Code are hidden.
                    FieldHeader = "Client Code|Client Name|Terminal Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Scrip Code|Scrip Name|Product Code|Multiplier|Exchange|BookType|Settlement|Transaction Date|Strike Price|Option Type|Instruction Type|Base Unit|Unit of Measurement|Unit of Trading|Tradable Lot|Price Numerator|Price Denominator|General Numerator|General Denominator|Expiry Date|Operation|Trading Member Exist|Future Clearing|Membership Code|Old Client ID|Trading Member Code|Purchase Qty|Purchase Value|Sales Qty|Sales Value|Net Qty|Net Value|Del Qty|Scrip Download Code|Havala Rate|Market Rate";

                    FieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|NPRODUCTCODE|NMULTIPLIER|CEXCHCODE|CBOOKTYPE|NVALLAN|DDTOFTRAN|NSTRIKEPRICE|COPTIONTYPE|CINSTRUTYP|NBASEUNIT|CUNITOFMEASUREMENT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICEDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|DEXPIRYDATE|COPERATION|NTRADINGMEMBEREXIST|CFUTCLEARING|CMEMBERSHIPCODE|COLDCLIENTID|CTRADINGMEMBERCODE|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NNETQTY|NNETVALUE|NDELQUANTITY|CSCRIPDOWNLOADCODE|NHAVALARATE|NMARKETRATE";
                    ColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|100|100|100|100|100|100|100|100|100|100|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C|C|N|D|N2|C|C|N2|C|C|N2|N2|N2|N2|N2|D|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|C|N2|N2";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|N|Y|N|N|N|N";
                }
                else if (OptionName == "brftmenu2563" || OptionName == "brNOWFrontEn2571" || OptionName == "brOmnesys2570")
                {
                    // Three options share this layout. Expiry Date is typed C, so it is handled as
                    // text rather than as a date column.
                    FieldHeader = "Instrument|Symbol|Expiry Date|Strike Price|Option Type|Open|High|Low|Close|Settle Price|Contracts|Value In Lakhs|Open Interest|Change Open|Time Stamp";
                    FieldName = "CINSTRUMENT|CSYMBOL|CEXPIRYDATE|NSTRIKEPRICE|COPTIONTYPE|NOPEN|NHIGH|NLOW|NCLOSE|NSETTLEPRICE|NCONTRACTS|NVALUEINLAKHS|NOPENINTEREST|NCHANGOPEN|CTIMESTAMP";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|N|C|N|N|N|N|N|N|N|N|N|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "brDalvezoRe2636")
                {
                    // Only the first eight columns, Client Code to Remark, are visible; the rest
                    // are kept in the grid but hidden.
                    FieldHeader = "Client Code|Voucher|Dr/Cr|Db Amount|Cr Amount|Token|Status|Remark|User Note|Return Flag|Transaction Dt.|Entry Type|Exchange|Booktype|Vallan|Special|Branch code|Product Code|Sub Product";
                    FieldName = "CCLIENTCODE|CVOUCHERNO|CDRCR|NDAMOUNT|NCAMOUNT|NTOKENNO|CSTATUS|CREMARK|CUSERNOTE|NRETURNFLAG|DTOFTRAN|NENTRYTYPE|CEXCHANGE|CBOOKTYPE|NVALLAN|CSPECIAL|CBRANCHCODE|NPRODUCTCODE|NSUBPRODUCTCODE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
                    ColumnWidth = "100|100|60|100|100|80|80|100|150|60|80|60|60|60|60|60|60|60|60";
                    DataType = "C|C|C|N2|N2|N|C|C|C|N|D|N|C|C|N|C|C|N|N";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                // The SearchBox is stored in the generateCol field and disposed when Generate
                // returns.
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType,
                                        ColumnSummary, grdImportData, string.Empty, false, string.Empty, string.Empty);
                }

            }
            catch (Exception Ex)
            {
                // Errors here are shown to the user rather than written to the error log as in
                // OkClick.
                MessageHelper.Show(Ex.Message);
            }
        }
        #endregion

        /// <summary>
        /// Pressing Space opens the firm-selection popup so the list can be picked from the
        /// keyboard.
        /// </summary>
        private void cboFirmSelection_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboFirmSelection.ShowPopup();
            }
        }

        /// <summary>
        /// Upload errors are shown directly with the message from the uploader.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Runs after the reversal-payment file upload. It parses the ledger and JV dates under the
        /// strict dd/MM/yyyy rule, then starts the export on a new utility client. The ledger date
        /// overwrites the shared tdTransactiondate and is passed in two argument positions, and
        /// separate narration sets are sent for the JV and the receipt.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                tdTransactiondate = DateTime.ParseExact(Helper.year4Dig(((TextEdit)dtLedgerdate).DisplayText.ToString()), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdSendDate = DateTime.ParseExact(Helper.year4Dig(((TextEdit)dtJVdate).DisplayText.ToString()), "dd/MM/yyyy", new CultureInfo("en-GB"));
                loUtility = ServiceFactory.CreateUtilityServiceClient();
                loUtility.ExportReversepaymentCompleted += new EventHandler<FenraTo.UtilityServiceProxy.ExportReversepaymentCompletedEventArgs>(loUtility_ExportReversepaymentCompleted);    
                loUtility.ExportReversepaymentAsync(lcxmlReversalPayfile, cTxtDivDrAcc.Text, cbJvSeries.DisplayText, cbRecSeries.DisplayText, tdTransactiondate, tdSendDate, ccboNarrationcodejv.DisplayText, ctxtNarration1jv.Text, ctxtNarration2jv.Text, ctxtNarration3jv.Text, ctxtNarration4jv.Text, tdTransactiondate, ccboNarrationcodeRec.DisplayText, ctxtNarration1Rec.Text, ctxtNarration2Rec.Text, ctxtNarration3Rec.Text, ctxtNarration4Rec.Text);
            }
            catch (Exception Ex)
            {
                MessageHelper.Show(Ex.Message);
            }
        }

        /// <summary>
        /// Passes the upload-completed notification to this control's UploadedSuccessfully
        /// subscribers. Any exception a subscriber throws is logged rather than shown.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                // Only forwarded when something has subscribed to UploadedSuccessfully.
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
