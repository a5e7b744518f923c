/*
 * Drives a screen that lists institutional clients with their confirmation file settings for a
 * transaction date, then exports their XLS confirmations as a zip download or sends them by mail.
 * After the date editor's first focus loss, each later focus loss reloads the settlement lookup.
 * The lookup's ticked rows become cash and F&O SQL clauses, and together with an optional client
 * or family code clause they feed both the client-list request and the export request. Server
 * requests go through the proxies' Async methods, and the completion handlers decompress the
 * result and rebind the grids. One search window serves both client and family lookups, switched
 * by AddEditBtn, and Dispose unhooks and clears all of it.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using Model;
using AppControls;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using FenraTo.MainReportProxy;
using TalteTra;
using System.Globalization;
using DevExpress.Xpf.Core;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for InstutionalXLSConfirmation.xaml
    /// </summary>
    public partial class InstutionalXLSConfirmation : BaseControl, IBaseControl
    {

        /// <summary>
        /// Counts focus losses of the date editor. While this is 1, dtTxnDt_LostFocus skips the
        /// settlement load and bumps it to 2, so only the very first focus loss is ignored.
        /// </summary>
        int lnFirst = 1;
        /// <summary>
        /// Selection code passed as the first argument to getSettlementmasterAsync;
        /// leExchBookTypeLoad sets it to 9 before every request.
        /// </summary>
        int tnAnglSelectionExch = 0;
        /// <summary>
        /// True until the first settlement response has been handled;
        /// mDayToDay_getSettlementmasterCompleted clears it at the end of that handler.
        /// </summary>
        bool bPageLoad = true;
        /// <summary>
        /// These fields, along with tnVallan, are filled by ExchDetail through
        /// Helper.ExchBookSettle. SettlementFilters builds its SQL from the lookup's rows, not from
        /// these fields.
        /// </summary>
        string tcTempSettlement = null;
        string tcExchangecode = string.Empty;
        string tcBooktypecode = string.Empty;
        string DataFile = string.Empty;
        /// <summary>
        /// Shared between an export request and its completion. The navigation delegates set it
        /// just before ExportToExcelMail, and mDayToDay_InstexcelreportCompleted reads it to choose
        /// between the download prompt and the mail-sent message. It has to keep its value while a
        /// request is pending.
        /// </summary>
        bool loSendEmail = false;
        int tnVallan = 0;
        /// <summary>
        /// Which lookup the shared search window is serving: 1 for account search, 2 for family
        /// search. The two DefaultButtonClick handlers set it, and the search and list handlers
        /// read it.
        /// </summary>
        int AddEditBtn = 0;

        /// <summary>
        /// Captured by the Loaded handlers. Each selection handler below toggles the other checkbox
        /// through these fields, so both must have loaded before either is clicked.
        /// </summary>
        CheckEdit chkFamilySele = null;
        CheckEdit chkClientSele = null;

        /// <summary>
        /// Created once in the constructor and reused for both client and family lookups; its
        /// columns and items are swapped each time it opens.
        /// </summary>
        LDSearchWindow mClientSearch = null;
        List<ClientDetail> mClientDetail = new List<ClientDetail>();

        ContractsPermits _ContractsPermits = new ContractsPermits();
        MasterServiceClient mClient = null;
        DayToDayServiceClient mDayToDay = null;
        AddonServiceClient mAddon = null;
        MainReportsServiceClient _loWebServer = null;
        /// <summary>
        /// Column generator shared by ClientGridColumnGenerator and FamilyGridColumnGenerator to
        /// lay out the search window's grid.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        List<FiiFormats> lstFiiFormats = new List<FiiFormats>();
        List<ClientDetail> lstClientDetail = new List<ClientDetail>();
        List<getSettlementMaster> loExchSettDtl = new List<getSettlementMaster>();
        List<getFIIXLSClientDetail> loFIIClients = new List<getFIIXLSClientDetail>();
        /// <summary>
        /// Context-menu item put on the client grid's row cell menu after a successful
        /// download-mode export; clicking it downloads the focused row's zip.
        /// </summary>
        DevExpress.Xpf.Bars.BarButtonItem loExportData = new DevExpress.Xpf.Bars.BarButtonItem() { Content = "Export Data", Name="loExportData" };

        /// <summary>
        /// Wires the navigation bar first: ButtonFuncCall binds the refresh, export, mail and info
        /// delegates. Sms and Mail stay disabled until mDayToDay_InstXLSGetClientCompleted has
        /// bound a client list.
        /// </summary>
        public InstutionalXLSConfirmation()
        {
            InitializeComponent();
            ShortCutBind();

            _CurrActionControl = navCrud;
            ButtonFuncCall();
            navCrud.EnableButton(ButtonType.Sms, false);
            navCrud.EnableButton(ButtonType.Mail, false);
            // The transaction date starts as today; the settlement lookup is not loaded here, only
            // from later focus losses of this editor.
            dtTxnDt.DateTime = DateTime.Now;
            loExportData.ItemClick += loExportData_ItemClick;

            // Closed and SearchDone are hooked once here, while RadioButtonChecked is hooked only
            // when a lookup is opened.
            mClientSearch = new LDSearchWindow();
            mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);

        }

        /// <summary>
        /// Each delegate returns true to the navigation bar. Export and mail share
        /// ExportToExcelMail and differ only in loSendEmail and in the label written to the option
        /// history.
        /// </summary>
        void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                loSendEmail = false;
                ExportToExcelMail("Excel");
                return true;
            };
            navCrud.SendMailFunc = () =>
            {
                loSendEmail = true;
                ExportToExcelMail("Email");
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Shows the shortcut grid filled by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Requests the institutional client list for the chosen date with report type 1 and an
        /// empty branch code. The grid shows its loading panel until the completion handler hides
        /// it.
        /// </summary>
        void RefreshClick()
        {
            int lnReportType = 1;
            string lcClientFilter = string.Empty;
            string lcSegmentCode = string.Empty;
            string lcbranchcode = string.Empty;

            string lcCashSettlementFilter, lcFoSettlementFilter;
            SettlementFilters(out lcCashSettlementFilter, out lcFoSettlementFilter);

            // The client and family clauses are exclusive: when both boxes hold text, the family
            // clause assigned second replaces the client clause. Quotes are doubled for the SQL
            // literal, so a code O'N is sent as O''N.
            if (ctxtClientCode.Text.Trim() != string.Empty)
            {
                lcClientFilter = " and Ldfibs.Oowncode='" + ctxtClientCode.Text.Replace("'", "''") + "' ";
            }

            if (ctxtFamilyCode.Text.Trim() != string.Empty)
            {
                lcClientFilter = " and Ldfibs.Family='" + ctxtFamilyCode.Text.Replace("'", "''") + "' ";
            }

            gcClientDetail.ShowLoadingPanel = true;

            // A fresh proxy is created for every request; the completion handler detaches itself
            // from whatever mDayToDay holds when it runs.
            mDayToDay = ServiceFactory.CreateDayToDayClient();
            mDayToDay.InstXLSGetClientCompleted += new EventHandler<InstXLSGetClientCompletedEventArgs>(mDayToDay_InstXLSGetClientCompleted);
            mDayToDay.InstXLSGetClientAsync(lcClientFilter, dtTxnDt.DateTime, lnReportType, lcbranchcode, lcCashSettlementFilter, lcFoSettlementFilter, "InstXLSGetClient");

        }

        /// <summary>
        /// Builds the cash (Sauda) and F&amp;O (FoSauda) settlement clauses from the ticked
        /// settlements; a side with none ticked gets an empty clause.
        /// </summary>
        void SettlementFilters(out string lcCashSettlementFilter, out string lcFoSettlementFilter)
        {
            // If the lookup's ItemsSource is not a List of settlements, an empty list is used, and
            // both out values end up as empty strings.
            loExchSettDtl = leExchBookType.ItemsSource as List<getSettlementMaster> ?? new List<getSettlementMaster>();

            // Each clause opens with " and ( "; an unchanged opener means no settlement of that
            // kind was ticked.
            lcCashSettlementFilter = " and ( ";
            lcFoSettlementFilter = " and ( ";

            foreach (getSettlementMaster loExchSetDtl in loExchSettDtl)
            {
                if (loExchSetDtl.NSelect)
                {
                    // Only segment "C" goes to the cash (Sauda) clause; every other segment value,
                    // including null, goes to the F&O (FoSauda) clause.
                    if (loExchSetDtl.SEGMENTPERMITTED == "C")
                    {
                        lcCashSettlementFilter = lcCashSettlementFilter + "( Sauda.Exchcode='" + loExchSetDtl.EXCHCODE + "' and Sauda.Egroup='" + loExchSetDtl.GROUPCODE + "' and Sauda.Vallan=" + loExchSetDtl.VALLAN + ") Or ";
                    }
                    else
                    {
                        lcFoSettlementFilter = lcFoSettlementFilter + "( FoSauda.Exchcode='" + loExchSetDtl.EXCHCODE + "' and FoSauda.Egroup='" + loExchSetDtl.GROUPCODE + "' and FoSauda.Vallan=" + loExchSetDtl.VALLAN + ") Or ";
                    }
                }
            }

            // Drops the trailing " Or " and closes the bracket. For example, one ticked cash row
            // with exchange E1, group G1 and vallan 12 gives " and ( ( Sauda.Exchcode='E1' and
            // Sauda.Egroup='G1' and Sauda.Vallan=12))".
            if (lcCashSettlementFilter != " and ( " && lcCashSettlementFilter.Substring(lcCashSettlementFilter.Length - 4, 4) == " Or ")
            {
                lcCashSettlementFilter = lcCashSettlementFilter.Substring(0, lcCashSettlementFilter.Length - 4) + ")";
            }
            else
            {
                lcCashSettlementFilter = "";
            }
            if (lcFoSettlementFilter != " and ( " && lcFoSettlementFilter.Substring(lcFoSettlementFilter.Length - 4, 4) == " Or ")
            {
                lcFoSettlementFilter = lcFoSettlementFilter.Substring(0, lcFoSettlementFilter.Length - 4) + ")";
            }
            else
            {
                lcFoSettlementFilter = "";
            }
        }

        /// <summary>
        /// Completes RefreshClick. It removes its own handler, hides the loading panel and, once
        /// the error check and decompression succeed, binds the client rows.
        /// </summary>
        void mDayToDay_InstXLSGetClientCompleted(object sender, InstXLSGetClientCompletedEventArgs e)
        {
            mDayToDay.InstXLSGetClientCompleted -= new EventHandler<InstXLSGetClientCompletedEventArgs>(mDayToDay_InstXLSGetClientCompleted);
            List<ListContainer> loContainer = null;
            gcClientDetail.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer, true))
            {
                // The first container's ListItem holds the compressed client detail rows that
                // become the grid's source.
                List<getFIIXLSClientDetail> clientData = DeCompressor.Execute<List<getFIIXLSClientDetail>>(loContainer[0].ListItem);
                gcClientDetail.ItemsSource = clientData;
                // Sms and Mail are enabled only here, after a successful load.
                navCrud.EnableButton(ButtonType.Sms, true);
                navCrud.EnableButton(ButtonType.Mail, true);
            }
        }


        void ExportToExcelMail(string vCalledFrom = "Excel")
        {

            // Nothing has been loaded yet, or the grid was cleared by a date change, so there is
            // nothing to export.
            if (gcClientDetail.ItemsSource == null) return;

            loFIIClients = gcClientDetail.ItemsSource as List<getFIIXLSClientDetail>;

            // At least one row must have TOSEND ticked; otherwise a message is shown and no
            // request is made.
            if (loFIIClients.Where(x => x.TOSEND == true).Count() == 0)
            {
                MessageHelper.Show("No Client Selected", "Client Problem");

                return;
            }

            int lnReportType = 1;
            string lcClientFilter = string.Empty;
            string lcSegmentCode = string.Empty;
            string lcbranchcode = string.Empty;

            string lcCashSettlementFilter, lcFoSettlementFilter;
            SettlementFilters(out lcCashSettlementFilter, out lcFoSettlementFilter);

            // Same client/family rule as RefreshClick: family text overrides client text.
            if (ctxtClientCode.Text.Trim() != string.Empty)
            {
                lcClientFilter = " and Ldfibs.Oowncode='" + ctxtClientCode.Text.Replace("'", "''") + "' ";
            }

            if (ctxtFamilyCode.Text.Trim() != string.Empty)
            {
                lcClientFilter = " and Ldfibs.Family='" + ctxtFamilyCode.Text.Replace("'", "''") + "' ";
            }

            string lcsenderaddr = txtToAddress.Text;

            gcClientDetail.ShowLoadingPanel = true;

            // Only the ticked rows are sent to the server; unticked rows never reach the export
            // request.
            List<getFIIXLSClientDetail> objnew = loFIIClients.Where(x => x.TOSEND == true).Select(x => x).ToList<getFIIXLSClientDetail>();

            string sCient = string.Empty;

            // Builds a comma-separated list of the selected client codes for the history entry.
            if (objnew != null && objnew.Count > 0)
                sCient = objnew.Join(", ", x => x.CLIENTCODE);


            // The addon proxy is created once and then reused; the search-window radio handler may
            // replace it with a new one.
            if (mAddon == null) mAddon = ServiceFactory.CreateAddonServiceClient();
            
            // Records the action, the transaction date as dd/MM/yyyy and the client codes. No
            // completion handler is attached, so the export does not wait on it.
            mAddon.OptionHistoryAsync("Day To Day", "General Deductions - Institutional XLS Confirmation - " + vCalledFrom + " Click for Tran. Date " + dtTxnDt.DateTime.ToString("dd/MM/yyyy") + ", Client Codes :" + sCient, 1745);     

            mDayToDay = ServiceFactory.CreateDayToDayClient();
            mDayToDay.InstexcelreportCompleted += new EventHandler<InstexcelreportCompletedEventArgs>(mDayToDay_InstexcelreportCompleted);
            // loSendEmail and the club checkbox travel with the request; lcsenderaddr carries the
            // text of txtToAddress.
            mDayToDay.InstexcelreportAsync(objnew, dtTxnDt.DateTime, lnReportType, lcSegmentCode, string.Empty, lcCashSettlementFilter, lcFoSettlementFilter, txtSenderAddress.Text, txtMailSubject.Text, txtMailBody.Text, loSendEmail, chkClubExl.IsChecked.Value, lcsenderaddr);

        }

        /// <summary>
        /// The result list carries the zip bytes at index 0 and the compressed refreshed client
        /// list at index 1.
        /// </summary>
        void mDayToDay_InstexcelreportCompleted(object sender, InstexcelreportCompletedEventArgs e)
        {
            mDayToDay.InstexcelreportCompleted -= new EventHandler<InstexcelreportCompletedEventArgs>(mDayToDay_InstexcelreportCompleted);
            List<ListContainer> loContainer = null;
            gcClientDetail.ShowLoadingPanel = false;
            List<clsZipFile> repResult = null;

            // repResult is filled only when the call reported no error.
            if (e.Error == null)
            {
                repResult = e.Result;
            }

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(repResult[1], out loContainer, true))
            {
                // The grid is rebound to the list the server returned, so the rows shown after an
                // export come from the server.
                List<getFIIXLSClientDetail> clientData = DeCompressor.Execute<List<getFIIXLSClientDetail>>(loContainer[0].ListItem);
                gcClientDetail.ShowLoadingPanel = false;
                gcClientDetail.ItemsSource = clientData;

                clsZipFile loZipFile = new clsZipFile();

                if (loSendEmail == false)
                {
                    // Removing before adding keeps a single Export Data entry in the row menu
                    // across repeated exports.
                    vwClient.RowCellMenuCustomizations.Remove(loExportData);
                    vwClient.RowCellMenuCustomizations.Add(loExportData);

                    // The default name appends the current time with hh, the 12-hour clock with no
                    // AM/PM marker.
                    string filename = "InstitutionalXLS" + DateTime.Now.ToString("ddMMyyyyhhmmss");
                    ErrorWindow.Result result = MessageHelper.Show("Do you want to Download?", "Save File", MsgBoxBtnType.YesNo, "");

                    if (result == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog saveDialog = new SaveFileDialog();
                        saveDialog.DefaultExt = "*.zip";

                        // Only .zip is offered, since the bytes written are the zip stream from
                        // result index 0.
                        saveDialog.Filter = "All files (*.zip)|*.zip";
                        saveDialog.DefaultFileName = filename;
                        saveDialog.FilterIndex = 1;
                        if (saveDialog.ShowDialog().GetValueOrDefault())
                        {
                            // Writes the whole zip byte array into the stream chosen in the
                            // dialog; closing the writer also closes that stream.
                            BinaryWriter bw = new BinaryWriter(saveDialog.OpenFile());
                            bw.Write(e.Result[0].ZipStream);
                            bw.Close();
                            bw = null;

                            var res = MessageHelper.Show("Files Saved successfully", "Saved Completed", MsgBoxBtnType.OK);
                            if (res == ErrorWindow.Result.YesAll)
                                DeCompressor.UnZipFileOpen(saveDialog.FileName);
                        }
                    }
                }
                else
                {
                    // In mail mode the server has done the sending, so only a confirmation is
                    // shown; nothing is saved locally.
                    MessageHelper.Show("Mail Sent Sucessfully", "Institutional XLS Confirmation");
                }
            }
            else
            {
                // When the error check or decompression fails, the exception's message is shown
                // only if the call actually reported one.
                if (e.Error != null) MessageHelper.Show(e.Error.Message);
            }
        }

        /// <summary>
        /// Downloads the focused row's file through DownloadEngine into a location picked by the
        /// user.
        /// </summary>
        private void loExportData_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            DownloadEngine ObjDownLoad = new DownloadEngine();
            ObjDownLoad.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            string FilePath = gcClientDetail.GetCellValue(vwClient.FocusedRowHandle, "FILEPATH") as string;

            // Keeps only the bare file name and forces a .zip extension; for example, FILEPATH
            // reports\ABC.xls becomes ABC.zip.
            FilePath = Path.GetFileNameWithoutExtension(FilePath) + ".zip";



            SaveFileDialog CsaveDialog = new SaveFileDialog();
            CsaveDialog.DefaultFileName = FilePath.ToString();
            bool? saveResult = CsaveDialog.ShowDialog();
            if (saveResult == true)
            {
                ObjDownLoad.fileStream = CsaveDialog.OpenFile();
                ObjDownLoad.fileDialog = CsaveDialog;
                // fileStream and fileDialog are handed to the engine before DownloadFile, which
                // receives the zip name and the chosen local path; the loading panel starts after
                // the call is issued.
                ObjDownLoad.DownloadFile(FilePath.ToString(), CsaveDialog.FileName);
                StartLoadingPanel("Downloading Files..");
            }
        }

        /// <summary>
        /// Clears the loading state set by StartLoadingPanel and reports completion.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            var res = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OK);
            if (res == ErrorWindow.Result.YesAll)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Resets the search window after it closes. SearchDone is removed and re-added so exactly
        /// one handler stays attached. RadioButtonChecked is dropped until the next
        /// DefaultButtonClick, and the items are cleared.
        /// </summary>
        void mClientSearch_Closed(object sender, EventArgs e)
        {
            mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.ItemsSource = string.Empty;
        }

        /// <summary>
        /// Copies the chosen row back to the form: account code and name when AddEditBtn is 1,
        /// otherwise family code and name. A selected row that is not of the expected type is
        /// ignored.
        /// </summary>
        void mClientSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                if (AddEditBtn == 1)
                {
                    getClientlisttable lo = mClientSearch.TableView.DataControl.SelectedItem as getClientlisttable;
                    if (lo != null)
                    {
                        ctxtClientCode.Text = lo.OOWNCODE;
                        ctxtClientName.Text = lo.FIBSACCT;

                    }

                }
                else
                {
                    getFIIFamilyMaster lo = mClientSearch.TableView.DataControl.SelectedItem as getFIIFamilyMaster;
                    if (lo != null)
                    {
                        ctxtFamilyCode.Text = lo.FAMILYCODE;
                        ctxtFamilyName.Text = lo.FAMILYNAME;
                    }


                }
                // Hidden, not closed, because the same window is reused for the next lookup.
                mClientSearch.Hide();
                mClientSearch.DataContext = null;
                completedWork = false;
            }

        }

        # region Leave
        /// <summary>
        /// Validates the date against the company's financial year and, when it falls inside,
        /// reloads the settlement lookup for that date.
        /// </summary>
        void leExchBookTypeLoad()
        {
            try
            {
                // The financial year bounds are stored as dd/MM/yyyy text and parsed with the
                // en-GB culture; a parse failure lands in the catch and is logged.
                DateTime dtstart = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime dtend = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                tnAnglSelectionExch = 9;

                // An empty date display skips both the range check and the reload.
                if (dtTxnDt.DisplayText != string.Empty)
                {
                    DateTime dt = DateTime.ParseExact(Helper.year4Dig(dtTxnDt.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                    // Out-of-range dates only show a message, and the existing lookup and grid are
                    // left as they are.
                    if (dt < dtstart)
                    {
                        MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem");
                    }
                    else if (dt > dtend)
                    {
                        MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem");

                    }
                    else
                    {
                        // Clearing the grid means ExportToExcelMail returns at once until Refresh
                        // loads clients for the new date.
                        gcClientDetail.ItemsSource = null;
                        IsLoading = true;
                        _loWebServer = ServiceFactory.CreateMainReportsClient();
                        _loWebServer.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(mDayToDay_getSettlementmasterCompleted);
                        _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, string.Empty, string.Empty, 0, dt);
                    }
                }

            }
            catch (Exception ex)
            {
                IsLoading = true;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Completes leExchBookTypeLoad. It detaches itself, fills the settlement lookup with every
        /// row ticked, and refreshes the fields set by ExchDetail.
        /// </summary>
        void mDayToDay_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(mDayToDay_getSettlementmasterCompleted);
            IsLoading = false;
            List<getSettlementMaster> loExchSetList = new List<getSettlementMaster>();

            // & binds tighter than |, so this reads !bPageLoad || e.Error == null. Together with
            // the inner error check, the lookup is filled only when the call succeeded, whether or
            // not this is the first load.
            if (!bPageLoad | bPageLoad & e.Error == null)
            {
                if (e.Error == null)
                {
                    if (DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out loExchSetList, true))
                    {
                        if (loExchSetList.Count > 0)
                        {
                            // Every settlement starts ticked, so SettlementFilters includes all of
                            // them until the user unticks some.
                            foreach (getSettlementMaster _temp in loExchSetList)
                                _temp.NSelect = true;
                        }
                        leExchBookType.ItemsSource = loExchSetList;
                        ExchDetail();
                        IsLoading = false;
                    }
                }
            }
            bPageLoad = false;
        }




        /// <summary>
        /// Re-reads the lookup's selection after the user closes its popup.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            ExchDetail();
        }

        /// <summary>
        /// Any exception from Helper.ExchBookSettle is logged, and the fields keep whatever values
        /// they held before the call.
        /// </summary>
        void ExchDetail()
        {
            try
            {
                tcTempSettlement = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Looks up the display name for the typed account code each time the code box loses focus,
        /// using a new master proxy.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetClientScripnNameCompleted += new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
            mClient.GetClientScripnNameAsync("QUERYCLIENT", ctxtClientCode.Text);
        }

        void mClient_GetClientScripnNameCompleted(object sender, GetClientScripnNameCompletedEventArgs e)
        {
            mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
            List<ListContainer> loContainer = null;            
            // Hides the loading panel of mSearchBox's grid, not the client grid.
            mSearchBox.GridControl.ShowLoadingPanel = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer, true))
            {
                List<GetClientScripName> clientData = DeCompressor.Execute<List<GetClientScripName>>(loContainer[0].ListItem);
                // Takes the first match's search name; an empty result blanks the name box.
                if (clientData.Count()>0)
                {
                    ctxtClientName.Text = clientData[0].SEARCHNAME;
                }
                else
                {
                    ctxtClientName.Text = "";
                }
            }
        }

        /// <summary>
        /// Opens the shared search window in account mode. RadioButtonChecked is removed before it
        /// is added, so reopening never stacks duplicate handlers. Columns are cleared and rebuilt
        /// for account fields.
        /// </summary>
        private void ctxtClientCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            AddEditBtn = 1;
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.Columns.Clear();
            ClientGridColumnGenerator();
            mClientSearch.ShowDialog();
            mClientSearch.GridControl.FilterString = string.Empty;
            mClientSearch.Title = "Account Search";

        }

        /// <summary>
        /// Same as the account lookup but in family mode, with family columns.
        /// </summary>
        private void ctxtFamily_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            AddEditBtn = 2;
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.Columns.Clear();
            FamilyGridColumnGenerator();
            mClientSearch.ShowDialog();
            mClientSearch.GridControl.FilterString = string.Empty;
          
            mClientSearch.Title = "Account Search";

        }

        /// <summary>
        /// Runs when a letter, All, 0-9, Refresh or Confirm button is pressed in the search window.
        /// It builds a filter on the first character of the account name and requests the matching
        /// list. Which service is called depends on AddEditBtn.
        /// </summary>
        void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            mAddon = ServiceFactory.CreateAddonServiceClient();
            int tableID = 41;
            int tmpbutton;
            tmpbutton = 0;
            if (AddEditBtn == 1)
            {
                ClientGridColumnGenerator();
            }
            else
            {
                FamilyGridColumnGenerator();
            }
            string contain = "";
            string buttonstate = "";

            // A button with no content is treated as All, which applies no name filter.
            if (((ContentControl)(sender)).Content != null)
            {
                buttonstate = ((ContentControl)(sender)).Content.ToString();
            }
            else
            {
                buttonstate = "All";
            }
            if (AddEditBtn == 1)
            {
                // Confirm starts no request; the letter buttons, All and 0-9 share one request
                // path.
                if (buttonstate != "Refresh" && buttonstate != "Confirm")
                {
                    if (buttonstate == "All")
                        contain = "";
                    else if (buttonstate == "0-9")
                        contain = "And (ascii(substr(Ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.fibsacct, 1,1)) > 90)";
                    else
                        contain = "And Ldfibs.fibsacct like '" + buttonstate + "%' ";

                    mAddon.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mAddon.getClientlisttableAsync(tableID, tmpbutton, "Ldfibs", "Fibsacct1", contain, string.Empty, "Oracle", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;

                }
                // Refresh reloads the account list with no filter, because contain is still empty
                // at this point.
                if (buttonstate == "Refresh")
                {
                    if (buttonstate == "All")
                        contain = "";
                    mAddon.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mAddon.getClientlisttableAsync(tableID, tmpbutton, "Ldfibs", "Fibsacct1", contain, string.Empty, "Oracle", "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            else
            {
                // In family mode the letter buttons query the family master instead of the account
                // table.
                if (buttonstate != "Refresh" && buttonstate != "Confirm")
                {
                    if (buttonstate == "All")
                        contain = "";
                    else if (buttonstate == "0-9")
                        contain = "And (ascii(substr(Family.Fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                    else
                        contain = "And Family.Fibsacct like '" + buttonstate + "%' ";

                    mDayToDay = ServiceFactory.CreateDayToDayClient();
                    mDayToDay.getFIIXLSFamilyMasterCompleted += new EventHandler<getFIIXLSFamilyMasterCompletedEventArgs>(mDayToDay_getFIIXLSFamilyMasterCompleted);
                    mDayToDay.getFIIXLSFamilyMasterAsync(contain, string.Empty, "Button");


                    mClientSearch.GridControl.ShowLoadingPanel = true;

                }
                // In family mode Refresh requests the company client list through the master
                // proxy, which mClient_getClientScripCompanyCompleted binds with family columns.
                if (buttonstate == "Refresh")
                {
                    if (buttonstate == "All")
                        contain = "";

                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient.getClientScripCompanyAsync(contain, string.Empty, "Button");
                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }

        }

        #region Family Codes
        /// <summary>
        /// Binds the family list to the search window, but only for responses tagged "Button";
        /// other tags are decompressed and ignored.
        /// </summary>
        void mDayToDay_getFIIXLSFamilyMasterCompleted(object sender, getFIIXLSFamilyMasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> loContainer = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer, true))
                {
                    List<getFIIFamilyMaster> FamilyData = DeCompressor.Execute<List<getFIIFamilyMaster>>(loContainer[0].ListItem);

                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        FamilyGridColumnGenerator();
                        if (FamilyData.Count > 0)
                        {
                            // Rows are de-duplicated and sorted by family name. An empty result is
                            // still bound, which clears the window, and a No data message follows.
                            mClientSearch.ItemsSource = FamilyData.Distinct().OrderBy(x => x.FAMILYNAME).ToList();
                            
                        }
                        else
                        {
                            mClientSearch.ItemsSource = FamilyData.Distinct().OrderBy(x => x.FAMILYNAME).ToList();
                            MessageHelper.Show("No data found", "Data");
                        }
                        // The handler detaches itself only inside the "Button" branch, after
                        // binding.
                        mDayToDay.getFIIXLSFamilyMasterCompleted -= new EventHandler<getFIIXLSFamilyMasterCompletedEventArgs>(mDayToDay_getFIIXLSFamilyMasterCompleted);
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }



        }
        #endregion

        /// <summary>
        /// Binds the account list when AddEditBtn is 1. Otherwise it decodes the same response as
        /// company client rows shown with family columns. Both paths act only on the "Button" tag
        /// and sort by account name.
        /// </summary>
        void mClient_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> loContainer = null;

                if (AddEditBtn == 1)
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer, true))
                    {
                        List<getClientlisttable> clientData = DeCompressor.Execute<List<getClientlisttable>>(loContainer[0].ListItem);
                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            if (clientData.Count > 0)
                            {
                                mClientSearch.ItemsSource = clientData.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                                
                            }
                            else
                            {
                                mClientSearch.ItemsSource = clientData.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                                MessageHelper.Show("No data found", "Data");
                            }
                            mClientSearch.GridControl.ShowLoadingPanel = false;
                        }
                    }
                }
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer, true))
                    {
                        List<GetClientScripCompany> compClient = DeCompressor.Execute<List<GetClientScripCompany>>(loContainer[0].ListItem);

                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            mClientSearch.Columns.Clear();
                            FamilyGridColumnGenerator();
                              if (compClient.Count > 0)
                              {
                                  mClientSearch.ItemsSource = compClient.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                                  
                            }
                            else
                            {
                                mClientSearch.ItemsSource = compClient.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                                MessageHelper.Show("No data found", "Data");
                            }
                            mClientSearch.GridControl.ShowLoadingPanel = false;
                        }
                    }
                }


            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }



        }

        /// <summary>
        /// Binds the company client list requested by the family-mode Refresh, using family columns
        /// and sorting by account name; an empty list clears the window and shows a message.
        /// </summary>
        void mClient_getClientScripCompanyCompleted(object sender, getClientScripCompanyCompletedEventArgs e)
        {

            try
            {
                IsLoading = false;
                List<ListContainer> loContainer = null;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer, true))
                {
                    List<GetClientScripCompany> compClient = DeCompressor.Execute<List<GetClientScripCompany>>(loContainer[0].ListItem);

                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        FamilyGridColumnGenerator();
                        if (compClient.Count > 0)
                        {
                            mClientSearch.ItemsSource = compClient.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            
                        }
                        else
                        {
                            mClientSearch.ItemsSource = compClient.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            MessageHelper.Show("No data found", "Data");
                        }
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }


        }

        /// <summary>
        /// Each pipe-separated string is one column attribute, matched by position: the first
        /// column is headed Account Code, bound to OOWNCODE and 100 wide. All six strings must keep
        /// the same number of entries.
        /// </summary>
        public void ClientGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;

                string setheader = "Account Code|Account Name|Terminal Code|Branch Code";
                string setfield = "OOWNCODE|FIBSACCT|CTERMCODE|BRCODE";
                string allowEdit = "Y|Y|Y|Y";
                string fixedWidth = "100|250|100|100";
                string columnType = "C|C|C|C";
                string allowSort = "N|N|N|N";

                mSearchBox.Generate(setheader, setfield, allowEdit, fixedWidth, columnType, allowSort, mClientSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same layout as the account columns, but with three entries per string for family code,
        /// family name and branch.
        /// </summary>
        public void FamilyGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;

                string setheader = "Family Code|Family Name|Branch Code";
                string setfield = "FAMILYCODE|FAMILYNAME|BRANCH";
                string allowEdit = "Y|Y|Y";
                string fixedWidth = "100|250|100";
                string columnType = "C|C|C";
                string allowSort = "N|N|N";

                mSearchBox.Generate(setheader, setfield, allowEdit, fixedWidth, columnType, allowSort, mClientSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Pressing Space in the mail body opens the editor's popup.
        /// </summary>
        private void txtMailBody_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                txtMailBody.ShowPopup();
            }
        }

        /// <summary>
        /// The first focus loss only advances lnFirst; every later one reloads the settlement
        /// lookup for the current date.
        /// </summary>
        private void dtTxnDt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (lnFirst != 1)

                leExchBookTypeLoad();
            else
                lnFirst++;
        }

        /// <summary>
        /// Unticks TOSEND on the rows the grid returns for handles 0 to VisibleRowCount-1, so rows
        /// outside that range keep their tick.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<getFIIXLSClientDetail> objLst = gcClientDetail.ItemsSource as List<getFIIXLSClientDetail>;
                if (objLst != null)
                {                     
                    var chkclientdetailTemp = new List<getFIIXLSClientDetail>();
                    for (int i = 0; i < gcClientDetail.VisibleRowCount; i++)
                    {
                        getFIIXLSClientDetail clientRow = gcClientDetail.GetRow(i) as getFIIXLSClientDetail;
                        chkclientdetailTemp.Add(clientRow);
                    }
                    // A row ends up ticked only if it was ticked and is not among the visible
                    // rows. For example, visible ticked A becomes false, while hidden ticked B
                    // stays true.
                    objLst.Select(x => x).ToList().ForEach(y => y.TOSEND = !chkclientdetailTemp.Contains(y) && y.TOSEND);                    
                    // Setting null first and then the same list makes the grid bind again and show
                    // the changed ticks.
                    gcClientDetail.ItemsSource = null;
                    gcClientDetail.ItemsSource = objLst;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Mirror of the Unchecked handler: it ticks the visible rows and leaves the hidden rows
        /// unchanged.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<getFIIXLSClientDetail> objLst = gcClientDetail.ItemsSource as List<getFIIXLSClientDetail>;
                if (objLst != null)
                {                    
                    var chkclientdetailTemp = new List<getFIIXLSClientDetail>();
                    for (int i = 0; i < gcClientDetail.VisibleRowCount; i++)
                    {
                        getFIIXLSClientDetail clientRow = gcClientDetail.GetRow(i) as getFIIXLSClientDetail;
                        chkclientdetailTemp.Add(clientRow);
                    }
                    // A row ends up ticked if it is visible or already ticked. With visible
                    // unticked A, hidden ticked B and hidden unticked C, the result is true, true,
                    // false.
                    objLst.Select(x => x).ToList().ForEach(y => y.TOSEND = chkclientdetailTemp.Contains(y) || y.TOSEND);                    
                    gcClientDetail.ItemsSource = null;
                    gcClientDetail.ItemsSource = objLst;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Stores the checkbox and starts it unchecked; removing the Loaded handler makes this run
        /// only once.
        /// </summary>
        private void chkFamilySelection_Loaded(object sender, RoutedEventArgs e)
        {
            chkFamilySele = (CheckEdit)sender;
            chkFamilySele.IsChecked = false;
            chkFamilySele.Loaded -= new RoutedEventHandler(chkFamilySelection_Loaded);
        }

        private void chkClientSelection_Loaded(object sender, RoutedEventArgs e)
        {
            chkClientSele = (CheckEdit)sender;
            chkClientSele.IsChecked = false;
            chkClientSele.Loaded -= new RoutedEventHandler(chkClientSelection_Loaded);
        }

        /// <summary>
        /// Family and client selection exclude each other. Choosing family enables the family code,
        /// clears the client code and locks the client checkbox.
        /// </summary>
        private void chkFamilySelection_Checked(object sender, RoutedEventArgs e)
        {
            ctxtFamilyCode.IsEnabled = true;
            chkClientSele.IsChecked = false;
            chkClientSele.IsEnabled = false;
            ctxtClientCode.IsEnabled = false;
            ctxtClientCode.Text = "";
            ctxtFamilyCode.Focus();

        }

        /// <summary>
        /// Both code boxes are disabled and the client checkbox becomes available again.
        /// </summary>
        private void chkFamilySelection_UnChecked(object sender, RoutedEventArgs e)
        {
            ctxtFamilyCode.IsEnabled = false;
            chkClientSele.IsChecked = false;
            chkClientSele.IsEnabled = true;
            ctxtClientCode.IsEnabled = false;
            ctxtClientCode.Text = "";
        }

        /// <summary>
        /// Choosing client enables the client code, clears the family code and name, and locks the
        /// family checkbox.
        /// </summary>
        private void chkClientSelection_Checked(object sender, RoutedEventArgs e)
        {
            ctxtClientCode.IsEnabled = true;
            chkFamilySele.IsChecked = false;
            chkFamilySele.IsEnabled = false;
            ctxtFamilyCode.IsEnabled = false;
            ctxtFamilyCode.Text = string.Empty;
            ctxtFamilyName.Text = string.Empty;
            ctxtClientCode.Focus();

        }

        /// <summary>
        /// Clears all four code and name boxes and re-enables the family checkbox, so neither
        /// filter applies on the next Refresh.
        /// </summary>
        private void chkClientSelection_UnChecked(object sender, RoutedEventArgs e)
        {
            ctxtClientCode.IsEnabled = false;
            chkFamilySele.IsChecked = false;
            chkFamilySele.IsEnabled = true;
            ctxtFamilyCode.IsEnabled = false;
            ctxtFamilyCode.Text = string.Empty;
            ctxtFamilyName.Text = string.Empty;
            ctxtClientCode.Text = string.Empty;
            ctxtClientName.Text = string.Empty;
        }
        /// <summary>
        /// Returns false when the mail body, subject or sender address is blank or whitespace, or
        /// when the check throws.
        /// </summary>
        private bool IsValid()
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtMailBody.Text) || string.IsNullOrWhiteSpace(txtMailSubject.Text) || string.IsNullOrWhiteSpace(txtSenderAddress.Text))
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        private void tableView1_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {

        }


        public string GetTitle()
        {
            return "Institutional XLS Confirmation";
        }

        /// <summary>
        /// The date editor gets focus when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtTxnDt; }
        }
        #region  Dispose
        /// <summary>
        /// Declared with new, so it hides the base Dispose: only calls made through this class's
        /// type reach it, and calls through a BaseControl reference run the base method instead.
        /// </summary>
        public new void Dispose()
        {
            // Handlers are removed before each proxy is aborted, so completion handlers, which
            // touch controls and fields nulled below, are no longer attached.
            if (mClient != null)
            {
                //UnWire Events
                mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
                mClient.getClientScripCompanyCompleted -= new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.Abort();                
                mClient = null;
            }

            if (mDayToDay != null)
            {
                //UnWire Events
                mDayToDay.InstXLSGetClientCompleted -= new EventHandler<InstXLSGetClientCompletedEventArgs>(mDayToDay_InstXLSGetClientCompleted);
                mDayToDay.InstexcelreportCompleted -= new EventHandler<InstexcelreportCompletedEventArgs>(mDayToDay_InstexcelreportCompleted);
                mDayToDay.getFIIXLSFamilyMasterCompleted -= new EventHandler<getFIIXLSFamilyMasterCompletedEventArgs>(mDayToDay_getFIIXLSFamilyMasterCompleted);
                mDayToDay.Abort();                
                mDayToDay = null;
            }

            if (mAddon != null)
            {
                //UnWire Events
                mAddon.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                mAddon.Abort();                
                mAddon = null;
            }

            if (_loWebServer != null)
            {
                //UnWire Events
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(mDayToDay_getSettlementmasterCompleted);
                _loWebServer.Abort();                
                _loWebServer = null;
            }

            // Unhooks the UI events wired to this control's handlers before the controls are
            // released.
            loExportData.ItemClick -= loExportData_ItemClick;
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            ctxtClientCode.LostFocus -= new RoutedEventHandler(ctxtClientCode_LostFocus);
            ctxtClientCode.DefaultButtonClick -= new RoutedEventHandler(ctxtClientCode_DefaultButtonClick);
            txtMailBody.KeyDown -= new KeyEventHandler(txtMailBody_KeyDown);
            dtTxnDt.LostFocus -= new RoutedEventHandler(dtTxnDt_LostFocus);
            vwClient.RowDoubleClick -= new RowDoubleClickEventHandler(tableView1_RowDoubleClick);

            // The search window outlives any one lookup, so its handlers, columns, items and data
            // context are cleared explicitly.
            if (mClientSearch != null)
            {
                mClientSearch.Closed -= new EventHandler(mClientSearch_Closed);
                mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.Columns.Clear();
                mClientSearch.GridControl.ItemsSource = null;
                mClientSearch.DataContext = null;
                
            }

            if (mSearchBox != null)
            {
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.DataContext = null;
                
            }

            // The shared lists are cleared before being nulled, so the rows they hold are dropped
            // as well.
            tcBooktypecode = tcExchangecode = tcTempSettlement = DataFile = null;
            _ContractsPermits = null;
            chkClientSele = chkFamilySele = null;
            loExportData.Content = null;
            loExportData = null;
            mClientDetail.Clear();
            mClientDetail = null;            
            lstFiiFormats.Clear();
            lstFiiFormats = null;
            lstClientDetail.Clear();
            lstClientDetail = null;
            loExchSettDtl.Clear();
            loExchSettDtl = null;
            loFIIClients.Clear();
            loFIIClients = null;

            // The lookup is released only when it exposes a grid control; its items and columns
            // are cleared first.
            if (leExchBookType != null)
            {
                if (leExchBookType.GetGridControl() != null)
                {
                    leExchBookType.ItemsSource = null;
                    leExchBookType.GetGridControl().Columns.Clear();
                    leExchBookType = null;
                }
            }

            dtTxnDt = null;
            chkClubExl = null;
            chkClientSele = null;
            
            navCrud = null;

            ctxtClientCode = ctxtFamilyCode = null;

            // The text boxes are blanked while they are still referenced; the fields are nulled on
            // the next line.
            ctxtClientName.Text = ctxtFamilyName.Text = txtToAddress.Text = txtSenderAddress.Text = txtMailSubject.Text = txtMailBody.Text = null;

            txtMailBody = null;
            txtMailSubject = txtSenderAddress = txtToAddress = ctxtFamilyName = ctxtClientName = null;


            // Column headers, templates and edit settings are cleared before the grid's items,
            // columns and summaries, and the grid and its view are released last.
            if (gcClientDetail != null)
            {
                colClientID.Header = colClientName.Header = colExchange.Header = colBooktype.Header = colSegment.Header = colFiiFormat.Header = colFileType.Header = colFilePath.Header = colEMAILID.Header = colEMAILIDBC.Header = colEMAILIDCC.Header = toSend.Header = colIsSent.Header = null;
                toSend.HeaderTemplate = null;
                toSend.EditSettings = null;
                colIsSent.CellTemplate = null;
                colClubfamily.EditSettings = null;
                colClubfamily = colIsSent = null;
                toSend = null;
                colEMAILIDCC = colEMAILIDBC = colEMAILID = colFilePath = colFileType = colFiiFormat = colSegment = colBooktype = colExchange = colClientName = colClientID = null;
                gcClientDetail.DataContext = null;
                gcClientDetail.TotalSummary.Clear();
                gcClientDetail.ItemsSource = null;
                gcClientDetail.Columns.Clear();
                gcClientDetail = null;
                vwClient = null;
            }
            this.Resources["ImageConverter"] = null;
            
        }

        #endregion

        /// <summary>
        /// Fills the shortcut help grid with Refresh (Alt+R), Excel (Alt+X) and Send Mail (Alt+A);
        /// InfoClick displays it.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> tbllds = new List<tbllds>();
            tbllds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            tbllds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            tbllds.Add(new tbllds { STr1 = "Send Mail", STr2 = "Alt + A", STr3 = "Send Mail" });
            ShortcutKeyInfo.FillGrid(tbllds, true);
        }
    }
}
