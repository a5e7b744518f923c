/*
 * Drives one screen that serves four option codes (DayToDay71, 72, 75 and 77) with the same grid
 * of per-scrip values by exchange, book type and settlement. The option name given to the
 * constructor picks the grid columns, the editable columns and their editors, the caption and the
 * export code. Work runs in steps. The transaction date fetches the settlement list into
 * leExchBookType, and ExchDetail turns the selection into filter text. Refresh fetches grid rows
 * with that text, and Ok serializes, compresses and uploads the edited rows, then asks the
 * day-to-day service to apply the uploaded file. Each service call is asynchronous, and its
 * completion handler unsubscribes itself, clears IsLoading and updates the grid and buttons.
 */
using System;
using System.Windows.Input;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors.Settings;
using Model;
using AppControls;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System.Globalization;

namespace FenraTo.DayToDay.NoDelivery
{
    /// <summary>
    /// Interaction logic for NoDeliveryMarking.xaml
    /// </summary>
    public partial class NoDeliveryMarking : BaseControl
    {
        /// <summary>
        /// Filter text built by ExchDetail from the settlement selection and sent with every
        /// NoDeliveryInfoAsync call; it is null or empty until a selection has been processed.
        /// </summary>
        private string tcTempSettlement = null;
        /// <summary>
        /// Exchange, book type and settlement number, filled through the out parameters of
        /// Helper.ExchBookSettle in ExchDetail.
        /// </summary>
        private string tcExchangecode = string.Empty;
        private string tcBooktypecode = string.Empty;
        /// <summary>
        /// Name of the uploaded file: the option name plus a new Guid with a .txt extension. The
        /// upload handler later sends the same name with .xml to the server.
        /// </summary>
        private string lcXmlFileName = string.Empty;
        /// <summary>
        /// Option code from the constructor; the four values checked throughout choose columns,
        /// editors, captions and the table token, and any other value matches none of those
        /// branches.
        /// </summary>
        private string tcOptionName  = string.Empty;
        /// <summary>
        /// Token that ExchDetail substitutes for the Sauda names: NODELIV for DayToDay71, HAVALA
        /// for DayToDay72, 75 and 77.
        /// </summary>
        private string cTableName = string.Empty;
        /// <summary>
        /// Holds the last toolbar action started through the crud delegates, Excel or Refresh.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        private int tnVallan = 0;
        /// <summary>
        /// Passed as the first argument of getSettlementmasterAsync; it is set in
        /// leExchBookTypeLoad just before the call.
        /// </summary>
        private int tnAnglSelectionExch = 0;
        /// <summary>
        /// True until a settlement-list request fails. While it is true, a failure is not shown to
        /// the user and only moves focus back to the date.
        /// </summary>
        private bool bPageLoad = true;
        private bool SortingFlag;
        /// <summary>
        /// Service clients are created fresh per request in the methods that use them, and Dispose
        /// aborts them.
        /// </summary>
        private DayToDayProxy.DayToDayServiceClient loWebSrv = null;
        private MainReportProxy.MainReportsServiceClient _loWebServer = null;
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Date the settlement list was last requested for; the focus handlers compare it with
        /// dtTransDt to decide whether to reload. It starts as today, the same value the
        /// constructor puts in dtTransDt.
        /// </summary>
        private DateTime dtDateTime = DateTime.Today;
        /// <summary>
        /// Settlement rows from the server, bound to leExchBookType; their NSelect flags mark which
        /// rows are chosen.
        /// </summary>
        private List<Model.getSettlementMaster> lstStlemntMstr = null;
        /// <summary>
        /// Uploader for the save step, kept so Dispose can detach its handlers.
        /// </summary>
        private Uploader objUploader;

        public NoDeliveryMarking(string OptionName)
        {
            // InitializeComponent must run first because CrudCall and ShortCutBind use the named
            // controls. CrudCall builds the grid columns and starts the settlement-list load for
            // today's date.
            this.InitializeComponent();
            _CurrActionControl = crud;
            AllowMultipleInstance = false;
            tcOptionName = OptionName;
            CrudCall();
            ShortCutBind();
        }

