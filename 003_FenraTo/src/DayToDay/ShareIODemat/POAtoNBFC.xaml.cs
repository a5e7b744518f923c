/*
 * Hosts a screen that builds and saves depository transfer instructions from POA holdings to an
 * NBFC beneficiary, in one of two modes chosen by the option name passed to the constructor. On
 * load it fetches DP IDs and firm numbers. Leaving the transaction date fetches the exchange, book
 * type and settlement rows, which set the shared selection fields. Refresh checks the dates and
 * inputs, then asks the day-to-day service for instruction rows and binds them to the grid. Save
 * validates those rows, serializes and compresses them, uploads them as a file, and on upload
 * completion asks the service to apply the file.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class POAtoNBFC : BaseControl, IBaseControl
    {
        /// <summary>
        /// Mode key for the whole screen: "brPOAtoNBFCB1464" runs the funding stock transfer flow
        /// and "brPOAtoNBFCB1466" the off-market flow. Most methods branch on it, and any other
        /// value skips both branches.
        /// </summary>
        private string OptionName = string.Empty;
        /// <summary>
        /// Exchange, book type and settlement rows for the current transaction date; the source of
        /// cboExchangeBooktype.
        /// </summary>
        List<POAtoNBFCSC> lstExchange = null;
        /// <summary>
        /// DP ID and DP code rows from the first list in the getDPDetAndFirmNum reply.
        /// </summary>
        List<POAtoNBFCSC> lstDPDetails = null;
        /// <summary>
        /// Firm number rows from the second list in the same reply; they fill leSecuritiesFirm.
        /// </summary>
        List<POAtoNBFCSC> lstFirmNum = null;
        /// <summary>
        /// Rows from the last instruction fetch, in server order. Save and the mark-zero check read
        /// this list, not the sorted copy bound to the grid.
        /// </summary>
        List<POAtoNBFCSC> lstPOAToNBFC = null;
        /// <summary>
        /// Copy of lstPOAToNBFC sorted by client name and then scrip name, used only as the grid's
        /// items source after a fetch.
        /// </summary>
        List<POAtoNBFCSC> lstTemp = null;

        /// <summary>
        /// Every service call creates a new client here and overwrites the old one, so Dispose can
        /// abort only the most recent client.
        /// </summary>
        DayToDayServiceClient mClient = null;
        /// <summary>
        /// Addon client used for option history logging and the role lookup; it is replaced on each
        /// use, like mClient.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Holds the column generator only while gridColumnGenerator runs.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// The selected book type code, sent to the service; strBooktypeName below is only shown in
        /// text and the export header.
        /// </summary>
        string strBooktype = string.Empty;
        string strBooktypeName = string.Empty;
        /// <summary>
        /// Settlement number kept as text. Refresh and the upload handler pass it through
        /// Convert.ToInt32, so it must be numeric by then.
        /// </summary>
        string strSettlement = string.Empty;
        /// <summary>
        /// Exchange code. While it is empty, Refresh stops with the exchange prompt.
        /// </summary>
        string strExch = string.Empty;
        /// <summary>
        /// Opening and closing dates of the selected settlement, formatted dd/MM/yyyy for the Excel
        /// header only.
        /// </summary>
        string strOp_Date = string.Empty;
        string strCl_Date = string.Empty;
        /// <summary>
        /// DP ID and code of the selected DP row. In off-market mode, the DP ID's "IN" prefix picks
        /// the depository label sent to the service.
        /// </summary>
        string strDpId = string.Empty;
        string strDpCode = string.Empty;

        /// <summary>
        /// Opening and payout dates of the selected settlement; Refresh requires the Transfer Date
        /// to fall between them, inclusive.
        /// </summary>
        private DateTime dtOp_Date;
        private DateTime dtPayout_Date_S;

        /// <summary>
        /// Uploader for the serialized rows; kept in a field so its completion event can fire after
        /// Save_Click returns.
        /// </summary>
        private Uploader objUploader = null;

        /// <summary>
        /// Title text set by GetTitle and reused in Save's "ISIN not eligible" message. It stays
        /// empty until GetTitle has been called.
        /// </summary>
        string _Title = string.Empty;
        public POAtoNBFC(string cOptionName)
        {
            // The mode must be stored before anything else, because every setup call below
            // branches on it.
            OptionName = cOptionName;

            // For either known mode with that license value, the constructor returns before
            // InitializeComponent. The control then has no child controls, action bindings or
            // loaded data.
            if ((OptionName == "brPOAtoNBFCB1464" || OptionName == "brPOAtoNBFCB1466") && ((App)Application.Current).lcLicVal == "TBS-000001")
            {
                MessageHelper.Show("NBFC Product has been disabled at your end");
                return;
            }

            InitializeComponent();
            // Registers the action bar with the base control before ActionFunction attaches the
            // button callbacks to it.
            _CurrActionControl = ActControl;

            // Order matters: the callbacks and default dates come first, then the grid columns,
            // which the NSTKPICKUP lookups below need. The DP and firm fetch starts last and
            // finishes asynchronously.
            ActionFunction();
            gridColumnGenerator();
            ShortCutBind();
            getDPDetails();
            // Stays disabled until an instruction fetch fills the grid; both fetch handlers enable
            // it.
            chkMarkQtyZero.IsEnabled = false;
            ToolTipService.SetToolTip(cboTransferType, "Beneficiary Transfer");

            // Both branches make the Ben. Qty column (bound to NSTKPICKUP) editable; they differ
            // only in showing the transfer reason label in funding mode.
            if (OptionName == "brPOAtoNBFCB1464")
            {
                grConPOAtoNBFC.Columns["NSTKPICKUP"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                lblReason.Visibility = Visibility.Visible;
            }
            else
            {
                grConPOAtoNBFC.Columns["NSTKPICKUP"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                lblReason.Visibility = Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Looks up the user's rights under a role key chosen by mode. The completion handler
        /// enables or disables the Save button from the first result element.
        /// </summary>
        private void CheckRole()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (OptionName == "brPOAtoNBFCB1464")
                mOptionHistory.GetRolesDetailsAsync("FUNDINGSTOCKTRANSFER","","",null);
            else
                mOptionHistory.GetRolesDetailsAsync("OFFMARKETTRANSFER","","",null);
        }

        /// <summary>
        /// Attaches the Refresh, Save, Info and Excel callbacks to the action bar and sets all four
        /// date editors to today.
        /// </summary>
        private void ActionFunction()
        {
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.SaveFunc = new Func<bool>(Save_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
            ActControl.ExportToExcelFunc = new Func<bool>(ExportToExcel_Click);

            // Formatting today as dd/MM/yyyy and parsing it back gives today's date at midnight
            // with no time part.
            dtTransactionDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtPOAHolding.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtExecutionDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtTransferDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        /// <summary>
        /// Builds the grid columns from parallel pipe-separated strings, where position n in each
        /// string describes the same column. Funding mode defines 18 columns and off-market mode
        /// 30, and every string must keep that count.
        /// </summary>
        public void gridColumnGenerator()
        {
            string strColumns = string.Empty;
            string strBinding = string.Empty;
            string strYesOrNo = string.Empty;
            string strWidth = string.Empty;
            string strFormat = string.Empty;
            string strReadOnly = string.Empty;

            if (OptionName == "brPOAtoNBFCB1464")
            {
                // In funding mode, "Ben. Qty" binds NSTKPICKUP and "Free Qty." binds NTOBEHOLD.
                // Save and the cell check test NTOBEHOLD against NCURRENTSTOCK, which is shown as
                // "POA Stocks".
                strColumns = "Scrip Code|Security Name|Client Code|Client Name|POA Stocks|Free POA Stocks|Ben. Qty|"
           + "Market Rate|Market Value|State|ISIN Eligible|Poa Dp ID|Poa Dp Code|Prod. Code|Br. Code|ISIN Code|Permission|Free Qty.";

                strWidth = "80|180|80|200|80|80|80|80|100|70|80|80|80|80|80|80|80|80";

                strFormat = "C|C|C|C|C|N2|C|N2|N2|NI|C|C|C|N|C|C|N|N";

                strBinding = "CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NCURRENTSTOCK|nFreePoabvalue|NSTKPICKUP|"
                    + "NMARKETRATE|NMARKETVALUE|NSTATE|CISINELIGIBLE|CPOADPID|CPOADPCODE|NPRODUCTCODE|CBRANCHCODE|CISINCODE|NPERMISSIBLE|NTOBEHOLD";

                strYesOrNo = "Y|Y|Y|Y|Y|N|Y|Y|Y|N|N|N|N|N|N|N|N|N";

                strReadOnly = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionName == "brPOAtoNBFCB1466")
            {
                // In off-market mode, "Poa Qty" binds NPOAQTY and "Ben. Qty" binds NSTKPICKUP;
                // Save and the cell check require 0 <= NSTKPICKUP <= NPOAQTY.
                strColumns = "Scrip Code|Security Name|Client Code|Client Name|Poa Qty|"
        + "Ben. Qty|Family Code|Subgroup Code|Term Code|Subfamily Code|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Br. Code|From Dep.|Poa Dp ID|Poa Dp Code|ISIN Code|ISIN Eligible|Ben Dp ID|Ben Dp Code|Sub No.|Send SMS|"
        + "Indicator|Value|Mobile|Message|Br. Code 1|Deal. Code";

                strWidth = "80|180|80|200|110|110|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";

                strFormat = "C|C|C|C|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|N|C|C|C|C";

                strBinding = "CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NPOAQTY|NSTKPICKUP|" +
                    "CFAMILYCODE|CSUBGROUP|CTERMCODE|CSUBFAMILY|CDEALEARCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHCODE|CFROMDEPOSITORY|CPOADPID|CPOADPCODE|CISINCODE|CISINELIGIBLE|CBENDPID|CBENDPCODE|NSUBNUMBER|CSENDSMS|" +
                    "CINDICATOR|NVALUE|CMOBILE|CSMSMESSAGE|CBRANCHCODE1|CDEALERCODE";

                strYesOrNo = "Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                strReadOnly = "N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }

            // The generator is disposed at the end of the using block. The field is cleared below
            // so that no disposed instance stays reachable.
            using (SearchBox objSearch = grdColumnGenerate = new SearchBox())
            {
                grdColumnGenerate.Generate(strColumns, strBinding, strYesOrNo, strWidth, strFormat, strReadOnly, grConPOAtoNBFC, "", false,"","");
            }

            strColumns = null;
            strWidth = null;
            strFormat = null;
            strBinding = null;
            strYesOrNo = null;
            strReadOnly = null;
            grdColumnGenerate = null;
        }


        /// <summary>
        /// Logs an option history entry for the active mode, then exports the grid to Excel with a
        /// multi-line header of the current selections. It always returns true, even when the grid
        /// is empty.
        /// </summary>
        private bool ExportToExcel_Click()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName == "brPOAtoNBFCB1464")
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA to NBFC Beneficiary - Funding Stock Transfer - Excel Click", 1464);
            if (OptionName == "brPOAtoNBFCB1466")
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - POA to NBFC Beneficiary - Off Market Transfer - Excel Click", 1466);
            
            IsLoading = true;

            // These parses take the first 10 characters of the editor's DateTime as the current
            // culture formats it, so they require a culture that puts the date first as
            // dd/MM/yyyy.
            DateTime dtPOADate = DateTime.ParseExact(Convert.ToString(dtPOAHolding.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dtTransferDate = DateTime.ParseExact(Convert.ToString(dtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dtExecDate = DateTime.ParseExact(Convert.ToString(dtExecutionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            if (grConPOAtoNBFC.ItemsSource != null)
            {
                GridControl grdTemp = grConPOAtoNBFC;
                string strFileName = string.Empty;
                string strMHeader = string.Empty;

                if(OptionName == "brPOAtoNBFCB1464")
                {
                    // The file name is a fixed prefix plus today's date as ddMMyyyy, with no
                    // separators; the off-market prefix differs so the two modes' files don't
                    // clash.
                    strFileName = "POAtoNBFC" + DateTime.Today.ToString("ddMMyyyy");
                    // Each "|" in the header starts a new header line. The text covers the
                    // financial year, exchange, book type and settlement, settlement dates, the
                    // three chosen dates and the transfer type.
                    strMHeader = "POA to NBFC Transfer Details For Financial Year " + CurrentCompany.FinancialYear + "|"
                     + "Exchange : " + strExch + "  BookType : " + strBooktypeName + "  Settlement : " + strSettlement + "|Dates : " + strOp_Date + " To " + strCl_Date + ""
                     + "|POA Holding Date : " + dtPOADate.ToString("dd/MM/yyyy") + " Transfer Date : " + dtTransferDate.ToString("dd/MM/yyyy")
                     + " Execution Date : " + dtExecDate.ToString("dd/MM/yyyy") + "" + "|Transfer Type : " + cboTransferType.Text.Trim() + "";
                }
                else
                {
                    strFileName = "POAtoNBFCOffMarket" + DateTime.Today.ToString("ddMMyyyy");
                    strMHeader = "POA to NBFC Transfer Details For Financial Year " + CurrentCompany.FinancialYear + "|"
                     + "Exchange : " + strExch + "  BookType : " + strBooktypeName + "  Settlement : " + strSettlement + "|Dates : " + strOp_Date + " To " + strCl_Date + ""
                     + "|POA Holding Date : " + dtPOADate.ToString("dd/MM/yyyy") + " Transfer Date : " + dtTransferDate.ToString("dd/MM/yyyy")
                     + " Execution Date : " + dtExecDate.ToString("dd/MM/yyyy") + "" + "|Transfer Type : " + cboTransferType.Text.Trim() + "";
                }  

                // The scrip and client name columns and the two colour names are passed as
                // parallel pipe lists. The returned text, if any, is shown as the export result.
                string strRet = ExportToExcel.ExportDataGrid(grdTemp, strFileName, "POAtoNBFC", strMHeader, CurrentCompany.Telnofen, "CSCRIPNAME|CCLIENTNAME", "Cyan|Yellow", AppResources.XLVersion, 0);
                
                grdTemp = null;
                strFileName = null;
                strMHeader = null;
                if (!String.IsNullOrWhiteSpace(strRet))
                    MessageHelper.Show(strRet, "Export done");
                strRet = null;
            }
            else
            {
                MessageHelper.Show("No data Exists");
            }

            // Resets the busy flag on both paths; on the empty-grid path it was set without any
            // work being done.
            IsLoading = false;

            return true;
        }

        /// <summary>
        /// Validates the rows and uploads them; the server update starts later, in
        /// objUploader_FileUploadCompleted. It returns true only when every row passed and the
        /// upload started.
        /// </summary>
        private bool Save_Click()
        {
            bool bRet = false;
            if (grConPOAtoNBFC.ItemsSource != null)
            {
                // The Yes/No prompt blocks here, so nothing is filtered or uploaded unless the
                // user confirms.
                ErrorWindow.Result ret2 = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);

                if (ret2 == ErrorWindow.Result.Yes)
                {
                    List<POAtoNBFCSC> lstData = new List<POAtoNBFCSC>();

                    // Funding mode keeps rows whose CISINELIGIBLE is anything but "N", including
                    // null. Off-market mode keeps rows with a Ben. Qty above zero: rows with 0, 5
                    // and 0 keep only the middle one.
                    if (lstPOAToNBFC != null && lstPOAToNBFC.Count > 0)
                    {
                        if (OptionName == "brPOAtoNBFCB1464")
                            lstData = lstPOAToNBFC.Where(x => x.CISINELIGIBLE != "N").ToList();
                        else if (OptionName == "brPOAtoNBFCB1466")
                            lstData = lstPOAToNBFC.Where(x => x.NSTKPICKUP > 0).ToList();
                    }

                    // An empty filtered list shows the ineligible-ISIN message. The loop below
                    // then runs zero times, bRet stays false, and nothing uploads.
                    if (lstData == null)
                    {
                        MessageHelper.Show("No Data Found.", "Transfer Problem", grConPOAtoNBFC);
                    }
                    else if (lstData.Count == 0)
                    {
                        MessageHelper.Show("ISIN not eligible for " + _Title, "Transfer Problem", grConPOAtoNBFC);
                    }

                    // Stops at the first failing row, so only one error shows. In funding mode a
                    // row with Free Qty 120 against POA Stocks 100 stops the save. With 40 against
                    // 100 the row passes and the loop moves on.
                    foreach (POAtoNBFCSC obj in lstData)
                    {
                        if (OptionName == "brPOAtoNBFCB1464")
                        {
                            if (obj.NTOBEHOLD > obj.NCURRENTSTOCK)
                            {
                                MessageHelper.Show("Total Retention Quantity Exceeds Limit Permitted", "Error", grConPOAtoNBFC);
                                bRet = false;
                            }
                            else if (obj.NTOBEHOLD < 0)
                            {
                                MessageHelper.Show("Hold Quantity cannot be less than Zero", "Error", grConPOAtoNBFC);
                                bRet = false;
                            }
                            else
                                bRet = true;
                        }
                        else if (OptionName == "brPOAtoNBFCB1466")
                        {
                            if (obj.NSTKPICKUP > obj.NPOAQTY)
                            {
                                MessageHelper.Show("Total Retention Quantity Exceeds Limit Permitted", "Error", grConPOAtoNBFC);
                                bRet = false;
                            }
                            else if (obj.NSTKPICKUP < 0)
                            {
                                MessageHelper.Show("Hold Quantity cannot be less than Zero", "Error", grConPOAtoNBFC);
                                bRet = false;
                            }
                            else
                                bRet = true;
                        }

                        if (!bRet)
                            break;
                    }

                    // bRet is true here only if the last row checked passed. Because the loop
                    // breaks on the first failure, this means every row passed.
                    if (bRet)
                    {
                        IsLoading = true;
                        // The rows are serialized and compressed before upload. The completion
                        // handler passes the uploaded item's name to the server, which reads the
                        // rows from that file.
                        byte[] bInput = ServerSerialization.Client.Serialize(lstData);
                        byte[] bInput1 = DeCompressor.GetCompressedByteArray(bInput);

                        string strFileName = "POAtoNBFC.txt";

                        objUploader = new Uploader(strFileName, bInput1);
                        objUploader.StartUpload();
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);

                        bInput = null;
                        bInput1 = null;
                        strFileName = null;
                    }
                    lstData = null;
                }
            }
            else
            {
                MessageHelper.Show("No Data Found.", "Transfer Problem", grConPOAtoNBFC);
                bRet = false;
            }
            return bRet;
        }

        /// <summary>
        /// Runs when the upload finishes. Only the "Uploaded" state goes on: it rereads the dates
        /// and calls the mode's update service with the uploaded file name and the current
        /// selections. Any exception is written to the error log, not shown.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    DateTime dtPOADate, dtTransDate;
                    if (OptionName == "brPOAtoNBFCB1464")
                    {
                        dtPOADate = DateTime.ParseExact(Convert.ToString(dtPOAHolding.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtTransDate = DateTime.ParseExact(Convert.ToString(dtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        mClient = ServiceFactory.CreateDayToDayClient();
                        mClient.poatonbfcUpdationCompleted += new EventHandler<poatonbfcUpdationCompletedEventArgs>(mClient_poatonbfcUpdationCompleted);
                        // Passes "Y", the stored exchange, book type, settlement and DP, the firm
                        // number, the transfer type and the upper-cased reason. A non-numeric
                        // settlement throws here and is logged by the catch below.
                        mClient.poatonbfcUpdationAsync(e.ItemInfo.Name, "Y", dtPOADate, strExch, strBooktype,
                                                       Convert.ToInt32(strSettlement), dtTransDate, strDpId, strDpCode,
                                                       0, leSecuritiesFirm.Text.Trim(), cboTransferType.Text.Trim(), txtReasonOfTransfer.Text.Trim(), null);
                    }
                    else if (OptionName == "brPOAtoNBFCB1466")
                    {
                        dtPOADate = DateTime.ParseExact(Convert.ToString(dtPOAHolding.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtTransDate = DateTime.ParseExact(Convert.ToString(dtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        mClient = ServiceFactory.CreateDayToDayClient();
                        mClient.poaofftonbfcUpdationCompleted += new EventHandler<poaofftonbfcUpdationCompletedEventArgs>(mClient_poaofftonbfcUpdationCompleted);
                        // The off-market update sends no POA holding date and no reason text,
                        // though dtPOADate is parsed above.
                        mClient.poaofftonbfcUpdationAsync(e.ItemInfo.Name, strExch, strBooktype, Convert.ToInt32(strSettlement), cboTransferType.Text.Trim(),
                                                        dtTransDate, strDpId, strDpCode, 0, leSecuritiesFirm.Text.Trim(), null);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the busy flag. When the error check passes, it shows success only for the result
        /// "99"; any other result shows nothing.
        /// </summary>
        private void mClient_poaofftonbfcUpdationCompleted(object sender, poaofftonbfcUpdationCompletedEventArgs e)
        {
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (e.Result != null)
                    if (e.Result.ToString() == "99")
                        MessageHelper.Show("Transfer Details updated to Sql Server", "Success", grConPOAtoNBFC);
            }
        }

        /// <summary>
        /// Checks the inputs in a fixed order and stops at the first failure with a message that
        /// focuses the field at fault. It then starts the mode's instruction fetch and always
        /// returns true.
        /// </summary>
        private bool Refresh_Click()
        {
            DateTime dtPOADate = DateTime.ParseExact(Convert.ToString(dtPOAHolding.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dtExecDate = DateTime.ParseExact(Convert.ToString(dtExecutionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime dtTransDate = DateTime.ParseExact(Convert.ToString(dtTransferDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // The grid is cleared before validation, so a rejected refresh also leaves the grid
            // empty.
            grConPOAtoNBFC.ItemsSource = null;
 
            // Inclusive range check against the company's financial year start and end; a POA date
            // equal to either bound passes.
            if (dtPOADate < Convert.ToDateTime(CurrentCompany.FinStartdate) || dtPOADate > Convert.ToDateTime(CurrentCompany.FinEnddate))
            {
                MessageHelper.Show("POA Date should fall between the Dates Specified in Setup Parameter", "POA Date Problem", dtPOAHolding);
                return true;
            }
            // The Transfer Date must lie between the opening date and payout date of the
            // settlement last picked in the Exchange / Book Type list. Both bounds are set by the
            // popup handler or by the settlement pre-selected when the list loads. Until then they
            // stay at DateTime.MinValue and this check rejects every date.
            if (dtTransDate < dtOp_Date || dtTransDate > dtPayout_Date_S)
            {
                MessageHelper.Show("Transfer Date should fall between the Opening and Payout Date", "Transfer Date Problem", dtTransferDate);
                return true;
            }
            if (dtExecDate < Convert.ToDateTime(CurrentCompany.FinStartdate) || dtExecDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
            {
                MessageHelper.Show("Execution Date should fall between the Dates Speciffied in Setup Parameter", "Execution Date Problem", dtExecutionDate);
                return true;
            }
            if (string.IsNullOrEmpty(strExch))
            {
                MessageHelper.Show("Please Select Exchange", "Exchange Problem", cboExchangeBooktype);
                return true;
            }
            if (OptionName == "brPOAtoNBFCB1464")
            {
                if (Convert.ToDouble(txtMarketCap.Text.Trim()) <= 0)
                {
                    MessageHelper.Show("Market Capitalization Shares has to be maintainted", "Market Problem", txtMarketCap);
                    return true;
                }
                else if (Convert.ToDouble(txtMarketCap.Text.Trim()) >= 100)
                {
                    MessageHelper.Show("Market Capitalization Shares cannot be Greater than 100 %", "Market Problem", txtMarketCap);
                    return true;
                }
                else
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.poatonbfcinstructionCompleted += new EventHandler<poatonbfcinstructionCompletedEventArgs>(mClient_poatonbfcinstructionCompleted);
                    // Convert.ToInt32 on the boxed check state gives 1 when checked and 0 when
                    // unchecked or indeterminate.
                    mClient.poatonbfcinstructionAsync(dtPOADate, cboTransferType.Text, dtExecDate, strExch, strBooktype,
                                                    Convert.ToInt32(strSettlement), Convert.ToInt32(chkBenApprove.IsChecked), strDpId, strDpCode,
                                                    leSecuritiesFirm.Text, Convert.ToDouble(txtMarketCap.Text), null);
                }
            }
            else if (OptionName == "brPOAtoNBFCB1466")
            {
                // An ID starting with "IN" picks the first depository label and any other ID the
                // second. The DP ID is also passed again with the DP code, and a fixed source
                // label is sent.
                string strDP = string.Empty;

                if (strDpId.StartsWith("IN"))
                    strDP = "NSDL";
                else
                    strDP = "CDSL";

                IsLoading = true;
                mClient = ServiceFactory.CreateDayToDayClient();
                mClient.poaofftobeninstructionCompleted += new EventHandler<poaofftobeninstructionCompletedEventArgs>(mClient_poaofftobeninstructionCompleted);
                mClient.poaofftobeninstructionAsync(dtPOADate, strDpId, strDP, "Oracle", dtExecDate, strDpId, strDpCode, leSecuritiesFirm.Text, null);
                strDP = null;
            }
            return true;
        }

        /// <summary>
        /// Handles the off-market fetch: it unsubscribes itself, deserializes the rows into
        /// lstPOAToNBFC, and binds a sorted copy to the grid. An empty or null result shows
        /// "Details does not Exist".
        /// </summary>
        private void mClient_poaofftobeninstructionCompleted(object sender, poaofftobeninstructionCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.poaofftobeninstructionCompleted -= new EventHandler<poaofftobeninstructionCompletedEventArgs>(mClient_poaofftobeninstructionCompleted);
            // Resets the list before the checks, so a failed call leaves an empty list, not the
            // previous rows.
            lstPOAToNBFC = new List<POAtoNBFCSC>();

            // ErrorHandle must report no error before the result is deserialized; when it fails,
            // neither the grid nor the message below is touched.
            if (DeCompressor.ErrorHandle(e.Error, "", dtTransactionDate, ""))
                if (DeCompressor.Execute<List<POAtoNBFCSC>>(e.Result, out lstPOAToNBFC))
                {
                    if (lstPOAToNBFC != null)
                    {
                        if (lstPOAToNBFC.Count > 0)
                        {
                            lstTemp = lstPOAToNBFC.OrderBy(p => p.CCLIENTNAME).ThenBy(p => p.CSCRIPNAME).ToList();
                            // Setting the source to null first makes the grid rebind even when the
                            // new list looks the same.
                            grConPOAtoNBFC.ItemsSource = null;
                            grConPOAtoNBFC.ItemsSource = lstTemp;
                            chkMarkQtyZero.IsEnabled = true;
                        }
                        else
                            MessageHelper.Show("Details does not Exist for this Criteria", "Error", dtTransactionDate);
                    }
                    else
                        MessageHelper.Show("Details does not Exist for this Criteria", "Error", dtTransactionDate);
                }
        }

        /// <summary>
        /// Lets the base control show the shortcut grid built in ShortCutBind.
        /// </summary>
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Fills the shortcut help grid. The Save row also carries the mode's role key, the same
        /// key CheckRole sends.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lsttbllds = new List<tbllds>();

            lsttbllds.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = OptionName == "brPOAtoNBFCB1464" ? "FUNDINGSTOCKTRANSFER" : "OFFMARKETTRANSFER" });
            lsttbllds.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lsttbllds.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lsttbllds.Add(new tbllds() { STr1 = "Spacebar", STr3 = "To Select a Row" });
            lsttbllds.Add(new tbllds() { STr1 = "Grid Green Indicator", STr2 = "Eligible ISIN" });

            ShortcutKeyInfo.FillGrid(lsttbllds, true);
            lsttbllds = null;
        }

        /// <summary>
        /// Checks that the transaction date lies within the company's start and end dates, parsed
        /// as dd/MM/yyyy, then fetches that date's exchange and settlement rows. Either bound fails
        /// with the same message.
        /// </summary>
        private void getExchangeCode()
        {
            DateTime dtStartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
            DateTime dtEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;

            // A positive Compare means the start date is later than the transaction date, so the
            // transaction date is too early. The next branch catches a date later than the end
            // date.
            if (DateTime.Compare(dtStartDate, dtTransactionDate.DateTime) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTransactionDate);
                return;
            }
            else if (DateTime.Compare(dtTransactionDate.DateTime, dtEndDate) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTransactionDate);
                return;
            }

            DateTime dtBillDate = DateTime.ParseExact(Convert.ToString(dtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            IsLoading = true;
            mClient = ServiceFactory.CreateDayToDayClient();
            mClient.getExchangeOfDateCompleted += new EventHandler<getExchangeOfDateCompletedEventArgs>(mClient_getExchangeOfDateCompleted);
            mClient.getExchangeOfDateAsync(dtBillDate);
        }

        /// <summary>
        /// Starts the DP and firm number fetch that runs once at construction. The handler
        /// preselects the first row of each list.
        /// </summary>
        private void getDPDetails()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateDayToDayClient();
            mClient.getDPDetAndFirmNumCompleted += new EventHandler<getDPDetAndFirmNumCompletedEventArgs>(mClient_getDPDetAndFirmNumCompleted);
            mClient.getDPDetAndFirmNumAsync();
        }

        /// <summary>
        /// Copies the chosen settlement row into the shared fields that Refresh, Save and the
        /// export header read. An empty selection leaves the previous values in place.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed_1(object sender, ClosePopupEventArgs e)
        {
            POAtoNBFCSC item = cboExchangeBooktype.SelectedItem as POAtoNBFCSC;

            if (item != null)
            {
                strSettlement = item.CVALLAN;
                strBooktype = item.CGROUPCODE;
                strBooktypeName = item.CGROUPNAME;
                strExch = item.CEXCHCODE;
                strOp_Date = item.OP_DATE.ToString("dd/MM/yyyy");
                // CL_DATE goes through Convert.ToDateTime while OP_DATE is formatted directly, so
                // CL_DATE may be any value Convert can parse.
                strCl_Date = Convert.ToDateTime(item.CL_DATE).ToString("dd/MM/yyyy");
                dtOp_Date = item.OP_DATE;
                dtPayout_Date_S = item.PAYOUT_DATE_S;

                cboExchangeBooktype.Text = strExch + "-" + strBooktypeName + "-" + strSettlement;
                ToolTipService.SetToolTip(cboExchangeBooktype, cboExchangeBooktype.Text.Trim());
            }
            item = null;
        }

        /// <summary>
        /// Fetches exchanges only when keyboard focus has really left the date editor. A LostFocus
        /// raised as focus moves inside the editor is ignored.
        /// </summary>
        private void dtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!dtTransactionDate.IsKeyboardFocusWithin)
                getExchangeCode();
        }

        /// <summary>
        /// Stores the chosen DP code and ID and shows them as "code-ID", the same format the load
        /// handler uses.
        /// </summary>
        private void leDPDetails_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            POAtoNBFCSC item = leDPDetails.SelectedItem as POAtoNBFCSC;

            if (item != null)
            {
                strDpCode = item.CDPCODE;
                strDpId = item.CDPID;
                leDPDetails.Text = strDpCode + "-" + strDpId;
                ToolTipService.SetToolTip(leDPDetails, leDPDetails.Text.Trim());
            }
            item = null;
        }

        /// <summary>
        /// Checks the edited row against the same limits Save uses. On failure it shows the message
        /// and moves focus back to the row and quantity column, but keeps the value, so Save
        /// rejects it later unless it is changed.
        /// </summary>
        private void grVwPOAtoNBFC_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            POAtoNBFCSC item = e.Row as POAtoNBFCSC;

            // Captured before the message box, which can move focus, so the same row can be
            // refocused.
            int iFocusRow = grVwPOAtoNBFC.FocusedRowHandle;

            if (OptionName == "brPOAtoNBFCB1464")
            {
                if (item.NTOBEHOLD > item.NCURRENTSTOCK)
                {
                    MessageHelper.Show("Total Retention Quantity Exceeds Limit Permitted", "Error", grConPOAtoNBFC);
                    grConPOAtoNBFC.CurrentColumn = grConPOAtoNBFC.Columns["NTOBEHOLD"];
                    grVwPOAtoNBFC.FocusedRowHandle = iFocusRow;
                }
                else if (item.NTOBEHOLD < 0)
                {
                    MessageHelper.Show("Hold Quantity cannot be less than Zero", "Error", grConPOAtoNBFC);
                    grConPOAtoNBFC.CurrentColumn = grConPOAtoNBFC.Columns["NTOBEHOLD"];
                    grVwPOAtoNBFC.FocusedRowHandle = iFocusRow;
                }
            }
            else if (OptionName == "brPOAtoNBFCB1466")
            {
                if (item.NSTKPICKUP > item.NPOAQTY)
                {
                    MessageHelper.Show("Total Retention Quantity Exceeds Limit Permitted", "Error", grConPOAtoNBFC);
                    grConPOAtoNBFC.CurrentColumn = grConPOAtoNBFC.Columns["NSTKPICKUP"];
                    grVwPOAtoNBFC.FocusedRowHandle = iFocusRow;
                }
                else if (item.NSTKPICKUP < 0)
                {
                    MessageHelper.Show("Hold Quantity cannot be less than Zero", "Error", grConPOAtoNBFC);
                    grConPOAtoNBFC.CurrentColumn = grConPOAtoNBFC.Columns["NSTKPICKUP"];
                    grVwPOAtoNBFC.FocusedRowHandle = iFocusRow;
                }
            }
            item = null;

        }
        private void cboTransferType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            ToolTipService.SetToolTip(cboTransferType, cboTransferType.Text.Trim());
        }
        /// <summary>
        /// Upper-cases the reason on each key release; this text is sent with the funding mode
        /// update.
        /// </summary>
        private void txtReasonOfTransfer_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            txtReasonOfTransfer.Text = txtReasonOfTransfer.Text.ToUpper();
        }

        /// <summary>
        /// After a Yes, sets every fetched row's Ben. Qty to 0 and rebinds the grid to the unsorted
        /// lstPOAToNBFC. After that, off-market Save filters out every row and uploads nothing.
        /// </summary>
        private void chkMarkQtyZero_Checked(object sender, RoutedEventArgs e)
        {
            if (grConPOAtoNBFC.ItemsSource == null)
            {
                MessageHelper.Show("No Data Found", "No Data Found", leSecuritiesFirm);
                return;
            }

            ErrorWindow.Result ret2 = MessageHelper.Show("Do you want to make all Ben Qty Zero?", "Alert", MsgBoxBtnType.YesNo);
            if (ret2 == ErrorWindow.Result.Yes)
            {

                // Changes the rows in lstPOAToNBFC, the list Save reads, then resets the source so
                // the grid shows the zeros.
                lstPOAToNBFC.ForEach(x => x.NSTKPICKUP = 0);
                grConPOAtoNBFC.ItemsSource = null;
                grConPOAtoNBFC.ItemsSource = lstPOAToNBFC;

                // Focus is set through the dispatcher so it runs after the message box has closed.
                MyExtendedMethods.BeginInvoke(Dispatcher, new System.Action(() => { chkMarkQtyZero.Focus(); }));
            }
            else
            {
                // Declining unchecks the box, so checking it again asks again; unchecking does not
                // raise Checked.
                chkMarkQtyZero.IsChecked = false;
                MyExtendedMethods.BeginInvoke(Dispatcher, new System.Action(() => { chkMarkQtyZero.Focus(); }));

            }
        }
        #region "Service Events"

        /// <summary>
        /// Reads the first result element as the Save permission: it enables or disables the Save
        /// button and warns when access is denied. A null or empty result changes nothing.
        /// </summary>
        private void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                if (e.Result != null && e.Result.Count > 0)
                {
                    ActControl.EnableButton(ButtonType.SaveButton, Convert.ToBoolean(e.Result[0]));
                    if (!Convert.ToBoolean(e.Result[0]))
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Loads the settlement rows for the transaction date into cboExchangeBooktype,
        /// unsubscribing itself first so a reused client does not handle the next reply twice.
        /// </summary>
        private void mClient_getExchangeOfDateCompleted(object sender, getExchangeOfDateCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getExchangeOfDateCompleted -= new EventHandler<getExchangeOfDateCompletedEventArgs>(mClient_getExchangeOfDateCompleted);
            lstExchange = new List<POAtoNBFCSC>();

            if (DeCompressor.ErrorHandle(e.Error, "", dtTransactionDate))
                if (DeCompressor.Execute<List<POAtoNBFCSC>>(e.Result, out lstExchange))
                {
                    if (lstExchange != null)
                    {
                        if (lstExchange.Count > 0)
                        {
                            // The first returned settlement is pre-selected. It sets the exchange,
                            // book type, settlement and the opening and payout dates.
                            cboExchangeBooktype.ItemsSource = null;
                            cboExchangeBooktype.ItemsSource = lstExchange;
                            // These fields take the same values the popup handler sets, so Refresh
                            // and Save work without a manual pick.
                            strExch = lstExchange[0].CEXCHCODE;
                            strBooktypeName = lstExchange[0].CGROUPNAME;
                            strBooktype = lstExchange[0].CGROUPCODE;
                            strSettlement = lstExchange[0].CVALLAN;
                            strOp_Date = lstExchange[0].OP_DATE.ToString("dd/MM/yyyy");
                            strCl_Date = Convert.ToDateTime(lstExchange[0].CL_DATE).ToString("dd/MM/yyyy");
                            dtOp_Date = lstExchange[0].OP_DATE;
                            dtPayout_Date_S = lstExchange[0].PAYOUT_DATE_S;
                            cboExchangeBooktype.Text = strExch + "-" + strBooktypeName + "-" + strSettlement;
                            ToolTipService.SetToolTip(cboExchangeBooktype, cboExchangeBooktype.Text.Trim());
                            cboExchangeBooktype.Focus();
                        }
                        else
                            MessageHelper.Show("No Details Exist for this Criteria", "Transaction Date Problem", dtTransactionDate);
                    }
                    else
                        MessageHelper.Show("No Details Exist for this Criteria", "Transaction Date Problem", dtTransactionDate);
                }
        }

        /// <summary>
        /// Handles the funding mode fetch the same way as the off-market handler: it resets the
        /// list, deserializes, binds the grid sorted by client and then scrip, and enables the
        /// mark-zero check.
        /// </summary>
        private void mClient_poatonbfcinstructionCompleted(object sender, poatonbfcinstructionCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.poatonbfcinstructionCompleted -= new EventHandler<poatonbfcinstructionCompletedEventArgs>(mClient_poatonbfcinstructionCompleted);
            lstPOAToNBFC = new List<POAtoNBFCSC>();

            if (DeCompressor.ErrorHandle(e.Error, "", dtTransactionDate, ""))
                if (DeCompressor.Execute<List<POAtoNBFCSC>>(e.Result, out lstPOAToNBFC))
                {
                    if (lstPOAToNBFC != null)
                    {
                        if (lstPOAToNBFC.Count > 0)
                        {
                            lstTemp = lstPOAToNBFC.OrderBy(p => p.CCLIENTNAME).ThenBy(p => p.CSCRIPNAME).ToList();
                            grConPOAtoNBFC.ItemsSource = null;
                            grConPOAtoNBFC.ItemsSource = lstTemp;
                            chkMarkQtyZero.IsEnabled = true;
                        }
                        else
                            MessageHelper.Show("Details does not Exist for this Criteria", "Error", dtTransactionDate);
                    }
                    else
                        MessageHelper.Show("Details does not Exist for this Criteria", "Error", dtTransactionDate);
                }

        }

        /// <summary>
        /// Splits the reply into two lists: index 0 holds DP rows and index 1 firm numbers. The
        /// first entry of each is preselected, and each empty list shows its own "Details does not
        /// Exist" message.
        /// </summary>
        private void mClient_getDPDetAndFirmNumCompleted(object sender, getDPDetAndFirmNumCompletedEventArgs e)
        {
            IsLoading = false;

            // Returns early once the screen is closing, before touching controls that Dispose may
            // already have cleared.
            if (isClosing)
                return;

            mClient.getDPDetAndFirmNumCompleted -= new EventHandler<getDPDetAndFirmNumCompletedEventArgs>(mClient_getDPDetAndFirmNumCompleted);
            List<ListContainer> Container = new List<ListContainer>();
            lstDPDetails = new List<POAtoNBFCSC>();
            lstFirmNum = new List<POAtoNBFCSC>();

            if (DeCompressor.ErrorHandle(e.Error, "", dtTransactionDate))
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out Container))
                {
                    if (Container != null)
                    {
                        // Reads the container by position, so the reply must hold at least two
                        // lists in this order.
                        lstDPDetails = DeCompressor.Execute<List<POAtoNBFCSC>>(Container[0].ListItem);
                        lstFirmNum = DeCompressor.Execute<List<POAtoNBFCSC>>(Container[1].ListItem);

                        if (lstDPDetails != null && lstDPDetails.Count > 0)
                        {
                            leDPDetails.ItemsSource = null;
                            leDPDetails.ItemsSource = lstDPDetails;
                            strDpCode = lstDPDetails[0].CDPCODE;
                            strDpId = lstDPDetails[0].CDPID;
                            leDPDetails.Text = strDpCode + "-" + strDpId;
                            ToolTipService.SetToolTip(leDPDetails, leDPDetails.Text.Trim());
                        }
                        else
                            MessageHelper.Show("Details does not Exist", "", dtTransactionDate);

                        if (lstFirmNum != null && lstFirmNum.Count > 0)
                        {
                            leSecuritiesFirm.ItemsSource = null;
                            leSecuritiesFirm.ItemsSource = lstFirmNum;
                            leSecuritiesFirm.DisplayMember = "CFIRMNUMBER";
                            leSecuritiesFirm.ValueMember = "CFIRMNUMBER";
                            // Index 0 selects the first firm; its CFIRMNUMBER text is what Refresh
                            // and the update calls send.
                            leSecuritiesFirm.SelectedIndex = 0;
                        }
                        else
                            MessageHelper.Show("Details does not Exist", "", dtTransactionDate);
                    }
                    else
                        MessageHelper.Show("Details does not Exist", "", dtTransactionDate);
                }
            Container = null;
        }

        /// <summary>
        /// Handles the funding mode update reply: it clears the busy flag and shows success only
        /// when the result is "99".
        /// </summary>
        private void mClient_poatonbfcUpdationCompleted(object sender, poatonbfcUpdationCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (e.Result != null)
                    if (e.Result.ToString() == "99")
                        MessageHelper.Show("Transfer Details updated to Sql Server", "Success", grConPOAtoNBFC);
            }
        }

        #endregion
        #region IBaseControl Members

        /// <summary>
        /// Returns the title for the mode; any name other than the funding one gets the off-market
        /// title. It also stores the title in _Title for Save's message.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brPOAtoNBFCB1464")
                _Title = "POA A/c to NBFC Transfer";
            else
                _Title = "POA A/c to NBFC Transfer(Off Market Transfer)";

            return _Title;
        }

        /// <summary>
        /// The transaction date editor gets first focus, since leaving it starts the exchange fetch
        /// that every later step needs.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtTransactionDate; }
        }

        /// <summary>
        /// Detaches the control event handlers and aborts and unhooks the current service clients.
        /// It then clears the lists, selection strings and named controls so the disposed screen
        /// holds no references.
        /// </summary>
        public void Dispose()
        {
            cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed_1);
            dtTransactionDate.LostFocus -= new RoutedEventHandler(dtTransactionDate_LostFocus);
            leDPDetails.PopupClosed -= new ClosePopupEventHandler(leDPDetails_PopupClosed);
            grVwPOAtoNBFC.CellValueChanged -= new CellValueChangedEventHandler(grVwPOAtoNBFC_CellValueChanged);
            cboTransferType.PopupClosed -= new ClosePopupEventHandler(cboTransferType_PopupClosed);
            chkMarkQtyZero.Checked -= new RoutedEventHandler(chkMarkQtyZero_Checked);
            txtReasonOfTransfer.KeyUp -= new KeyEventHandler(txtReasonOfTransfer_KeyUp);


            if (mClient != null)
            {
                // The client is aborted before its handlers are removed, so a reply still pending
                // does not reach this screen.
                mClient.Abort();
                mClient.getExchangeOfDateCompleted -= new EventHandler<getExchangeOfDateCompletedEventArgs>(mClient_getExchangeOfDateCompleted);
                mClient.getDPDetAndFirmNumCompleted -= new EventHandler<getDPDetAndFirmNumCompletedEventArgs>(mClient_getDPDetAndFirmNumCompleted);
                mClient.poatonbfcUpdationCompleted -= new EventHandler<poatonbfcUpdationCompletedEventArgs>(mClient_poatonbfcUpdationCompleted);
                mClient.poatonbfcinstructionCompleted -= new EventHandler<poatonbfcinstructionCompletedEventArgs>(mClient_poatonbfcinstructionCompleted);
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            // Clearing the option name makes any later branch on the mode match neither known
            // option.
            OptionName = null;
            lstExchange = null;
            lstDPDetails = null;
            lstFirmNum = null;
            lstPOAToNBFC = null;
            lstTemp = null;


            grdColumnGenerate = null;
            strBooktype = null;
            strBooktypeName = null;
            strSettlement = null;
            strExch = null;
            strOp_Date = null;
            strCl_Date = null;
            strDpId = null;
            strDpCode = null;

            objUploader = null;
            DataContext = null;
            Content = null;
            _CurrActionControl = null;

            MainLayout = null;
            dtTransactionDate = null;
            lblexchandbooktype = null;
            cboExchangeBooktype = null;
            leDPDetails = null;
            chkBenApprove = null;
            dtPOAHolding = null;
            dtTransferDate = null;
            dtExecutionDate = null;
            txtMarketCap = null;
            leSecuritiesFirm = null;
            cboTransferType = null;
            lblReason = null;
            txtReasonOfTransfer = null;
            ActControl = null;
            grConPOAtoNBFC = null;
            grVwPOAtoNBFC = null;
        }

        #endregion

    }
}
