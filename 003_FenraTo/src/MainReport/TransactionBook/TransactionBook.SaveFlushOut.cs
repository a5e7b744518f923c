using AppControls;
using DevExpress.Export;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using FenraTo.MainReportProxy;
using Microsoft.Win32;
using Model;
using PdfExporterOptions = DevExpress.Xpf.Printing.PdfExporterOptions;
using PdfSaveOptions = DevExpress.XtraPrinting.PdfSaveOptions;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Shapes;
using Xceed.Wpf.Toolkit;
using System.Data.OleDb;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Asks for confirmation, then builds a payload for the current OptionType. Any answer
        /// other than Yes does nothing. Some branches upload at once, and brGeneralDed2895 returns
        /// after its upload. The others only fill _file and mFileName, and the shared upload near
        /// the end sends them.
        /// </summary>
        private void SaveClick()
        {
            // This option uploads only the rows the grid currently shows, in their filtered and
            // sorted order, so rows hidden by a filter are left out. It stores its name in
            // lcXmlFileName, not mFileName.
            if (OptionType == "brMarginPled2937")
            {
                    String Message="Do You want to save OTP Non confirmation Square Off Position ?";
                    String Title ="OTP Non confirmation Square Off Position";
                AppControls.ErrorWindow.Result result = AppControls.MessageHelper.Show(Message, Title, MsgBoxBtnType.YesNo);
                if (result == AppControls.ErrorWindow.Result.mrYes)
                {
                    base.IsLoading = true;
                    byte[] _file = null;
                    List<getotpnonconfirmationsqoff> _Data = new List<getotpnonconfirmationsqoff>();
                    // Cast expects every row to be a getotpnonconfirmationsqoff; a row of any
                    // other type throws InvalidCastException.
                    _Data = grdTrnBook.DataController.GetAllFilteredAndSortedRows().Cast<getotpnonconfirmationsqoff>().ToList();

                    _file = DeCompressor.ExecuteCompressInByte<List<getotpnonconfirmationsqoff>>(_Data);
                    // The GUID makes each upload name unique, so repeated saves do not reuse a
                    // name.
                    lcXmlFileName = "OTPNonConfSqOff_" + System.Guid.NewGuid().ToString() + ".txt";
                    objUploader = new Uploader(lcXmlFileName, _file);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
            }
            else
            {
                AppControls.ErrorWindow.Result result = AppControls.MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                if (result == AppControls.ErrorWindow.Result.mrYes)
                {
                    // Pushes any cell still being edited into its bound row before the rows are
                    // read; without this the value being typed would not be saved.
                    this.tblTrnBook.CommitEditing();
                    // For every option except brGeneralDed2895, the name is reset, so the final
                    // check passes only when a branch below sets a fresh name in this call.
                    if (!OptionType.Equals("brGeneralDed2895"))
                        mFileName = String.Empty;
                    // _file stays null unless a branch fills it; a null here at the end leads to
                    // the "Select atleast record" message.
                    byte[] _file = null;
                    

                    if (OptionType == "brDematStock822")
                    {
                        // Only rows marked for deletion (CDELETEFLAG "Y") and carrying ROWSTATE
                        // "U" are sent.
                        var _demat = ((List<modDeleteStockTransfer>)grdTrnBook.ItemsSource).Where(row => row.CDELETEFLAG == "Y" & row.ROWSTATE == "U").ToList();
                        if ((_demat != null) & _demat.Count > 0)
                        {
                            _file = DeCompressor.ExecuteCompressInByte<List<modDeleteStockTransfer>>(_demat.ToList());
                            mFileName = "DelStkTrf_" + System.Guid.NewGuid().ToString() + ".txt";
                        }
                        else
                        {
                            // Returns before IsLoading is raised, so no loading state has to be
                            // undone.
                            AppControls.MessageHelper.Show("No Records Selected For Deletion", "Delete Stock Transfer", grdTrnBook);
                            return;
                        }
                    }
                    else if (OptionType.Equals("brGeneralDed2895"))
                    {
                        // If the grid shows fewer rows than its source holds, for example 12 of 50
                        // after filtering, the loop copies the 12 visible rows by index. Otherwise
                        // the whole source list is sent.
                        var _data = ((DataControlBase)grdTrnBook).ItemsSource as List<getSebiMTFOtp>;
                        List<getSebiMTFOtp> _move = new List<getSebiMTFOtp>();
                        if (_data.Count != grdTrnBook.VisibleRowCount)
                        {
                            for (int i = 0; i < grdTrnBook.VisibleRowCount; i++)
                            {
                                getSebiMTFOtp Rec = grdTrnBook.GetRow(i) as getSebiMTFOtp;
                                _move.Add(Rec);
                            }
                        }
                        else
                            _move = _data;



                        if (_move != null && _move.Count > 0)
                        {
                            base.IsLoading = true;

                            // This branch serializes with ServerSerialization.Client and then
                            // compresses, instead of using ExecuteCompressInByte. It takes its
                            // name from bllBase.getFileName() and returns so the shared upload
                            // below does not run. An empty list falls through with _file still
                            // null.
                            byte[] data = ServerSerialization.Client.Serialize(_move);
                            byte[] _compressed = DeCompressor.GetCompressedByteArray(data);


                            objUploader = new Uploader(bllBase.getFileName(), _compressed);
                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                            return;
                        }
                    }
                    else if (OptionType.Equals("brAddonUtili1304") || OptionType.Equals("brAddonUtili1415"))
                    {
                        // _Poatrf is filled outside this method; when it is null or empty, _file
                        // stays null and the "Select atleast record" message is shown.
                        if (_Poatrf != null && _Poatrf.Count > 0)
                        {
                            _file = DeCompressor.ExecuteCompressInByte<List<ModPoaTrfSC>>(_Poatrf);
                            mFileName = "MarkPOA_" + System.Guid.NewGuid().ToString() + ".txt";
                        }
                    }
                    else if (OptionType.Equals("brDematStock829") || OptionType.Equals("brVallanWise294"))
                    {
                        if (_AutoHold != null && _AutoHold.Count > 0)
                        {
                            // A row fails when its three sale quantities add up to more than its
                            // retain quantity. For example, NRETAINQTY 100 with sales of 60, 30
                            // and 20 gives 110, which is over 100.
                            var _hold = _AutoHold.Where(row => row.NSALEQTY1 + row.NSALEQTY2 + row.NSALEQTY3 > row.NRETAINQTY).ToList();
                            if (_hold.Count > 0)
                            {
                                AppControls.MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted", "Retention Problem", this.grdTrnBook);
                                // Moves focus to the NSALEQTY1 editor so the user can correct the
                                // quantity at once; nothing is uploaded.
                                grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY1"];
                                grdTrnBook.View.ShowEditor();
                                base.IsLoading = false;
                                return;
                            }

                            _file = DeCompressor.ExecuteCompressInByte<List<ModAutoholdsettlSC>>(_AutoHold);
                            // Both options use the same list and differ only in the file prefix.
                            // brDematStock829 also disables the Retention button after the payload
                            // is built.
                            if (OptionType == "brVallanWise294")
                                mFileName = "InterSettle_" + System.Guid.NewGuid().ToString() + ".txt";
                            else
                                mFileName = "AutoHold_" + System.Guid.NewGuid().ToString() + ".txt";
                            if (OptionType == "brDematStock829")
                                this.BtnBasic.EnableButton(ButtonType.Retention, false);
                        }
                    }
                    else if (OptionType.Equals("brDematStock824"))
                    {
                        // Both lists must be non-empty. Each list is compressed into its own
                        // ListContainer, and the container list is compressed again, so the
                        // receiver has to decompress twice.
                        if (_AutoIntSett != null && _AutoIntSett.Count > 0 && _BreakIntSett != null && _BreakIntSett.Count > 0)
                        {
                            mContainer = new List<ListContainer>();
                            mContainer.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte<List<ModAutoIntSettl>>(_AutoIntSett) });
                            mContainer.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte<List<ModBreakupSC>>(_BreakIntSett) });
                            _file = DeCompressor.ExecuteCompressInByte<List<ListContainer>>(mContainer);
                            mFileName = "AutoInt_" + System.Guid.NewGuid().ToString() + ".txt";
                            // mContainer is released because the cashplus completion handler also
                            // uses this field.
                            mContainer = null;
                        }
                    }
                    else if (OptionType.Equals("brSEBIInspec2620") || OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652"))
                    {
                        if (_SubscribCharg != null && _SubscribCharg.Count > 0)
                        {
                            _file = DeCompressor.ExecuteCompressInByte<List<ModSubCharStatus>>(_SubscribCharg);
                            mFileName = "ExchColl_" + System.Guid.NewGuid().ToString() + ".txt";
                        }
                    }
                    else if (OptionType == "brMarginPled2886")
                    {
                        // Each grid row is turned into a ModPledSave with nine copied fields. When
                        // the visible count differs from the source count, only the visible rows
                        // are copied.
                        List<ModPledgeReplLdgebalanceSC> _pledgelist = (List<ModPledgeReplLdgebalanceSC>)grdTrnBook.ItemsSource;
                        List<ModPledSave> _pSave = new List<ModPledSave>();
                        if (_pledgelist.Count != grdTrnBook.VisibleRowCount)
                        {
                            for (int i = 0; i < grdTrnBook.VisibleRowCount; i++)
                            {
                                ModPledgeReplLdgebalanceSC lcRow = grdTrnBook.GetRow(i) as ModPledgeReplLdgebalanceSC;
                                _pSave.Add(new ModPledSave()
                                {
                                    CCLIENTCODE = lcRow.CCLIENTCODE,
                                    CDPCODE = lcRow.CDPCODE,
                                    CDPID = lcRow.CDPID,
                                    CISINCODE = lcRow.CISINCODE,
                                    CSCRIPCODE = lcRow.CSCRIPCODE,
                                    NBALANCEQTY = lcRow.NBALANCEQTY,
                                    NFINALBALANCE = lcRow.NFINALBALANCE,
                                    NREQBALANCE = lcRow.NREQBALANCE,
                                    NREQUESTEDQTY = lcRow.NREQUESTEDQTY

                                });
                            }
                        }

                        // When the counts match, or when a filter hides every row, _pSave is still
                        // empty here, so all source rows are copied. For example, with 5 source
                        // rows and 0 visible rows, all 5 are sent.
                        if (_pSave == null || _pSave.Count <= 0)
                        {
                            foreach (ModPledgeReplLdgebalanceSC lcRow in (List<ModPledgeReplLdgebalanceSC>)grdTrnBook.ItemsSource)
                            {
                                _pSave.Add(new ModPledSave()
                                {
                                    CCLIENTCODE = lcRow.CCLIENTCODE,
                                    CDPCODE = lcRow.CDPCODE,
                                    CDPID = lcRow.CDPID,
                                    CISINCODE = lcRow.CISINCODE,
                                    CSCRIPCODE = lcRow.CSCRIPCODE,
                                    NBALANCEQTY = lcRow.NBALANCEQTY,
                                    NFINALBALANCE = lcRow.NFINALBALANCE,
                                    NREQBALANCE = lcRow.NREQBALANCE,
                                    NREQUESTEDQTY = lcRow.NREQUESTEDQTY

                                });
                                
                            }
                        }
                        

                        // This branch always sets _file and mFileName, whatever number of rows it
                        // copied.
                        _file = DeCompressor.ExecuteCompressInByte<List<ModPledSave>>(_pSave.ToList());
                        mFileName = "PledReco_" + System.Guid.NewGuid().ToString() + ".txt";
                    }
                    else if (_DematReq.Count > 0)
                    {
                        _file = DeCompressor.ExecuteCompressInByte<List<DematRequestSC>>(_DematReq.ToList());
                        mFileName = "DematDelReq_" + System.Guid.NewGuid().ToString() + ".txt";
                    }

                    // This check sits outside the chain above, so it runs after that chain. It
                    // uploads the grid's getiopallocation list under the fixed name IPOFile.zip
                    // and does not return, so control still reaches the shared upload check below.
                    if (OptionType.Equals("brCorporateB2678"))
                    {
                        List<getiopallocation> _bank = ((DataControlBase)grdTrnBook).ItemsSource as List<getiopallocation>;
                        if (_bank.Count > 0)
                        {
                            base.IsLoading = true;
                            string name = "IPOFile.zip";
                            byte[] data = ServerSerialization.Client.Serialize(_bank);
                            byte[] _zip = DeCompressor.GetCompressedByteArray(data);
                            objUploader = new Uploader(name, _zip);
                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("No Records for Save IPO");
                            return;
                        }

                    }

                    // This shared upload serves every branch that left both a payload and a
                    // non-blank name.
                    if (_file != null && !string.IsNullOrWhiteSpace(mFileName))
                    {
                        base.IsLoading = true;
                        objUploader = new Uploader(mFileName, _file);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                    else
                    {
                       // For brCorporateB2678 the message is suppressed, because that option has
                       // either uploaded already or shown its own message.
                       if (!OptionType.Equals("brCorporateB2678"))
                            AppControls.MessageHelper.Show("Select atleast record to Save");
                        base.IsLoading = false;

                    }
                }
            }


        }

        /// <summary>
        /// Detaches this handler from objUploader, clears the loading flag so the control can be
        /// used again, and shows the upload's error text.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            base.IsLoading = false;
            AppControls.MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Builds the flush-out client grid layout. The five pipe-separated strings are parallel:
        /// position n in each one describes the same column, so adding or removing a column means
        /// editing every string at that position. mGridGenrater reads the type codes such as DT, C,
        /// N2 and K.
        /// </summary>
        private void GenerateFlushOutClient()
        {


            lcFieldHeader = "Tran. Date|Client Code|Client Name|Branch Code|Family Code|Dealer Code|Introducer Code|Terminal Code|Sub-Family|Relationship Code|Financial Bal.|Current Bal.|Collateral|Security Bal.|Total Bal.|Demat Margin|O/S Bal.|Stock Pay-In|Turnover|Fund Retention|Fund Settle|Securities Settle|Int. Amt.|Pledge Value|Bounced Records|Remarks|Image|File Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
            lnColumnWidth = "80|100|220|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|110|80|50|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
            lcDataType = "DT|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|K|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
            lcFieldName = "dTransactiondate|cClientcode|cClientname|cBranchcode|cFamilycode|cDealercode|cIntroducercode|cTermcode|cSubfamily|cRelationshipcode|nFinancialbalance|nCurfinbalance|nCollateral|nSecuritybalance|nTotalbalance|nDematmargin|nOsbalance|nStockpayin|nTurnover|nFundretention|nFundsettle|nSecuritiessettle|nInterestamount|nPledgevalue|cbouncestatus|cremarks|chkImage|cFileName|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
            lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdFlushOutClient, "", false);


            // Every generated column is made editable first, and chkImage is switched back
            // afterward; reversing these steps would leave chkImage editable.
            foreach (GridColumn gc in grdFlushOutClient.Columns)
            {
                gc.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            grdFlushOutClient.Columns["chkImage"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }

        /// <summary>
        /// brDematStock824 gets a settlement and delivery layout; every other option gets a client
        /// holding layout. Each layout's strings must keep the same number of entries.
        /// </summary>
        private void GenerateFlushOutClientStock()
        {
            if (OptionType.Equals("brDematStock824"))
            {
                lcFieldHeader = "Exch.|Booktype Code|BookType|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|Prod.|Operation|DP Code|DP ID|ISIN Code|Base Unit|Term Code|NSDL CMBP ID|CDSL DP ID|CDSL DP Code|Member Code|Early Pay In No.|Br. Code|Delivery|Mismatch Qty.|Tot. Shortage|Stock Available|Stock Pickup|Indicator|Value|Mobile|SMS Message|Send SMS|Payout Status";
                lcFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NVALLAN|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NPRODUCTCODE|COPERATION|CDPCODE|CDPID|CISINCODE|NBASEUNIT|CTERMCODE|CNSDLCMBPID|CCDSLDPID|CCDSLDPCODE|CMEMBERCODE|CEARLYPAYINNO|CBRANCHCODE|NDELQTY|NMISMATCHQTY|NTOTALSHORTAGE|NSTKAVAILABLE|NSTKPICKUP|CINDICATOR|NVALUE|CMOBILE|CSMSMESSAGE|CSENDSMS|cPayoutstatusquo";
                lnColumnWidth = "65|80|80|80|90|150|90|150|50|50|80|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|150|90|70";
                lcDataType = "C|C|C|N|C|C|C|C|N|C|C|C|C|N|C|C|C|C|C|C|C|N3|N3|N3|N3|N3|C|N3|C|C|C|C";
                lcColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                lcFieldHeader = "Tran. Date|Client Code|Client Name|Branch Code|Family Code|Dealer Code|Introducer Code|Terminal Code|Sub-Family|Relationship Code|Ben. DP ID|Ben. DP Code|Scrip Code|Scrip Name|Given To DP ID|Given To DP Code|Quantity|Pledge Quantity|Total Quantity|Total Value|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                lnColumnWidth = "80|100|120|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "dTransactiondate|cClientcode|cClientname|cBranchcode|cFamilycode|cDealercode|cIntroducercode|cTermcode|cSubfamily|cRelationshipcode|cBendpid|cBendpcode|cScripcode|cScripname|cGiventodpid|cGiventodpcode|nQuantity|nPledgequantity|nTotalquantity|nTotalvalue|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            // This call passes only the layout strings and the grid, unlike the flush-out client
            // call, which also passes "" and false.
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSebiClientStockReport);
        }

        /// <summary>
        /// brDematStock824 gets a sale and purchase transfer layout, and any other option gets a
        /// voucher layout.
        /// </summary>
        private void GenerateFlushOutClientFinanceRpt()
        {
            if (OptionType.Equals("brDematStock824"))
            {
                lcFieldHeader = "Exch.|Booktype Code|Booktype|Settelment|S. Client Code|S. Client Name|S. Prod|S. Term. Code|S. Family|S. Br. Code|S. Sub Family|S. Dealer Code|S. Team Leader|S. Intro. Code|S. Rel. Code|Scrip Code|Operation|Dp Code|Dp Id|Rec. Dep.|Sale Qty.|Running Sale|B. Client Code|B. Client Name|B. Prod|B. Term. Code|B. Family|B. Br. Code|P. Sub Family|B. Deal. Code|B. Team Leader|B. Intro. Code|B. Rel. Code|Mismatch Qty.|Run. Pur.|Final Qty.|Ben Dp Code|Ben Dp Id|Giv. Dep.|Client Dp Code|Client Dp Id|Client Giv. Dep.|Trf Settlement|Trf. Bokktypecode|Payout Status ";
                lcFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NVALLAN|CSALECLIENTCODE|CCLIENTNAME|NSALEPRODUCTCODE|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|COPERATION|CDPCODE|CDPID|CRECDEPOSITORY|NSALEQTY|NRUNSALE|CPURCHCLIENTCODE|CPURCLIENTNAME|NPURPRODUCTCODE|CPURTERMCODE|CPURFAMILY|CPURBRANCHCODE|CPURSUBFAMILY|CPURDEALERCODE|CPURTEAMLEADER|CPURINTRODUCERCODE|CPURRELATIONSHIPCODE|NMISMATCHQTY|NRUNPUR|NFINALQTY|CBENDPCODE|CBENDPID|CGIVDEPOSITORY|CCLIENTDPCODE|CCLIENTDPID|CCLIENTGIVDEPOSITORY|NTRFVALLAN|CTRFBOOKTYPECODE|cPayoutstatusquo";
                lnColumnWidth = "60|80|90|90|90|150|40|70|70|70|70|70|70|70|70|90|80|90|90|90|90|90|90|150|40|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|70";
                lcDataType = "C|C|C|N|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|C|C|N|C|C|C|C|C|C|C|C|N3|N3|N3|C|C|C|C|C|C|N|C|C";
                lcColumnVisible = "Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                // The one Y is at position 22, which matches NRUNSALE ("Running Sale"), so only
                // that column gets a summary.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else
            {
                lcFieldHeader = "Voucher #|Bank Code|Bank Name|Account Code|Account Name|Branch Code|Family Code|Dealer Code|Introducer Code|Terminal Code|Sub-Family|Relationship Code|Exchange|Tran. Date|Cheque#|Voucher Amt.|Voucher Indicator|Dr. Amt|Cr. Amt.|Desc1.|Desc2.|Desc3.|Desc4.|Cash Bank Type|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                lnColumnWidth = "100|100|120|100|120|80|80|80|80|80|80|80|80|80|100|100|60|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|DT|C|N2|C|N2|N2|C|C|C|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "cVouchernumber|cBankcode|cBankname|cAccountcode|cAccountname|cBranchcode|cFamilycode|cDealercode|cIntroducercode|cTermcode|cSubfamily|cRelationshipcode|cExchange|dTransactiondate|cChequeno|nVoucheramount|cVoucherindicator|nVoucherdr|nVouchercr|cDescript1|cDescript2|cDescript3|cDescript4|nCashbanktype|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                lcColumnVisible = "Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSebiClientFinanceReport);
            
        }

        /// <summary>
        /// Lets the user pick one file and reads all of it into memory. It uploads the file under
        /// its full path and returns only the file name part. If the dialog is cancelled, nothing
        /// is uploaded and an empty string is returned.
        /// </summary>
        public string UploadFile()
        {
            string fName = string.Empty;
            string FileName = string.Empty;

            objDialog = new OpenFileDialog();
            objDialog.Filter =  "(*.*)|*.*";
            
            objDialog.Multiselect = false;
            if (objDialog.ShowDialog() == true)
            {
                fName = objDialog.FileName;
                FileName = objDialog.FileName;
                byte[] file = System.IO.File.ReadAllBytes(fName);
                UploadVar = new Uploader(FileName, file);
                UploadVar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.StartUpload();
            }
            // The name is returned right after StartUpload, whatever the upload's outcome; that
            // outcome goes to UploadVar_FileUploadCompleted or UploadVar_UploadError.
            return System.IO.Path.GetFileName(FileName);
        }

        /// <summary>
        /// Detaches itself first so that a later request does not run this handler twice, then
        /// clears the loading flag. mContainer is reset so that data from an earlier response
        /// cannot be used again.
        /// </summary>
        void mClient_cashplusfonetoutstandingpositionCompleted(object sender, MainReportProxy.cashplusfonetoutstandingpositionCompletedEventArgs e)
        {
            mClient.cashplusfonetoutstandingpositionCompleted -= new EventHandler<cashplusfonetoutstandingpositionCompletedEventArgs>(mClient_cashplusfonetoutstandingpositionCompleted);
            base.IsLoading = false;
            mContainer = null;

            // Continues only when the call reported no error and the result decodes into a list of
            // ListContainer. Container 0 goes to grdCashTrp1 and container 1 goes to grdCashTrp2.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
            {
                List<ModBasketSC> lObjBO = DeCompressor.Execute<List<ModBasketSC>>(mContainer[0].ListItem);
                List<ModBasketSC> lObjZP = DeCompressor.Execute<List<ModBasketSC>>(mContainer[1].ListItem);

                if (lObjBO != null && lObjBO.Count > 0)
                {
                    
                    // Save is enabled only when the first list has rows. An empty or null list
                    // leaves its grid's current data unchanged.
                    this.BtnBasic.EnableButton(ButtonType.Save, true);
                    grdCashTrp1.ItemsSource = lObjBO;
                }
                if (lObjZP != null && lObjZP.Count > 0)
                    grdCashTrp2.ItemsSource = lObjZP;
                lObjZP = null;
                lObjBO = null;
            }

        }

    }
 }