        /// <summary>
        /// To Define Crud Button Function
        /// </summary>
        private void CrudCall()
        {
            try
            {
                // Columns must exist before any data arrives, because the completion handlers
                // address them by index (Columns[5] to Columns[8]).
                GridColumnGenerator();
                // The date is set before leExchBookTypeLoad because that method parses
                // dtTransDt.DisplayText to get the date it sends.
                dtTransDt.EditValue = DateTime.Today;
                leExchBookTypeLoad();
                vwNoDelMark.CellValueChanged += new CellValueChangedEventHandler(vwNoDelMark_CellValueChanged);
                   
                // Each toolbar delegate returns true as soon as its work is started; the real
                // outcome comes later through the asynchronous completion handlers.
                crud.ExportToExcelFunc = () =>
                    {
                        CurrCRUDState = "Excel";
                        btnBasic_ExcelClick(null, null);
                        return true;
                    };

                // fnSaveClick already returns bool, so it is assigned directly instead of through
                // a lambda.
                crud.OkFunc = fnSaveClick;

                crud.RefreshFunc = () =>
                {
                    this.CurrCRUDState = "Refresh";
                    this.fnRefreshClick();
                    return true;
                };


                crud.InfoFunc = () =>
                {
                    InfoClick();
                    return true;
                };

                // Start state: only Refresh is usable. Ok and Excel turn on once
                // loWebSrv_NoDeliveryInfoCompleted runs, and turn off again after a save
                // completes.
                BtnEnableDissable(true, false, false);
            }
            catch (Exception ex)
            {
                // Exceptions are written to the error log with the method name instead of being
                // rethrown, the pattern most methods here follow.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// To Show Shortcut Key Information
        /// </summary>
        private void InfoClick()
        {
            // Relies on ShortcutKeyInfo having been filled by ShortCutBind in the constructor.
            ShowShortcutKeyInfo = true; 
        }
        /// <summary>
        /// To Show Shortcut Key Item
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> lstInformation = new List<AppControls.tbllds>();
            string lcOption = string.Empty;

            // DayToDay71 and DayToDay72 both map to DAILYMARGINDETAILS, and an unknown option
            // leaves lcOption empty. The code is attached only to the Ok row, as STr4.
            if (tcOptionName == "DayToDay71")
                lcOption = "DAILYMARGINDETAILS";
            else if (tcOptionName == "DayToDay75")
                lcOption = "HAVALARATES";
            else if (tcOptionName == "DayToDay77")
                lcOption = "VOLATILITYMARGIN";
            else if (tcOptionName == "DayToDay72")
                lcOption = "DAILYMARGINDETAILS";

            lstInformation.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstInformation.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstInformation.Add(new AppControls.tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Save Data", STr4 = lcOption });
            ShortcutKeyInfo.FillGrid(lstInformation, true);
        }

        /// <summary>
        /// To Enable and Dissable Button
        /// </summary>
        private void BtnEnableDissable(bool Refresh, bool Save, bool Excel)
        {
            // The parameter order is Refresh, Save, Excel, and Save drives ButtonType.Ok.
            crud.EnableButton(ButtonType.Refresh, Refresh);
            crud.EnableButton(ButtonType.Excel, Excel);
            crud.EnableButton(ButtonType.Ok, Save);
        }

        /// <summary>
        /// Grid Coloumn Generation for No Delivery Marking
        /// </summary>
        private void GridColumnGenerator()
        {
            SearchBox SearchBoxObj = new SearchBox();
            string FieldCaption = string.Empty;
            string FieldBinding = string.Empty;
            string FieldWidth = string.Empty;
            string FieldType = string.Empty;
            string FieldVisible = string.Empty;
            string FieldNoEdit = string.Empty;

            // Generate receives six pipe-separated lists whose entries go together by position:
            // caption, binding field, width, type code, Y/N visibility and no-edit flag. BookType
            // Code is the last entry in every variant and is hidden. Editing of the value columns
            // is switched on later, per option, in loWebSrv_NoDeliveryInfoCompleted.
            if (tcOptionName == "DayToDay71")
            {
                // Index 5 here is CNODELIVERY, the Y/N flag that gets a combo editor after a
                // refresh.
                FieldCaption = "Exchange|Book Type|Settlement No.|Scrip Code|Scrip Name|No Delivery|BookType Code";
                FieldBinding = "CEXCHANGE|CBOOKTYPE|NVALLAN|CSCRIPCODE|CSCRIPNAME|CNODELIVERY|CBOOKTYPECODE";
                FieldWidth = "90|90|95|100|200|75|90";
                FieldType = "C|C|N|C|C|C|C";
                FieldVisible = "Y|Y|Y|Y|Y|Y|N";
                FieldNoEdit = "N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "DayToDay75")
            {
                // For DayToDay75, indexes 5, 6 and 7 are NHAVALARATE, NBUYERMARGIN and
                // NSELLERMARGIN; vwNoDelMark_CellValueChanged compares NBUYERMARGIN with
                // NHAVALARATE.
                FieldCaption = "Exchange|Book Type|Settlement No.|Scrip Code|Scrip Name|Havala Rate|Buy Margin|Sell Margin|BookType Code";
                FieldBinding = "CEXCHANGE|CBOOKTYPE|NVALLAN|CSCRIPCODE|CSCRIPNAME|NHAVALARATE|NBUYERMARGIN|NSELLERMARGIN|CBOOKTYPECODE";
                FieldWidth = "70|110|95|90|150|85|85|85|90";
                FieldType = "C|C|N|C|C|C|N4|N3|C";
                FieldVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N";
                FieldNoEdit = "N|N|N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "DayToDay77")
            {
                // Index 5 is NVOLBUYPER, and indexes 6 to 8 reuse NHAVALARATE, NBUYERMARGIN and
                // NSELLERMARGIN under the captions Seller %, Sp. Buy % and Sp. Sell %.
                FieldCaption = "Exchange|Book Type|Settlement No.|Scrip Code|Scrip Name|Buyer %|Seller %|Sp. Buy %|Sp. Sell %|BookType Code";
                FieldBinding = "CEXCHANGE|CBOOKTYPE|NVALLAN|CSCRIPCODE|CSCRIPNAME|NVOLBUYPER|NHAVALARATE|NBUYERMARGIN|NSELLERMARGIN|CBOOKTYPECODE";
                FieldWidth = "70|110|95|100|150|85|85|85|85|90";
                FieldType = "C|C|N|C|C|C|N2|N2|N2|C";
                FieldVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                FieldNoEdit = "N|N|N|N|N|N|N|N|N|N";
            }
            else if (tcOptionName == "DayToDay72")
            {
                // Indexes 5 and 6, NBUYERMARGIN and NSELLERMARGIN, are the Var Margin and Special
                // Margin columns unlocked after a refresh.
                FieldCaption = "Exchange|Book Type|Settlement No.|Scrip Code|Scrip Name|Var Margin|Special Margin|BookType Code";
                FieldBinding = "CEXCHANGE|CBOOKTYPE|NVALLAN|CSCRIPCODE|CSCRIPNAME|NBUYERMARGIN|NSELLERMARGIN|CBOOKTYPECODE";
                FieldWidth = "70|110|95|100|150|85|85|90";
                FieldType = "C|C|N|C|C|C|N2|N2|C";
                FieldVisible = "Y|Y|Y|Y|Y|Y|Y|N";
                FieldNoEdit = "N|N|N|N|N|N|N|N";
            }
            // grdNoDelMark is the target grid. When tcOptionName matches none of the four codes,
            // every list passed here is an empty string.
            SearchBoxObj.Generate(FieldCaption, FieldBinding, FieldVisible, FieldWidth, FieldType, FieldNoEdit
                , grdNoDelMark, "", false, "", "");

        }

        /// <summary>
        /// To Load Exchange,Backtype and date
        /// </summary>
        private void leExchBookTypeLoad()
        {
            try
            {
                // A new reports client on each call; its completion handler is attached below only
                // when a request is actually sent.
                _loWebServer = ServiceFactory.CreateMainReportsClient();
                // Company year bounds arrive as dd/MM/yyyy text and are parsed with the en-GB
                // culture; of the two, only the end date takes part in the checks below.
                DateTime tdFinStDt = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdFinEndDt = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

                tnAnglSelectionExch = 9;
                // The settlement editor stays read-only until a list arrives. The completion
                // handler sets IsReadOnly back to false only when the result decompresses.
                leExchBookType.IsReadOnly = true;
                // A request is sent only when no list is bound yet, so a call while a list is
                // loaded does nothing. dtTransDt_LostKeyboardFocus clears ItemsSource to allow a
                // reload for a new date. The single & evaluates both sides.
                if (dtTransDt.DisplayText != null & leExchBookType.ItemsSource == null)
                {
                    // Helper.year4Dig is applied to the displayed text before parsing. The result
                    // must be in dd/MM/yyyy form, otherwise ParseExact throws and the catch logs
                    // it.
                    DateTime trandt1 = DateTime.ParseExact(Helper.year4Dig(dtTransDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // A date after the financial year end, or after today, stops the load with a
                    // message, and the editor stays read-only with no list.
                    if (trandt1 > tdFinEndDt)
                    {
                        MessageHelper.Show("Transaction Date is Greater than the Closing  date",
                            "Transaction Date Problem");
                        return;
                    }
                    else if (trandt1 > DateTime.Today)
                    {
                        MessageHelper.Show("Transaction Date cannot be greater than Today",
                            "Transaction Date Problem");
                        return;
                    }
                    // IsLoading is set just before the call and cleared first thing in the
                    // completion handler.
                    IsLoading = true;
                    _loWebServer.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                    _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, string.Empty, string.Empty, 0, trandt1);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To Select Exchange, Book Type Settlement
        /// </summary>
        private void ExchDetail()
        {
            try
            {
                // ExchBookSettle reads the current leExchBookType selection and returns the
                // settlement filter text. It fills the exchange, book type and settlement number
                // through out parameters.
                tcTempSettlement = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan);

                if (tcTempSettlement != "")
                {
                    cTableName = "NODELIV";
                    if (tcOptionName == "DayToDay72" || tcOptionName == "DayToDay75" || tcOptionName == "DayToDay77")
                        cTableName = "HAVALA";

                    // FoSauda must be replaced before Sauda. Otherwise the Sauda pass would turn
                    // FoSauda into Fo plus the token, and this pass would no longer match. Example
                    // for DayToDay71: FoSauda.Exchcode becomes NODELIV.Exchcode, then
                    // NODELIV.exchange. Replace is case-sensitive, so only these exact spellings
                    // change.
                    tcTempSettlement = tcTempSettlement.Replace("FoSauda", cTableName);
                    tcTempSettlement = tcTempSettlement.Replace("Sauda", cTableName);
                    tcTempSettlement = tcTempSettlement.Replace("Exchcode", "exchange");
                    tcTempSettlement = tcTempSettlement.Replace("Egroup", "booktype");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Called When Popup of Exchange,Book Type and Settlement Close
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // There is nothing to check until the settlement list has loaded, and an empty
                // list also returns here.
                if (lstStlemntMstr == null || lstStlemntMstr.Count == 0)
                    return;
                List<Model.getSettlementMaster> lstStlemntMstr1 = new List<getSettlementMaster>();
                // Keeps only the rows whose NSelect is true. The load handler sets every row to
                // true, so a popup closed without changes keeps all rows.
                lstStlemntMstr1 = lstStlemntMstr.Where(p => p.NSelect.Equals(true)).Select(p => p).ToList();

                // With at least one row chosen, the filter text is rebuilt. With none, the editor
                // text is cleared, and fnRefreshClick then refuses to run.
                if (lstStlemntMstr1 != null && lstStlemntMstr1.Count > 0)
                {
                    ExchDetail();
                }
                else
                {
                    leExchBookType.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }




        /// <summary>
        /// Called When focus is going out of the Transaction Date
        /// </summary>
        private void dtTransDt_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Reloads only when the date differs from dtDateTime. dtDateTime is updated first,
                // so a later focus loss on the same date does nothing. leExchBookTypeLoad still
                // fetches only if ItemsSource is null.
                if (dtDateTime != dtTransDt.DateTime)
                {
                    dtDateTime = dtTransDt.DateTime;
                    leExchBookTypeLoad();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Called When Focus goes Out of Transaction Date
        /// </summary>
        private void dtTransDt_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // When the date has changed, the bound list and text are cleared, so the ItemsSource
            // == null check in leExchBookTypeLoad lets the next load fetch the list for the new
            // date.
            if (dtDateTime != dtTransDt.DateTime)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.Text = string.Empty;
            }
        }
        
        /// <summary>
        /// Called When Cell Value is Change
        /// </summary>
        void vwNoDelMark_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (tcOptionName == "DayToDay75")
            {
                try
                {
                    if (e.Column.FieldName == "NBUYERMARGIN")
                    {
                        double lnBuyMary = Convert.ToDouble(e.Value);
                        double lnHavalMargin = Convert.ToDouble(grdNoDelMark.GetCellValue(e.RowHandle, "NHAVALARATE"));
                        if (lnBuyMary < lnHavalMargin)
                        {
                            MessageHelper.Show("Buyer Margin cannot be less than Havala Rate");
                            return;
                        }
                    }
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }
        }


        /// <summary>
        /// To Refresh Data when Refresh Button is Click
        /// </summary>
        private void fnRefreshClick()
        {
            try
            {
                // The grid is emptied first, so old rows are not left showing during a new fetch
                // or after a rejected refresh.
                grdNoDelMark.ItemsSource = null;
                if (string.IsNullOrEmpty(leExchBookType.Text))
                {
                    MessageHelper.Show("Exchange Settlement Details not Selected");
                    return;
                }
                // Only DayToDay75 checks the date against the company Startdate and Enddate here,
                // and Helper.DateCheck receives dtTransDt as both the from and the to control.
                if (tcOptionName == "DayToDay75")
                {
                    if (!Helper.DateCheck(dtTransDt, dtTransDt, CurrentCompany.Startdate, CurrentCompany.Enddate))
                        return;
                }
                IsLoading = true;
                int tnmode = 1;
                // A new client on each refresh. The completion handler removes its own
                // subscription, so one refresh produces one grid load.
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.NoDeliveryInfoCompleted += new EventHandler<DayToDayProxy.NoDeliveryInfoCompletedEventArgs>(loWebSrv_NoDeliveryInfoCompleted);
                loWebSrv.NoDeliveryInfoAsync(tcTempSettlement, tnmode, tcOptionName, dtTransDt.DateTime);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To Export Data of Grid to Excel
        /// </summary>
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            try
            {
                DevExpress.Xpf.Grid.GridControl lgrdExportExcel = grdNoDelMark;
                string ReportCaption = string.Empty;
                string lsReportCaption1 = string.Empty;
                string lcOptNm = string.Empty;
                int tnop = 0;

                // tnop carries the option's numeric suffix (71, 72, 75 or 77) to the option
                // history entry. An unknown option leaves it at 0 and the title empty.
                if (tcOptionName == "DayToDay71")
                {
                    tnop = 71;
                    lsReportCaption1 = "No Delivery Marking ";
                }
                else if (tcOptionName == "DayToDay75")
                {
                    tnop = 75;
                    lsReportCaption1 = "Havala Rates Details";
                }
                else if (tcOptionName == "DayToDay77")
                {
                    tnop = 77;
                    lsReportCaption1 = "Volatility Margin Slabs";
                }
                else if (tcOptionName == "DayToDay72")
                {
                    tnop = 72;
                    lsReportCaption1 = "Daily Margin Details";
                }

                // The report caption has three pipe-separated parts: the title, Financial Year
                // with the company year, and Transaction Date in dd/MM/yyyy.
                ReportCaption = lsReportCaption1 + "|";
                ReportCaption += "Financial Year : " + CurrentCompany.FinancialYear + "|";
                ReportCaption = ReportCaption + "Transaction Date : " + dtTransDt.DateTime.ToString("dd/MM/yyyy");
                
                // The history entry is sent before the grid check, so an Excel request is recorded
                // even when there is nothing to export. Its result is not waited for.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DayToDay", lsReportCaption1 + " Excel for the Date : " + dtTransDt.DateTime.ToString("dd/MM/yyyy"), tnop); 

                string lcBankDetail = string.Empty;
                string lCFooter = string.Empty;
                string FileName = string.Empty;
                if (lgrdExportExcel.ItemsSource != null)
                {
                    // The exported file is named after the title with .xml added, and empty bank
                    // detail and footer text are passed. A returned file name that is not blank is
                    // shown to the user.
                    FileName = ExportToExcel.ExportDataGrid(lgrdExportExcel, lsReportCaption1 + ".xml", lsReportCaption1, ReportCaption, CurrentCompany.Telnofen, lcBankDetail, lCFooter, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        MessageHelper.Show(FileName, "Excel");
                    }
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To Save Data when Save Button Click
        /// </summary>
        private bool fnSaveClick()
        {
            try
            {
                // Saving needs fetched rows. Before any refresh, or after a save has cleared the
                // grid, this only shows a message.
                if (grdNoDelMark.ItemsSource != null)
                {
                    // IsLoading is raised before the confirmation and dropped on No. On Yes it
                    // stays up until the update handler, an upload error or an exception clears
                    // it.
                    IsLoading = true;
                    ErrorWindow.Result llResult = MessageHelper.Show("Do you want to Save ?", "Save Confirm", MsgBoxBtnType.YesNo);
                    if (llResult == ErrorWindow.Result.Yes)
                    {
                        // The source is the list bound in loWebSrv_NoDeliveryInfoCompleted, so
                        // edits made in the grid are in these same objects.
                        List<Model.NoDeliveryMarkingMod> lstDatainfo = grdNoDelMark.ItemsSource as List<Model.NoDeliveryMarkingMod>;

                        // Example: DayToDay71 plus a new Guid gives DayToDay71<guid>.txt, so files
                        // from separate saves get separate names.
                        lcXmlFileName = tcOptionName + Guid.NewGuid().ToString() + ".txt";

                        // Rows are serialized and then compressed, and the compressed bytes are
                        // what the Uploader sends.
                        var bytes = ServerSerialization.Client.Serialize(lstDatainfo);

                        var compressedBytes = DeCompressor.GetCompressedByteArray(bytes);

                        objUploader = new Uploader(lcXmlFileName, compressedBytes);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            
                        // The upload runs asynchronously; objUploader_FileUploadCompleted or
                        // objUploader_UploadError continues the flow.
                        objUploader.StartUpload();
                    }
                    else
                        IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("Data has not been downloaded");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            // Returns true whether the user confirmed, declined or an exception was logged; the
            // save outcome is reported later by the completion handlers.
            return true;
        }

        /// <summary>
        /// Return Option Description for Title
        /// </summary>
        public string GetTitle()
        {
            // Captions match the Excel titles, except that DayToDay71 has a leading space here and
            // a trailing space in the export title. An unknown option returns an empty string.
            string lccaption = string.Empty;
            if (tcOptionName == "DayToDay71") 
                lccaption = " No Delivery Marking"; 
            else if(tcOptionName == "DayToDay75")
                lccaption = "Havala Rates Details"; 
            else if (tcOptionName == "DayToDay77")
                lccaption = "Volatility Margin Slabs"; 
            else if (tcOptionName == "DayToDay72")
                lccaption = "Daily Margin Details";
            return lccaption;
        }
        

        /// <summary>
        /// To Return Focusable Control
        /// </summary>
        public Control DefaultFocusableControl
        {
            // Focus starts on the transaction date, the first input of the date, settlement and
            // refresh sequence.
            get { return dtTransDt; }
        }
        /// <summary>
        /// To Release Memory 
        /// </summary>
        public void Dispose()
        {
            // Pending calls are aborted and their completion handlers detached, so completions
            // from these clients no longer call into this control once its fields are set to null
            // below.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (_loWebServer != null)
            {
                _loWebServer.Abort();
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.NoDeliveryInfoCompleted -= new EventHandler<DayToDayProxy.NoDeliveryInfoCompletedEventArgs>(loWebSrv_NoDeliveryInfoCompleted);
                loWebSrv.UpdateDelMarkingCompleted -= new EventHandler<DayToDayProxy.UpdateDelMarkingCompletedEventArgs>(loWebSrv_UpdateDelMarkingCompleted);
                
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                // The uploader's handlers are removed before it is disposed.
                objUploader.Dispose();
                objUploader = null;
            }
            _loWebServer = null;
            loWebSrv = null;

            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            leExchBookType.ItemsSource = null;
            lstStlemntMstr = null;
            dtTransDt.LostFocus -= new RoutedEventHandler(dtTransDt_LostFocus);
            dtTransDt.LostKeyboardFocus -= new KeyboardFocusChangedEventHandler(dtTransDt_LostKeyboardFocus);
            vwNoDelMark.CellValueChanged -= new CellValueChangedEventHandler(vwNoDelMark_CellValueChanged);
            
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            // From here on the named controls and state strings are null, so no other method of
            // this instance may run after Dispose.
            crud = null;
            dtTransDt = null;
            grdNoDelMark.ItemsSource = null;
            grdNoDelMark.Columns.Clear();
            grdNoDelMark = null;
            vwNoDelMark = null;
            leExchBookType = null;
            tnVallan = 0;
            tcTempSettlement = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            lcXmlFileName = null;
            tcOptionName = null;
            cTableName = null;
            CurrCRUDState = null;

            
        }


        private void _loWebServer_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs Se)
        {
            // Unsubscribes first, so this handler runs once for the request that attached it.
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            try
            {
                IsLoading = false;
                // If bPageLoad is false, or the call succeeded, the result is handled. If
                // bPageLoad is true and the call failed, the error is not shown: the flag is
                // cleared and focus returns to the date. After that, failures reach the message
                // box in the inner else.
                if (!bPageLoad | (bPageLoad & Se.Error == null))
                {
                    if (Se.Error == null)
                    {
                        // DeCompressor.Execute fills lstStlemntMstr from the compressed result and
                        // returns whether that worked. On false nothing else happens, and the
                        // editor stays read-only.
                        if (DeCompressor.Execute<List<Model.getSettlementMaster>>(Se.Result,out lstStlemntMstr))
                        {
                            if (lstStlemntMstr.Count > 0)
                            {
                                // Every settlement row starts selected, so the filter built next
                                // covers the whole list until rows are unticked.
                                foreach (getSettlementMaster tbl in lstStlemntMstr)
                                    tbl.NSelect = true;
                            }
                            leExchBookType.ItemsSource = lstStlemntMstr;
                            // The filter text is reset before ExchDetail, so a rebuild that yields
                            // nothing does not leave text from an earlier list.
                            tcTempSettlement = string.Empty;
                            ExchDetail();
                            leExchBookType.IsReadOnly = false;
                            IsLoading = false;
                            // Focus is deferred through the dispatcher so it is applied after the
                            // current handling finishes, with the list already bound.
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { leExchBookType.Focus(); }));
                        }
                    }
                    else
                    {
                        var result = MessageHelper.Show(Se.Error.Message, "Error");
                        MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dtTransDt.Focus(); }));
                    }
                }
                else if (bPageLoad & Se.Error != null)
                {
                    bPageLoad = false;
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() => { dtTransDt.Focus(); }));
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void loWebSrv_NoDeliveryInfoCompleted(object sender, DayToDayProxy.NoDeliveryInfoCompletedEventArgs e)
        {
            // Unsubscribes first, so repeated refreshes do not stack handlers.
            loWebSrv.NoDeliveryInfoCompleted -= new EventHandler<DayToDayProxy.NoDeliveryInfoCompletedEventArgs>(loWebSrv_NoDeliveryInfoCompleted);
            try
            {
                IsLoading = false;
                // Buttons are enabled before the result is checked, so Ok and Excel become usable
                // after any completed fetch.
                BtnEnableDissable(true, true, true);

                List<Model.NoDeliveryMarkingMod> lstObj = new List<Model.NoDeliveryMarkingMod>();

                // Continues only when DeCompressor.ErrorHandle passes the error state and Execute
                // unpacks the result into lstObj.
                if (DeCompressor.ErrorHandle(e.Error, "")
                     && DeCompressor.Execute<List<Model.NoDeliveryMarkingMod>>(e.Result, out lstObj))
                {

                    grdNoDelMark.Focus();
                    if (lstObj != null)
                    {
                        // Editors are set per option before the rows are bound. The indexes follow
                        // the FieldBinding order from GridColumnGenerator, and CurrentColumn puts
                        // the cursor on index 5, the first editable column.
                        if (tcOptionName == "DayToDay71")
                        {

                            // DayToDay71 edits CNODELIVERY through a Y/N combo. AutoComplete on
                            // editable text lets typing pick Y or N, and ImmediatePopup opens the
                            // list as the user types.
                            DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings combo = new ComboBoxEditSettings();
                            var YesNo = new List<Model.tblld>()
                            {
                                new Model.tblld() {Str1 = "Y"},
                                new Model.tblld() {Str1 = "N"}
                            };
                            combo.ItemsSource = YesNo;
                            combo.DisplayMember = "Str1";
                            combo.ValueMember = "Str1";
                            combo.AutoComplete = true;
                            combo.IsTextEditable = true;
                            combo.ImmediatePopup = true;
                            grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[5].EditSettings = combo;
                            grdNoDelMark.CurrentColumn = grdNoDelMark.Columns[5];
                        }

                        else if (tcOptionName == "DayToDay72")
                        {
                            // Both margin columns share a two-decimal numeric mask.
                            // MaskUseAsDisplayFormat makes the mask format the display too, so
                            // 12.5 shows as 12.50.
                            DevExpress.Xpf.Editors.Settings.TextEditSettings Txt = new TextEditSettings();

                            Txt.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                            Txt.Mask = "###0.00;";
                            Txt.MaskUseAsDisplayFormat = true;
                            grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[5].EditSettings = Txt;
                            grdNoDelMark.Columns[6].EditSettings = Txt;
                            grdNoDelMark.CurrentColumn = grdNoDelMark.Columns[5];
                        }

                        else if (tcOptionName == "DayToDay75")
                        {
                            // NHAVALARATE gets four decimals, so 2.5 shows as 2.5000, while the
                            // two margin columns get two decimals.
                            DevExpress.Xpf.Editors.Settings.TextEditSettings TxtFour = new TextEditSettings();
                            TxtFour.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                            TxtFour.Mask = "####0.0000;";
                            TxtFour.MaskUseAsDisplayFormat = true;

                            DevExpress.Xpf.Editors.Settings.TextEditSettings Txt = new TextEditSettings();

                            Txt.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                            Txt.Mask = "####0.00;";
                            Txt.MaskUseAsDisplayFormat = true;
                            grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[5].EditSettings = TxtFour;
                            grdNoDelMark.Columns[6].EditSettings = Txt;
                            grdNoDelMark.Columns[7].EditSettings = Txt;
                            grdNoDelMark.CurrentColumn = grdNoDelMark.Columns[5];
                        }
                        else if (tcOptionName == "DayToDay77")
                        {

                            // All four percentage columns share a two-decimal mask with at most
                            // three integer digits, such as 125.50.
                            DevExpress.Xpf.Editors.Settings.TextEditSettings Txt = new TextEditSettings();

                            Txt.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                            Txt.Mask = "##0.00;";
                            Txt.MaskUseAsDisplayFormat = true;
                            grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdNoDelMark.Columns[5].EditSettings = Txt;
                            grdNoDelMark.Columns[6].EditSettings = Txt;
                            grdNoDelMark.Columns[7].EditSettings = Txt;
                            grdNoDelMark.Columns[8].EditSettings = Txt;
                            grdNoDelMark.CurrentColumn = grdNoDelMark.Columns[5];
                        }

                        // The rows are bound last, after the editors are in place.
                        grdNoDelMark.ItemsSource = lstObj;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Unsubscribes, then continues only when the item state text is Uploaded. The server
            // receives the uploaded name with .txt changed to .xml, so DayToDay75<guid>.txt
            // becomes DayToDay75<guid>.xml.
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    // A new client is created here and replaces the one kept from the last
                    // refresh.
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.UpdateDelMarkingCompleted += new EventHandler<DayToDayProxy.UpdateDelMarkingCompletedEventArgs>(loWebSrv_UpdateDelMarkingCompleted);
                    loWebSrv.UpdateDelMarkingAsync(lcXmlFileName.Replace(".txt", ".xml"), tcOptionName);
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void loWebSrv_UpdateDelMarkingCompleted(object sender, DayToDayProxy.UpdateDelMarkingCompletedEventArgs e)
        {
            try
            {
                loWebSrv.UpdateDelMarkingCompleted -= new EventHandler<DayToDayProxy.UpdateDelMarkingCompletedEventArgs>(loWebSrv_UpdateDelMarkingCompleted);
                IsLoading = false;
                // After a successful update, the same column indexes unlocked after the fetch are
                // locked again. The grid is then cleared and only Refresh stays enabled, so
                // another save needs a new fetch.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (tcOptionName == "DayToDay71")
                    {
                        grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                    }
                    else if (tcOptionName == "DayToDay72")
                    {
                        grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdNoDelMark.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else if (tcOptionName == "DayToDay75")
                    {
                        grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdNoDelMark.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdNoDelMark.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else if (tcOptionName == "DayToDay77")
                    {
                        grdNoDelMark.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdNoDelMark.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdNoDelMark.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdNoDelMark.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    grdNoDelMark.ItemsSource = null;
                    // The first three characters of the server result are dropped before display,
                    // so abcRows updated would show as Rows updated. A result shorter than three
                    // characters makes Remove throw, and the catch logs it.
                    MessageHelper.Show(e.Result.Remove(0, 3), "Save Completed", dtTransDt);
                    BtnEnableDissable(true, false, false);
                }
                
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Shows the upload error and clears IsLoading. The save stops here, and the rows stay
            // in the grid for another attempt.
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        
    }
}
