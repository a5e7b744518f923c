/*
 * Drives an auto square-off screen: a refresh asks the main-reports service for position details
 * and a per-client summary, binds both to grids, and hides clients listed in an imported CSV. Rows
 * are split by NINTERNETSOFTWARE and written as two order CSV layouts (SqOff1.csv and SqOff2.csv),
 * which are zipped and offered for saving. Save uploads the compressed detail list and then sends
 * the on-screen parameters with the uploaded file name. Reconcile pulls sold amounts from the
 * service and merges them into the summary by client code. The two lists, the imported client list
 * and the current service client are shared fields that each step reads from the one before it, so
 * refresh must complete before export, save, exclusion or reconcile has data to work on.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using System.Windows.Documents;
using DevExpress.Xpf.Grid;
using System.Reflection;
using System.Linq;
using FenraTo.LDErrorWriter;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Globalization;
using System.Windows.Documents;
using System.IO;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Controls;
using Model;



namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for AutoSqaureOffValues.xaml
    /// </summary>
    public partial class AutoSqaureOffValues : BaseControl, IBaseControl
    {
        /// <summary>
        /// Parsed in SetRecord from dd/MM/yyyy strings passed to the constructor. tdTrandate is the
        /// date every service call sends, and tdMarketdate is also sent by refresh.
        /// </summary>
        DateTime tdMarketdate;
        DateTime tdPoadate;
        DateTime tdiLiquidatetdate;
        DateTime tdTrandate;
        /// <summary>
        /// Scratch strings reused by Gridcolumngenerator for each grid in turn. Each holds
        /// pipe-separated entries, and entry i of every string describes column i.
        /// </summary>
        string lcFieldHeader;
        string lnColumnWidth;
        string lcDataType;
        string lcFieldName;
        string lcColumnVisible;
        string lcColumnSummary;
        
        /// <summary>
        /// Full detail rows from the last refresh. Exclusion only flags rows here (IGNORECLIENT
        /// "Y") and never removes them, so Export and Save still see every row.
        /// </summary>
        ObservableCollection<GetPositionSquareOff> mListAutoPosDetails = null;
        /// <summary>
        /// Per-client summary rows from the last refresh. Reconcile replaces this collection with
        /// the joined rows that matched the service's sold amounts.
        /// </summary>
        ObservableCollection<GetPositionSquareOff> mListAutoPosiSummary = null;
        /// <summary>
        /// Detail rows whose IGNORECLIENT is "N". Rebuilt by ExcludeClient and again by the Export
        /// click before the CSV files are written.
        /// </summary>
        List<GetPositionSquareOff> mListafterExclclient = null;
        /// <summary>
        /// Items for the two combo boxes, built in Fillcombo.
        /// </summary>
        List<tblld> Ecode = null;
        List<tblld> Ecode1 = null;
        /// <summary>
        /// Client codes from imported CSV files. The list is never cleared, so each import adds to
        /// the codes already held, and a later refresh applies them again.
        /// </summary>
        List<string> mClientlist = new List<string>();
        /// <summary>
        /// Column builder used by Gridcolumngenerator for both grids.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Replaced with a fresh dialog on every export. The one created here is only a placeholder
        /// until then.
        /// </summary>
        SaveFileDialog objSFD = new SaveFileDialog();
        string lcFilename = string.Empty;
        /// <summary>
        /// Header text built by GenerateReportCode and shared by both grid views and the Excel
        /// export.
        /// </summary>
        string strReoprtHeader = string.Empty;
        /// <summary>
        /// Both values are stored unchanged from the constructor and forwarded as the last two
        /// arguments of the refresh service call.
        /// </summary>
        int tnIgnoresebimtf = 0;
        int tnSebimtfproductcode = 0;

        /// <summary>
        /// Replaced with a new client by every refresh, save or reconcile. Completion handlers
        /// detach themselves from whichever client this field holds when they run.
        /// </summary>
        MainReportsServiceClient mclient = null;
        

        /// <summary>
        /// All date strings must be in dd/MM/yyyy form. ParseExact throws FormatException
        /// otherwise, and nothing here catches it, so construction fails.
        /// </summary>
        public AutoSqaureOffValues(string tdmarketdate, string tdilliquiddate, string tdPoadate, string tdcurrent, int tnPreviousyear,int lnIgnoresebimtf,int lnSebimtfproductcode)
        {
            InitializeComponent();
            // Makes btnBasic the action strip that the base control routes commands to.
            _CurrActionControl = btnBasic;
            tnIgnoresebimtf = lnIgnoresebimtf;
            tnSebimtfproductcode = lnSebimtfproductcode;

            // ActionFunction must run before anything can fire a button callback, and SetRecord
            // must run before GenerateReportCode because the header reads dtTransaction.
            ActionFunction();
            SetRecord(tdmarketdate, tdilliquiddate, tdPoadate, tdcurrent, tnPreviousyear);
            Fillcombo();
            Gridcolumngenerator();
            GenerateReportCode();

        }

        /// <summary>
        /// Sets the three stored dates and the transaction date editor, then resets the parameter
        /// boxes to their defaults. tnPrevious value 1 ticks the previous-year box; any other value
        /// clears it.
        /// </summary>
        void SetRecord(string tdMarket, string tdLiduid, string tdPoa, string tdCurdt, int lnPrevious)
        {
            tdMarketdate = DateTime.ParseExact(Convert.ToString(tdMarket).ToString(),
               "dd/MM/yyyy",
               new System.Globalization.CultureInfo("en-GB"));

            tdiLiquidatetdate = DateTime.ParseExact(Convert.ToString(tdLiduid).ToString(),
                 "dd/MM/yyyy",
                 new System.Globalization.CultureInfo("en-GB"));

            tdPoadate = DateTime.ParseExact(Convert.ToString(tdPoa).ToString(),
                 "dd/MM/yyyy",
                 new System.Globalization.CultureInfo("en-GB"));

            // The editor is loaded first, and tdTrandate is then read back from it rather than
            // parsed straight from tdCurdt.
            dtTransaction.EditValue = DateTime.ParseExact(tdCurdt, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // Takes the first ten characters of the editor's DateTime string and parses them as
            // dd/MM/yyyy. This succeeds only when the current culture writes dates starting with
            // day/month/four-digit year. For example, "05/04/2024 00:00:00" yields 5 April 2024.
            tdTrandate = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            mListafterExclclient = new List<GetPositionSquareOff>();
            chkPreviousyear.IsChecked = lnPrevious == 1;
            SetDefaultValues();
        }

        /// <summary>
        /// Also called after a successful export, so any values typed before the export are reset
        /// to these defaults.
        /// </summary>
        void SetDefaultValues()
        {
            ntxtMinBrok.Text = "50";
            ntxtBrokPerc.Text = "1";
            ntxtIgnoreAmount.Text = "500";
            // ExportDataGrid compares against a literal 1000000 rather than reading this box, so
            // editing it changes only the value sent by Save, not the limit/market split in the
            // CSV files.
            ntxtLimitOrder.Text = "1000000";
            ntxtSquareOffMarketPerc.Text = "5";
        }
        
        #region Action Control Handles
        public string GetTitle()
        {
            return "Auto Position Square-Off";
        }
        /// <summary>
        /// The transaction date editor receives focus first when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl { get { return dtTransaction; } }
        /// <summary>
        /// Binds each action-strip button to its handler. Every delegate returns true whatever the
        /// handler did, and the Browse button runs reconciliation.
        /// </summary>
        void ActionFunction()
        {
            btnBasic.OkFunc = delegate()
            {
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.RefreshFunc = delegate()
            {
                btnBasic_RefreshClick();
                return true;
            };
            btnBasic.ExportFunc = delegate()
            {
                btnBasic_ExportClick();
                return true;
            };
            btnBasic.ExportToExcelFunc = delegate()
            {
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.ImportFunc = delegate()
            {
                btnBasic_ImportClick();
                return true;
            };
            btnBasic.BrowseFunc = delegate()
            {
                btnBasic_ReconcileClick();
                return true;
            };
        }
        /// <summary>
        /// Parameters are ordered Ok, Refresh, Export, Import. Callers pass, for example, (false,
        /// true, false, false) to leave only Refresh usable after a failure.
        /// </summary>
        void EnableDisable(bool lbOk, bool lbRefresh, bool lbExport, bool lbImport)
        {
            btnBasic.EnableButton(ButtonType.Import, lbImport);
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.Export, lbExport);
            btnBasic.EnableButton(ButtonType.Ok, lbOk);
        }

        #endregion

        #region Export To Irep

        /// <summary>
        /// Chooses output by the format argument. Every call in this file passes "T1" as the
        /// format, so the default branch returns the text unchanged. For example,
        /// FormatField("Symbol", "T1", "ItemStyle") returns "Symbol".
        /// </summary>
        static string FormatField(string data, string format,string lcStyle)
        {
            var lcresult = format;

            switch (lcresult)
            {
                case "XML":
                    // Builds one spreadsheet-XML cell with lcStyle as its style id and the trimmed
                    // text as string data.
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", data.Trim());
                case "CSV":
                    // Wraps the value in double quotes after escaping embedded quotes and removing
                    // CR and LF characters.
                    return (string.Format("\"{0}\"", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", "")));
                default:
                    return data;
            }
        }



        /// <summary>
        /// Joins the fields with commas and ends the line. strFormat and lcStyle play no part.
        /// Fields are not quoted, so callers strip commas from data values to keep each field in
        /// its own column.
        /// </summary>
        void BuildStringOfRow(System.Text.StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle)
        {
            strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
        }

        /// <summary>
        /// Returns the text with quotes escaped and CR/LF removed, without surrounding quotes. The
        /// format and lcStyle arguments are not used.
        /// </summary>
        static string NumberFormatField(string data, string format, string lcStyle)
        {
            return string.Format("{0}", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));
        }

        /// <summary>
        /// Writes up to two CSV files and zips them. Rows with NINTERNETSOFTWARE equal to 1 go to
        /// SqOff1.csv in a 26-column layout, and all other rows go to SqOff2.csv in a 21-column
        /// layout. A file is written only when its group has rows. The parameter hides the field of
        /// the same name, so only the filtered list passed in is exported.
        /// </summary>
        void ExportDataGrid(ObservableCollection<GetPositionSquareOff> mListAutoPosDetails)
        {
               string path = "";
               string path1 = "";
            try
            {
                // Nothing has been loaded until a refresh has bound the details grid.
                if (gcAutoSquareOffDetails.ItemsSource == null) return;
                   
                List<GetPositionSquareOff> ListfSwing = mListAutoPosDetails.Where(x => x.NINTERNETSOFTWARE.Equals(1)).ToList();
                
                if (ListfSwing != null && ListfSwing.Count > 0)
                {
                    var strBuilder = new System.Text.StringBuilder();
                    List<string> objF = new List<string>();
                    string lcStyle = "T1";
                    // Header row for the first layout. Each data row below must add its fields in
                    // this same order, 26 in all.
                    objF.Add(FormatField("Exchange", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Symbol", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Code", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Series", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("ExpiryDate", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("StrikePrice", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("InstrumentType", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Option Type", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("TradingAccount", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Type", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("BuySell", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("OrderType", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Order Category", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("TotalQty", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Price", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("ProCli", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("ClientID", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("CPBroker", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("OC", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("CU", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Disclosed Qty", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Trig.Price", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Validity", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("AucNo", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("S.days", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Delivery Type", lcStyle, "ItemStyle"));

                    BuildStringOfRow(strBuilder, objF, lcStyle, "");

                    // Each data row sends TOSELLQTY as the quantity, OOWNCODE as the client id and
                    // fixed order attributes for the rest.
                    for (int i = 0; i <= ListfSwing.Count - 1; i++)
                    {
                        objF.Clear();
                        // When the exchange combo shows "NSE" and the row has no SERIES, the row
                        // is labelled "BSE". Otherwise the combo text is used as the exchange.
                        objF.Add(FormatField(string.IsNullOrWhiteSpace(ListfSwing[i].SERIES) && CboExch.DisplayText == "NSE" ? "BSE" : CboExch.DisplayText, lcStyle, "ItemStyle"));
                        objF.Add(FormatField(ListfSwing[i].SYMBOL.ToString().Replace(",", ""), lcStyle, "ItemStyle"));
                        // The Code column is filled with STKCODE only in the same blank-series NSE
                        // case, and is empty otherwise.
                        objF.Add(FormatField(string.IsNullOrWhiteSpace(ListfSwing[i].SERIES) && CboExch.DisplayText == "NSE" ? ListfSwing[i].STKCODE.ToString().Replace(",", "") : "", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(ListfSwing[i].SERIES.ToString().Replace(",", ""), lcStyle, "ItemStyle"));
                        objF.Add(FormatField("" , lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("DELIVERY", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NORMAL", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("S", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NL", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(Convert.ToDouble(ListfSwing[i].BUKPLUSBRKG) > 1000000 ? "LO" : "MO", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(ListfSwing[i].TOSELLQTY.ToString().Replace(",", ""), lcStyle, "ItemStyle"));
                        objF.Add(FormatField(Convert.ToDouble(ListfSwing[i].BUKPLUSBRKG) > 1000000 ?  Convert.ToString(ListfSwing[i].MARKET).Replace(",",""): "0", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("CLI", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(ListfSwing[i].OOWNCODE.ToString().Replace(",",""), lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("O", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("DAY", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("BENEFICIARY", lcStyle, "ItemStyle"));

                        BuildStringOfRow(strBuilder, objF, lcStyle, "");
                    }

                    int intTextLenth = strBuilder.Length;
                     path="";
                    // The file is written under the download path from bllBase with a fixed name,
                    // so each export overwrites the previous SqOff1.csv.
                    path = bllBase.getDownloadPath() + "SqOff1.csv";
                    StreamWriter csvWriter = new StreamWriter(path);
                    // Copies the buffer character by character, dropping each '$' together with
                    // the character after it. For example, "A$BC" is written as "AC".
                    for (int i = 0; i < intTextLenth; i++)
                    {

                        if (strBuilder[i] == Convert.ToChar("$"))
                        {
                            i = i + 1;
                            csvWriter.Write("");
                        }
                        else
                        {
                            csvWriter.Write(strBuilder[i]);
                        }
                    }
                    csvWriter.Flush();
                    csvWriter.Close();
                    csvWriter.Dispose();
                }

                // Rows not marked 1 use the second layout.
                List<GetPositionSquareOff> ListNfSwing = mListAutoPosDetails.Where(x => !x.NINTERNETSOFTWARE.Equals(1)).ToList();

                if (ListNfSwing != null && ListNfSwing.Count > 0)
                {
                    var strBuilder = new System.Text.StringBuilder();
                    List<string> objF = new List<string>();
                    string lcStyle = "T1";
                    // Header row for the second layout. The 21 fields added per row below follow
                    // this order.
                    objF.Add(FormatField("Exchange", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Series", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("ScripCode", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Option Type", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("StrikePrice", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("ExpiryDate", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Price", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("TotalQty", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Disclosed Qty", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("BuySell", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Order Type", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Trig.Price", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Proprietory/Client", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Product", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Order Validity", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("ClientID", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Vaild till date", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Custodian Participant Code", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Remarks", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Market Protection%", lcStyle, "ItemStyle"));
                    objF.Add(FormatField("Valid till time", lcStyle, "ItemStyle"));

                    BuildStringOfRow(strBuilder, objF, lcStyle, "");

                    for (int i = 0; i <= ListNfSwing.Count - 1; i++)
                    {
                        objF.Clear();
                        string lcVendor = string.Empty;
                        // Applies the same blank-series NSE rule as the first layout to relabel
                        // the exchange as "BSE".
                        objF.Add(FormatField((string.IsNullOrWhiteSpace(ListNfSwing[i].SERIES) && CboExch.DisplayText == "NSE" )? "BSE" : CboExch.DisplayText, lcStyle, "ItemStyle"));
                        // In the blank-series NSE case with a non-blank CSCRIPCODE, the trimmed
                        // code is padded to six characters with a 5-led prefix: "123" becomes
                        // "500123", "4567" becomes "504567" and "89012" becomes "589012". Codes of
                        // any other length go out as they are. In every other case the column
                        // holds SERIES with commas removed.
                        objF.Add(FormatField(string.IsNullOrWhiteSpace(ListNfSwing[i].SERIES) && CboExch.DisplayText == "NSE" && !string.IsNullOrWhiteSpace(ListNfSwing[i].CSCRIPCODE) ? ListNfSwing[i].CSCRIPCODE.Trim().Length == 3 ? "500" + ListNfSwing[i].CSCRIPCODE.Trim() : ListNfSwing[i].CSCRIPCODE.Trim().Length == 4 ? "50" + ListNfSwing[i].CSCRIPCODE.Trim() : ListNfSwing[i].CSCRIPCODE.Trim().Length == 5 ? "5" + ListNfSwing[i].CSCRIPCODE.Trim() : ListNfSwing[i].CSCRIPCODE : ListNfSwing[i].SERIES.ToString().Replace(",", ""), lcStyle, "ItemStyle"));
                        // The ScripCode column takes CSCRIPNAME in the blank-series NSE case and
                        // SYMBOL otherwise.
                        objF.Add(FormatField(string.IsNullOrWhiteSpace(ListNfSwing[i].SERIES) && CboExch.DisplayText == "NSE" ? ListNfSwing[i].CSCRIPNAME : ListNfSwing[i].SYMBOL.ToString().Replace(",",""), lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NA", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NA", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NA", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(Convert.ToDouble(ListNfSwing[i].BUKPLUSBRKG) > 1000000 ? Convert.ToString(ListNfSwing[i].MARKET).Replace(",", "") : "0", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(ListNfSwing[i].TOSELLQTY.ToString().Replace(",", ""), lcStyle, "ItemStyle"));
                        objF.Add(FormatField("0", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("SELL", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(Convert.ToDouble(ListNfSwing[i].BUKPLUSBRKG) > 1000000 ? "LIMIT" : "MARKET", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NA", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("CLI", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("CNC", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("DAY", lcStyle, "ItemStyle"));
                        objF.Add(FormatField(ListNfSwing[i].OOWNCODE.ToString().Replace(",",""), lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NA", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NA", lcStyle, "ItemStyle"));
                        objF.Add(FormatField("NA", lcStyle, "ItemStyle"));
  
                        BuildStringOfRow(strBuilder, objF, lcStyle, "");
                    }

                     int intTextLenth = strBuilder.Length;
                     path1 = "";
                    // Written under the same download path with a fixed name, so each export
                    // overwrites the previous SqOff2.csv.
                    path1 = bllBase.getDownloadPath() + "SqOff2.csv";
                    StreamWriter csvWriter = new StreamWriter(path1);
                    for (int i = 0; i < intTextLenth; i++)
                    {

                        if (strBuilder[i] == Convert.ToChar("$"))
                        {
                            i = i + 1;
                            csvWriter.Write("");
                        }
                        else
                        {
                            csvWriter.Write(strBuilder[i]);
                        }
                    }
                    csvWriter.Flush();
                    csvWriter.Close();
                    csvWriter.Dispose();
                }

                // path and path1 stay empty when their group had no rows, so the zip holds only
                // the files actually written.
                List<string> lstFilepath = new List<string>();
                if (!string.IsNullOrWhiteSpace(path)) lstFilepath.Add(path);
                if (!string.IsNullOrWhiteSpace(path1)) lstFilepath.Add(path1);

                if (lstFilepath.Count > 0)
                {
                    // The zip is named from the "AutoPosSq_" prefix plus bllBase.getFileName().
                    // createZip returns the path that is later read back.
                    string lcZipName = "AutoPosSq_" + bllBase.getFileName();
                    
                    lcZipName = DeCompressor.createZip(lcZipName, lstFilepath.ToArray());

                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.zip";
                    objSFD.Filter = "All files (*.zip)|*.zip";
                    objSFD.DefaultFileName = Path.GetFileName(lcZipName);

                    // If the user cancels the save dialog, the zip is left where createZip put it
                    // and the loading panel is never started.
                    if (objSFD.ShowDialog() == true)
                    {
                        StartLoadingPanel("Saving File");

                        // Copies the whole zip into the stream the user chose and closes the
                        // writer.
                        BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                        writer.Write(File.ReadAllBytes(lcZipName));
                        writer.Close();

                        var result = MessageHelper.Show("Files Download successfully", "Download Completed", MsgBoxBtnType.OkCancel);
                        // The answer decides whether the saved zip is opened through
                        // DeCompressor.UnZipFileOpen.
                        if (result == AppControls.ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(objSFD.FileName);

                        IsLoading = false;
                    }
                }
                lstFilepath = null;

                // A successful refresh leaves Refresh disabled (see
                // mclient_AutoPositionsqoffCompleted). It is enabled again here once export code
                // has run.
                btnBasic.EnableButton(ButtonType.Refresh, true);

                // Puts the parameter boxes back to their defaults after each completed export.
                SetDefaultValues();
            }
            catch (Exception ex)
            {
                // On any failure Export is enabled again so the user can retry. Refresh stays in
                // whatever state it was in.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.Export, true);
                Cursor = Cursors.Arrow;
            }
        }
        #endregion

        /// <summary>
        /// Builds the header from the company's financial year and the editor's current date,
        /// assigns it to both grid views and returns it. It is called again before refresh and
        /// Excel export so the header follows any date change.
        /// </summary>
        string GenerateReportCode()
        {
            try
            {
                strReoprtHeader = "Auto Position Square Off for Financial Year : " + CurrentCompany.FinancialYear + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy");
                // Both grid views get the same header through one chained assignment.
                gvAutoSquareOffDetails.CustomReportHeader = gvAutoSquareOffSummary.CustomReportHeader = strReoprtHeader;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return strReoprtHeader;
        }

        /// <summary>
        /// Builds the columns of both grids from the parallel pipe strings below. The details grid
        /// has 16 entries per string and the summary grid has 10. Changing one column means editing
        /// the same position in all six strings.
        /// </summary>
        void Gridcolumngenerator()
        {
            //Details Grid Settings
            lcFieldHeader = "Client Code|Client Name|Buck 6to180+|Buck + Sub Brok|Scrip Code|Scrip Name|Holding Qty.|Market|Market Value|Stckcode|Series|Symbol|Sell Qty|Ignore|Rowcolor|Software Type";
            lnColumnWidth = "80|250|100|100|60|200|80|80|100|40|40|40|55|40|20|70";
            lcDataType = "C|C|N4|N4|C|C|NI|N4|NI|C|C|C|N4|C|C|N";
            lcFieldName = "OOWNCODE|CCLIENTNAME|BUK6TO180PLUS|BUKPLUSBRKG|CSCRIPCODE|CSCRIPNAME|HOLDINGQTY|MARKET|MARKETVALUE|STKCODE|SERIES|SYMBOL|TOSELLQTY|IGNORECLIENT|Rowcolor|NINTERNETSOFTWARE";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|N|N|N";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            // Details grid: Stckcode, Series, Symbol, Ignore, Rowcolor and Software Type are bound
            // but hidden (the "N" entries), and no column gets a summary.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcAutoSquareOffDetails, "", false, "", "");

            //Summary Grid Settings
            lcFieldHeader = "Client Code|Client Name|Buck 6to180+|Buck + Sub Brok|Sell Value|% Differnce|Actual Sell Value|Sold Amt % Difference|Ignore|Rowcolor";
            lnColumnWidth = "80|250|100|100|100|100|100|100|50|20";
            lcDataType = "C|C|N2|N2|N2|N2|N2|N2|C|C";
            lcFieldName = "OOWNCODE|CCLIENTNAME|BUK6TO180PLUS|BUKPLUSBRKG|MARKET|PERCDIFFERENCE|SOLDAMT|PERCDIFFERENCESOLD|IGNORECLIENT|Rowcolor";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";

            // Summary grid: only Ignore and Rowcolor are hidden. PERCDIFFERENCESOLD and SOLDAMT
            // are filled in by reconciliation.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcAutoSquareOffSummary, "", false, "", "");

           
        }


        /// <summary>
        /// Fills the two combos from in-memory lists. Each combo starts on its first entry,
        /// High-to-Low and NSE.
        /// </summary>
        void Fillcombo()
        {
            try
            {
                Ecode = new List<tblld>();
                Ecode.Add(new tblld() { Str1 = "High-to-Low" });
                Ecode.Add(new tblld() { Str1 = "Low-to-High" });
                // Str1 is both the value and the display field. The method combo's DisplayText is
                // sent to the service, and the exchange combo's DisplayText is compared with "NSE"
                // during export.
                cboSqoffMethod.ValueMember = "Str1";
                cboSqoffMethod.DisplayMember = "Str1";
                cboSqoffMethod.SelectedIndex = 0;
                cboSqoffMethod.ItemsSource = Ecode;

                Ecode1 = new List<tblld>();
                Ecode1.Add(new tblld() { Str1 = "NSE" });
                Ecode1.Add(new tblld() { Str1 = "BSE" });
                CboExch.ValueMember = "Str1";
                CboExch.DisplayMember = "Str1";
                CboExch.SelectedIndex = 0;
                CboExch.ItemsSource = Ecode1;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

         /// <summary>
         /// Flags every row whose OOWNCODE is in mClientlist as IGNORECLIENT "Y" in both lists,
         /// then rebinds each grid to the rows still marked "N". Flags are set on the shared row
         /// objects, so the Export click, which filters on "N", sees them too. The success message
         /// is shown even when neither list was filtered.
         /// </summary>
         void ExcludeClient()
        {
             try
             {
                 List<GetPositionSquareOff> mListexclclient = new List<GetPositionSquareOff>();

                 // mListAutoPosDetails must already be loaded. Callers check that a refresh has
                 // produced data before calling.
                 if (mListAutoPosDetails.Count > 0 && mClientlist.Count > 0)
                 {

                     foreach (var item in mListAutoPosDetails)
                     {
                         if (mClientlist.Contains(item.OOWNCODE))
                         {
                             // Matching is exact and case-sensitive on the whole imported line, so
                             // a line with trailing spaces or extra CSV fields will not match a
                             // client code.
                             item.IGNORECLIENT = "Y";
                         }
                     }
                     // Rows whose IGNORECLIENT is anything other than exactly "N" are also dropped
                     // from the bound list.
                     mListafterExclclient = mListAutoPosDetails.Where(p => p.IGNORECLIENT.Equals("N")).ToList();

                     gcAutoSquareOffDetails.ItemsSource = null;
                     gcAutoSquareOffDetails.ItemsSource = mListafterExclclient;

                 }
                 
                 //Summary Calculation

                 if (mListAutoPosiSummary.Count > 0 && mClientlist.Count > 0)
                 {

                     // The summary is filtered the same way, but into a local list that is
                     // released after binding. mListAutoPosiSummary keeps every row.
                     foreach (var item in mListAutoPosiSummary)
                     {
                         if (mClientlist.Contains(item.OOWNCODE))
                         {
                             item.IGNORECLIENT = "Y";
                         }
                     }
                     // As with the details, only rows still marked exactly "N" stay visible.
                     mListexclclient = mListAutoPosiSummary.Where(p => p.IGNORECLIENT.Equals("N")).ToList();

                     gcAutoSquareOffSummary.ItemsSource = null;
                     gcAutoSquareOffSummary.ItemsSource = mListexclclient;

                 }
                 mListexclclient = null;
                 // Shown on every call, including after each refresh while imported clients exist.
                 MessageHelper.Show("Clients for Exclusion Imported Successfully");

             }
             catch (Exception ex)
             {
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
             }
        }


        /// <summary>
        /// The Space key toggles the combo's drop-down open or closed. Other keys pass through
        /// untouched.
        /// </summary>
        void cboSqoffMethod_keydown(object sender, KeyEventArgs e)
        {
            DevExpress.Xpf.Editors.ComboBoxEdit lccboEdit;
            lccboEdit = (DevExpress.Xpf.Editors.ComboBoxEdit)sender;
            if (e.Key == Key.Space)
                if (lccboEdit.IsPopupOpen)
                    lccboEdit.IsPopupOpen = false;
                else
                    lccboEdit.IsPopupOpen = true;
        }


/// <summary>
/// Requests sold amounts for tdTrandate. The completion handler merges them into the summary, so a
/// refresh must have loaded the summary first.
/// </summary>
void btnBasic_ReconcileClick()
        {
            try
            {
                IsLoading = true;
                // A new client is created for this call, and the handler detaches itself from
                // mclient once the result arrives.
                mclient = ServiceFactory.CreateMainReportsClient();
                mclient.AutoposReconcileCompleted += new EventHandler<AutoposReconcileCompletedEventArgs>(client_AutoposReconcileCompleted);
                mclient.AutoposReconcileAsync(tdTrandate);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


  /// <summary>
  /// After confirmation, re-filters the details to rows still marked "N" and exports a copy of that
  /// list. Nothing is written when every row is excluded.
  /// </summary>
  void btnBasic_ExportClick()
        {
            try
            {
                if (gcAutoSquareOffDetails.ItemsSource != null)
                {
                    var result = MessageHelper.Show("Do you want to Export the Details? ", "", MsgBoxBtnType.YesNo);
                    // The confirmation is treated as accepted when the dialog returns Result.Ok.
                    if (result == AppControls.ErrorWindow.Result.Ok)
                    {
                        // Recomputed from the full list so that exclusions made by ExcludeClient
                        // apply to the export.
                        mListafterExclclient = mListAutoPosDetails.Where(p => p.IGNORECLIENT.Equals("N")).ToList();
                        if (mListafterExclclient != null && mListafterExclclient.Count > 0) ExportDataGrid(new ObservableCollection<GetPositionSquareOff>(mListafterExclclient));
                    }
                }
                else
                {
                    System.Windows.MessageBox.Show("No Details to Export");
                }

              

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reads client codes from a CSV file. The first line is checked but not kept as a code.
        /// Every following line is added until the end of the file or a blank line.
        /// </summary>
        void btnBasic_ImportClick()
        {
            try
            {
                Microsoft.Win32.OpenFileDialog ofdDialog = new Microsoft.Win32.OpenFileDialog();
                ofdDialog.Multiselect = false;
                ofdDialog.Filter = "CSV files (*.csv)|*.csv";
                // Even if the dialog is cancelled, the count check below still runs on codes kept
                // from earlier imports.
                if (ofdDialog.ShowDialog() == true)
                {
                    string line = null;
                    StreamReader file = new StreamReader(ofdDialog.OpenFile());
                    // The first line only has to be non-empty, non-blank and not start with a
                    // comma; it is then discarded.
                    line = file.ReadLine();

                    if (line == null || line.Length == 0)
                    {
                        MessageHelper.Show("Invalid File for Client List");
                        return;
                    }

                    if(line.Substring(0,1)== ","){
                        MessageHelper.Show("Invalid File for Client List");
                        return;
                    }
                    
                    if ((string.IsNullOrWhiteSpace(line)))
                    {
                        MessageHelper.Show("Invalid File for Client List");
                        return;
                    }
                    

                    // A whitespace-only line is added to the list before the loop stops on it.
                    // Lines after it are not read.
                    do
                    {
                        line = file.ReadLine();
                        if (line != null)
                        {
                            // Each whole line is stored as one code with no trimming or splitting,
                            // and duplicates are kept.
                            mClientlist.Add(line);
                        }

                    } while ((line != null && !string.IsNullOrWhiteSpace(line)));

                }

                // Reached with an empty list when the file held only its first line or the dialog
                // was cancelled before any import.
                if (mClientlist.Count == 0)
                {
                    MessageHelper.Show("No Clients for Exclusion");
                    return;

                }

                // Without a loaded summary the codes are only stored. The refresh completion
                // handler applies them once data arrives.
                if (mListAutoPosiSummary != null)
                {
                    ExcludeClient();
                    btnBasic.EnableButton(ButtonType.Import, true);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

            }

        /// <summary>
        /// After confirmation, uploads the full detail list as a compressed file and, once the
        /// upload reports completion, calls the save service with the parameters and the uploaded
        /// file's name.
        /// </summary>
        void btnBasic_SaveClick()
        {
            try
            {
                var ShowYesno = MessageHelper.Show("Do you want to Save the Details? ", "", MsgBoxBtnType.YesNo);
                if (ShowYesno == AppControls.ErrorWindow.Result.Ok)
                {

                    // Shallow copy of the detail list. It still holds the rows flagged
                    // IGNORECLIENT "Y", so the flag travels to the service rather than those rows
                    // being removed.
                    List<GetPositionSquareOff> mList = new List<GetPositionSquareOff>(mListAutoPosDetails.Select(p => p).ToList()).Select(p => p).ToList();
                    // The list is compressed to bytes by DeCompressor before being handed to the
                    // uploader.
                    var mcompressedIn = DeCompressor.ExecuteCompressInByte(mList);
                    // The GUID makes each uploaded file name unique. The same name is passed to
                    // the service so it can find the upload.
                    var lcfileName = "AutoPos_" + Guid.NewGuid().ToString() + ".txt";

                    // Upload errors are reported only through this event. The save service is not
                    // called in that case.
                    Uploader uploader = new Uploader(lcfileName, mcompressedIn);

                    uploader.UploadError += new EventHandler<UploadErrorEventArgs>((src,e1)=>{
                        MessageHelper.Show(e1.Message);
                    });
                    // The completion handler is attached after StartUpload, so the completion
                    // event must not fire before this method returns.
                    uploader.StartUpload();

                    uploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>((src, e2) =>
                    {
                        mclient = ServiceFactory.CreateMainReportsClient();
                        mclient.AutoPositionsqoffSaveCompleted += new EventHandler<AutoPositionsqoffSaveCompletedEventArgs>(mclient_AutoPositionsqoffSaveCompleted);
                        mclient.AutoPositionsqoffSaveAsync(tdTrandate, Convert.ToDouble(ntxtMinBrok.Text), Convert.ToDouble(ntxtBrokPerc.Text), Convert.ToDouble(ntxtLimitOrder.Text), Convert.ToDouble(ntxtSquareOffMarketPerc.Text), Convert.ToString(cboSqoffMethod.DisplayText), Convert.ToInt32(ntxtIgnoreAmount.Text), lcfileName);
                        mList = null;

                    });
                    
                    
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.Ok, true);
            }
        }



        /// <summary>
        /// Exports the details grid, and the summary grid when it is bound, as separate sheets with
        /// the refreshed report header, then shows the returned path.
        /// </summary>
        void btnBasic_ExcelClick()
        {
            try
            {
                if (gcAutoSquareOffDetails.ItemsSource != null)
                {
                    string path = "";
                    string path1 = "";
                    string AccessPath = "";
                  
                    // Rebuilds the header so the workbook shows the current transaction date.
                    GenerateReportCode();
                    IsLoading = true;
                    // Clearing the filter exports every row of the details grid, not only the rows
                    // shown under a user filter.
                    gcAutoSquareOffDetails.FilterString = null;

                    List<GridControl> objGridControl = new List<GridControl>();
                    objGridControl.Add(gcAutoSquareOffDetails);

                    List<string> objGridSheetTitle = new List<string>(); ;
                    path = "AutoPositionSquareOff";
                    objGridSheetTitle.Add("AutoPosition Sq-Off Details");

                    // Sheet titles are added in step with the grids, keeping the two lists aligned
                    // by index.
                    if (gcAutoSquareOffSummary.ItemsSource != null)
                    {
                        objGridControl.Add(gcAutoSquareOffSummary);
                        objGridSheetTitle.Add("AutoPosition Sq-Off Summary");
                    }

                    // The library builds the workbook from the grids, the sheet titles and the
                    // header. An empty return means no path is shown.
                    string lcfilepath = TalteTra.ExportToExcel.ExportDataGrids(objGridControl, "AutoPositionSquareOff", objGridSheetTitle, strReoprtHeader, CurrentCompany.Telnofen, "CCLIENTNAME", "Cyan", AppResources.XLVersion,0);

                    if (!string.IsNullOrWhiteSpace(lcfilepath)) MessageHelper.Show(lcfilepath, "Export Done", "");

                    IsLoading = false;
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Disables every action, starts the progress animation and requests fresh detail and
        /// summary lists. The completion handler re-enables the buttons.
        /// </summary>
        void btnBasic_RefreshClick()
        {
            try
            {
                //load the flipper
                EnableDisable(false, false, false, false);
       
          
                // Stopped either by the completion handler or by the catch below.
                myFlipper.StartTimer();
                IsLoading = true;

                GenerateReportCode();

                // A new client for each refresh. The completion handler detaches from it.
                mclient = ServiceFactory.CreateMainReportsClient();
                mclient.AutoPositionsqoffCompleted += new EventHandler<AutoPositionsqoffCompletedEventArgs>(mclient_AutoPositionsqoffCompleted);
                // Sends the transaction and market dates, the parameter boxes (but not the
                // limit-order box), the method combo text, 1 or 0 for the previous-year box, and
                // the two values stored by the constructor.
                mclient.AutoPositionsqoffAsync(tdTrandate, tdMarketdate, Convert.ToDouble(ntxtMinBrok.Text), Convert.ToDouble(ntxtBrokPerc.Text), Convert.ToDouble(ntxtSquareOffMarketPerc.Text), Convert.ToString(cboSqoffMethod.DisplayText), Convert.ToInt32(ntxtIgnoreAmount.Text), chkPreviousyear.IsChecked==true?1:0,tnIgnoresebimtf,tnSebimtfproductcode);

               
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
               // If the request cannot be sent, only Refresh is usable again.
               EnableDisable(false,true,false,false);
                myFlipper.StopTimer();
                IsLoading = false;
            }
        }


        /// <summary>
        /// Copies SOLDAMT from the service rows onto summary rows with the same OOWNCODE,
        /// recomputes the sold-amount difference and rebinds the summary grid.
        /// </summary>
        void client_AutoposReconcileCompleted(object sender, AutoposReconcileCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Removing a new delegate for the same method and target detaches the handler
                // added in btnBasic_ReconcileClick.
                mclient.AutoposReconcileCompleted -= new EventHandler<AutoposReconcileCompletedEventArgs>(client_AutoposReconcileCompleted);
                List<ListContainer> ListCon = null;

                // Continues only when the call succeeded and the result unpacked into containers.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result,out ListCon,true))
                {

                    // The first container holds the rows that carry sold amounts.
                    var ListObjSettlNo = DeCompressor.Execute<List<GetPositionSquareOff>>(ListCon[0].ListItem);

                    // An inner join: summary rows with no matching code are left out of the
                    // result, and a code returned twice yields that summary row twice. Each
                    // matched summary row is changed in place. With mListAutoPosiSummary still
                    // null the join throws and the catch logs it.
                    var result = ListObjSettlNo.Join(mListAutoPosiSummary, List1 => List1.OOWNCODE, list2 => list2.OOWNCODE, (List1, list2) => { list2.SOLDAMT = List1.SOLDAMT; return list2; }).ToList();
                    // An empty join leaves the existing summary and grid untouched.
                    if (result.Count > 0)
                    {
                        mListAutoPosiSummary = new ObservableCollection<GetPositionSquareOff>(result);
                        foreach (var item in mListAutoPosiSummary)
                        {
                            // Percentage of sold amount over the MARKET value. With MARKET 2000
                            // and SOLDAMT 2100 in a fractional numeric type, this gives 100/2000 ×
                            // 100 = 5.
                            item.PERCDIFFERENCESOLD = (100 / item.MARKET) * (item.SOLDAMT - item.MARKET);
                            // This test uses the raw difference divided by 100, not the percentage
                            // above. A difference of 400 gives 4 and is coloured "G"; 600 gives 6
                            // and keeps its previous colour. Any negative difference also passes.
                            if (((item.SOLDAMT - item.MARKET) / 100) < 5)
                            {
                                item.Rowcolor = "G";
                            }
                        }

                        // Binds the full joined list, so matched rows flagged IGNORECLIENT "Y"
                        // appear again in the summary grid.
                        gcAutoSquareOffSummary.ItemsSource = null;
                        gcAutoSquareOffSummary.ItemsSource = mListAutoPosiSummary;

                    }
                }
               
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.Refresh, true);
                myFlipper.StopTimer();
                IsLoading = false;
            }
        }


        /// <summary>
        /// Detaches itself and confirms the save when the service reported no error. The action
        /// buttons are left as they were.
        /// </summary>
        void mclient_AutoPositionsqoffSaveCompleted(object sender, AutoPositionsqoffSaveCompletedEventArgs e)
        {
            try
            {
                
                
                mclient.AutoPositionsqoffSaveCompleted -= new EventHandler<AutoPositionsqoffSaveCompletedEventArgs>(mclient_AutoPositionsqoffSaveCompleted);

                // DeCompressor.ErrorHandle decides whether the call counts as successful before
                // the message is shown.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageBox.Show("Square-off Parameters Updated Successfully");
                }
                
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.Refresh, true);
            }
        }

        /// <summary>
        /// Loads the refreshed detail list (first container) and summary list (second container),
        /// binds both grids, and re-applies any imported exclusions.
        /// </summary>
        void mclient_AutoPositionsqoffCompleted(object sender, AutoPositionsqoffCompletedEventArgs e)
        {
            // Progress is stopped and buttons are set before the result is examined, so they
            // change even if unpacking fails below.
            myFlipper.StopTimer();
            IsLoading = false;
            // Ok, Export and Import are enabled but Refresh is not. It comes back after an export,
            // or through the failure paths below.
            EnableDisable(true, false,true,true);

            try
            {
                // Both lists are reset first, so a failed result leaves empty collections rather
                // than the previous data.
                mListAutoPosiSummary = new ObservableCollection<GetPositionSquareOff>();
                mListAutoPosDetails = new ObservableCollection<GetPositionSquareOff>();
                List<GetPositionSquareOff> mList = new List<GetPositionSquareOff>();
                List<GetPositionSquareOff> mList2 = new List<GetPositionSquareOff>();
                mclient.AutoPositionsqoffCompleted -= new EventHandler<AutoPositionsqoffCompletedEventArgs>(mclient_AutoPositionsqoffCompleted);

                List<ListContainer> ListCon=null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result,out ListCon,true))
                {
                    // Stores the zip name from the result in lcFilename.
                    lcFilename = e.Result.ZipName;

                    // Container order matters: index 0 feeds the details grid and index 1 the
                    // summary grid.
                    mList2 = DeCompressor.Execute<List<GetPositionSquareOff>>(ListCon[0].ListItem);
                    mList = DeCompressor.Execute<List<GetPositionSquareOff>>(ListCon[1].ListItem);

                    mListAutoPosDetails = new ObservableCollection<GetPositionSquareOff>(mList2);
                    mListAutoPosiSummary = new ObservableCollection<GetPositionSquareOff>(mList);
                    gcAutoSquareOffDetails.ItemsSource = mListAutoPosDetails;
                    gcAutoSquareOffSummary.ItemsSource = mListAutoPosiSummary;

                    // Codes imported before this refresh are applied immediately, which also shows
                    // the exclusion message.
                    if (mClientlist.Count > 0 && mListAutoPosDetails != null)
                    {
                        ExcludeClient();
                    }
                }
                else
                {
                    // On an error or unreadable result, only Refresh stays usable.
                    EnableDisable(false, true, false, false);
                }
             }
             catch (Exception ex)
             {
                 LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                 EnableDisable(false, true, false,false);
             }
        }


        /// <summary>
        /// Aborts any service call in flight, detaches the refresh and save handlers, unhooks the
        /// combo key handler and drops references to data, helpers and named controls.
        /// </summary>
        public void Dispose()
        {
            // Abort is called before the handlers are removed. The reconcile handler is not
            // detached here.
            if (mclient != null)
            {
                mclient.Abort();
                mclient.AutoPositionsqoffCompleted -= new EventHandler<AutoPositionsqoffCompletedEventArgs>(mclient_AutoPositionsqoffCompleted);
                mclient.AutoPositionsqoffSaveCompleted -= new EventHandler<AutoPositionsqoffSaveCompletedEventArgs>(mclient_AutoPositionsqoffSaveCompleted);
                mclient = null;
            } 
            // Detaches the Space-key toggle handler from the method combo.
            if (cboSqoffMethod != null) cboSqoffMethod.KeyDown -= cboSqoffMethod_keydown;


            // Stored dates return to DateTime's default value. tdTrandate is left as it was.
            tdMarketdate = new DateTime();
            tdPoadate = new DateTime();
            tdiLiquidatetdate = new DateTime();



            // Releasing the lists and unbinding both grids lets the row objects be collected.
            mListAutoPosDetails = null;
            mListAutoPosiSummary = null;
            mListafterExclclient = null;
            gcAutoSquareOffSummary.ItemsSource = null;
            gcAutoSquareOffDetails.ItemsSource = null;
            mClientlist = null;
            Ecode = null;
            Ecode1 = null;
            mclient = null;



            // The named controls are nulled, so no handler in this file may run after Dispose.
            layoutItems=null;
            dtTransaction=null;
            ntxtMinBrok=null;
            ntxtBrokPerc=null;
            ntxtLimitOrder=null;
            ntxtIgnoreAmount=null;
            cboSqoffMethod=null;
            ntxtSquareOffMarketPerc=null;
            CboExch=null;
            btnBasic=null;
            myFlipper=null;
            lyoutGridtemp=null;
            chkPreviousyear=null;
            tbCntlMain=null;
            tblItmDet=null;
            gcAutoSquareOffSummary=null;
            gvAutoSquareOffSummary=null;
            tbItmSummary=null;
            gcAutoSquareOffDetails=null;
            gvAutoSquareOffDetails = null;
            strReoprtHeader = null;

            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            grdColumnGenerate = null;
            objSFD = null; 

        }
    }

}
