/*
 * Drives a manual bank reconciliation screen. On construction it asks the day-to-day service for
 * the bank list and for the month, year and filter lists. Refresh then fetches statement rows for
 * the chosen bank and criteria, and the user marks or unmarks rows one at a time or all at once.
 * Each mark or unmark moves the bank balance text by the row's receipt or payment and writes the
 * clearance date into NBANKRECO as a yyyyMMdd integer. Save compresses the changed rows and
 * uploads them as a file, and only when the upload completes does it call the save service. The
 * service client in loWebSrv is replaced for each call, and every completion handler detaches
 * itself from whichever client loWebSrv holds when it fires.
 */
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using Model;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Collections.ObjectModel;
using System.Globalization;

namespace FenraTo.DayToDay.BankReconcilationDetails
{
    public partial class MannualReconcilation : BaseControl, IBaseControl
    {
        /// <summary>
        /// The order matters: InitializeComponent must run before any call that touches named
        /// controls, and setData starts both initial asynchronous loads.
        /// </summary>
        public MannualReconcilation()

        {
            this.AllowMultipleInstance = false;
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            setData();
            ButtonFuncCall();
            // Until a load returns rows, only Refresh is enabled.
            BtnEnableDisable(true, false, false, false);
        }


        /// <summary>
        /// Rows currently bound to the grid, which may be the subset chosen by cboFilter. It starts
        /// as an empty collection, so SaveData's fallback is not null when _EntireBank is still
        /// null.
        /// </summary>
        ObservableCollection<MannualBankReco> _BankReco = new ObservableCollection<MannualBankReco>();
        /// <summary>
        /// The full, unfiltered row list from the last successful load, or null before one. The
        /// select-all handlers bind to it, and SaveData prefers it so changed rows hidden by the
        /// filter are still saved.
        /// </summary>
        ObservableCollection<MannualBankReco> _EntireBank = null;
        List<tblYear> _getMonths = null;
        List<tblYear> _getYears = null;
        /// <summary>
        /// Decoded opening-balance and bank-balance lists from the last load; only their first
        /// entry's NBALANCE is read.
        /// </summary>
        List<tblBalance> _getOpnBal = null;
        List<tblBalance> _getBankBal = null;
        List<tblYear> _getFilter = null;

        Uploader objUploader = null;
        /// <summary>
        /// Replaced with a new client by setData, RefreshData and the upload-completed handler, so
        /// only the most recent client is reachable from here.
        /// </summary>
        DayToDayServiceClient loWebSrv = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// The clearance date as a yyyyMMdd integer, so a later date always gives a larger number;
        /// the load callback relies on this when it compares NBANKRECO against it. It is set to -1
        /// after a save and to 0 on Dispose.
        /// </summary>
        int lnRecoover = 0;

        public string GetTitle()
        {
            return "Bank Reconcilation";
        }
        #region Interface
        /// <summary>
        /// The bank code lookup is the control the host focuses by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return mylookupBankCode; }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Toggles all four criteria controls together. RefreshData turns them off so the criteria
        /// cannot change while rows are loaded, and ClearData and the save callback turn them back
        /// on. Exceptions are logged and not rethrown.
        /// </summary>
        private void EnableControl(bool Set)
        {
            try
            {
                mylookupBankCode.IsEnabled = Set;
                ccboYearSelect.IsEnabled = Set;
                ccboMnthSelect.IsEnabled = Set;
                cboFilter.IsEnabled = Set;
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The combinations used are (true,false,false,false) at start, after Clear and after Save;
        /// (false,true,true,true) when rows load; and (false,false,false,true) when a load finds no
        /// rows.
        /// </summary>
        private void BtnEnableDisable(bool Refresh, bool Save, bool Excel, bool Clear)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Refresh, Refresh);
                navCrud.EnableButton(ButtonType.Excel, Excel);
                navCrud.EnableButton(ButtonType.Save, Save);
                navCrud.EnableButton(ButtonType.Clear, Clear);
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Creates the first client, defaults the clearance date to today and binds a fresh
        /// parameter object. It then starts the bank and month/year requests. Both callbacks set
        /// IsLoading to false, so the first one to finish clears the indicator.
        /// </summary>
        private void setData()
        {
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            // Formatting and re-parsing the date keeps only today's date, with the time of day
            // dropped.
            dtxtClearDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Only the calendar years of the financial start and end dates are sent to the
            // month/year request.
            int iStartYear = Convert.ToDateTime(FenraTo.CurrentCompany.FinStartdate).Year;
            int iYear = Convert.ToDateTime(FenraTo.CurrentCompany.FinEnddate).Year;

            this.DataContext = null;
            // The criteria controls bind to this object. RefreshData sends it to the service as
            // is, and the save callback resets its IsCheckAll.
            this.DataContext = new MannualBankRecoParam();

            loWebSrv.getBankDetailsCompleted += new EventHandler<getBankDetailsCompletedEventArgs>(loWebSrv_getBankDetailsCompleted);
            loWebSrv.getBankDetailsAsync(null);

            loWebSrv.getMonthYearDetailsCompleted += new EventHandler<getMonthYearDetailsCompletedEventArgs>(loWebSrv_getMonthYearDetailsCompleted);
            loWebSrv.getMonthYearDetailsAsync(iStartYear, iYear);

            IsLoading = true;
        }

        /// <summary>
        /// Each toolbar lambda returns true whatever the called method returns, so a failed refresh
        /// or an empty export is not reported back to navCrud.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                RefreshData();
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                ExcelData();
                return true;
            };
            navCrud.SaveFunc = () =>
            {
                SaveData();
                return true;
            };
            navCrud.ClearDataFunc = () =>
            {
                ClearData();
                return true;
            };

            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut help grid with one row per toolbar action: its name, key combination
        /// and description.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> obj = new List<tbllds>();
            obj.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            obj.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            obj.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BANKRECONCILE" });
            obj.Add(new tbllds() { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            ShortcutKeyInfo.FillGrid(obj, true);
        }
        /// <summary>
        /// Returns the screen to its start state: criteria editable, only Refresh enabled, grid
        /// unbound and both balance boxes blank. The loaded collections and the Dr/Cr text are left
        /// as they are.
        /// </summary>
        private bool ClearData()
        {
            EnableControl(true);
            BtnEnableDisable(true, false, false, false);
            gridBankStatement.ItemsSource = null;
            ntxtBankbalance.Text = string.Empty;
            ntxtOpeningbalance.Text = string.Empty;
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
            {
                mylookupBankCode.Focus();
            });
            return true;
        }
        /// <summary>
        /// Sends the bound criteria and the bank lookup's text to the service;
        /// loWebSrv_GetMannualRecoDetailsCompleted fills the grid. The criteria stay disabled
        /// afterwards until Clear or a save re-enables them. An exception shows a message box and
        /// returns false.
        /// </summary>
        private bool RefreshData()
        {
            try
            {
                IsLoading = true;
                string sBankCode = mylookupBankCode.Text;
                EnableControl(false);
                // Removes any grid filter left from the previous load before the new rows arrive.
                gridBankStatement.FilterString = string.Empty;
                // A new client is made for each refresh, and the completion handler later detaches
                // from this instance.
                loWebSrv = ServiceFactory.CreateDayToDayClient();

                MannualBankRecoParam obj = this.DataContext as MannualBankRecoParam;
                loWebSrv.GetMannualRecoDetailsCompleted += new EventHandler<GetMannualRecoDetailsCompletedEventArgs>(loWebSrv_GetMannualRecoDetailsCompleted);
                loWebSrv.GetMannualRecoDetailsAsync(obj, sBankCode);
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                return false;
            }
        }

        /// <summary>
        /// Runs only after the user answers Yes, and returns true either way. The rows are uploaded
        /// first, and objUploader_FileUploadCompleted then makes the actual save call.
        /// </summary>
        private bool SaveData()
        {
            ErrorWindow.Result res = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
            if (res == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                // Commits any pending checkbox edit so the row being edited is counted in the
                // selection below.
                grviewBankStatement.CommitEditing();
                // A row is sent only when NBANKRECO differs from NOLDBANKRECO. For example, a row
                // marked and then unmarked back to its loaded value is left out.
                List<MannualBankReco> _Selected = (_EntireBank ?? _BankReco).Where(j => j.NBANKRECO != j.NOLDBANKRECO).ToList();
                byte[] fileContent = DeCompressor.ExecuteCompressInByte<List<MannualBankReco>>(_Selected.ToList());
                // The GUID gives every save its own upload file name.
                string filename = "BankReco_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(filename, fileContent);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            return true;
        }

        /// <summary>
        /// Exports the bound rows only when the grid has a source; otherwise it shows a message and
        /// returns false. An option-history entry with the bank code and clearance date is logged
        /// asynchronously, and its result is ignored.
        /// </summary>
        private bool ExcelData()
        {
            if (gridBankStatement.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Day To Day", "Day To Day - Bank Reconciliation Details - Manual Reconciliation - Excel Click for Bank Code " + System.Convert.ToString(mylookupBankCode.EditValue).Trim() + ", Clearence Date " + dtxtClearDate.DateTime.ToString("dd/MM/yyyy"), 1183);
                IsLoading = true;
                // Clearing the filter before export means every row in the bound collection is
                // shown in the grid when it is exported.
                gridBankStatement.FilterString = null;
                // The header is built as segments separated by '|', covering the year, the bank,
                // the criteria and both balances.
                string sHeaderText = "BANK RECONCILATION FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear +
                                    @"|Bank Code : " + mylookupBankCode.EditValue + " Bank Name : " + txtBankName.EditValue + " Filter Criteria : " + cboFilter.DisplayText +
                                    @"|Clearance Date : " + dtxtClearDate.DisplayText + " Year Selection : " + ccboYearSelect.DisplayText + " Month Selection : " + ccboMnthSelect.DisplayText +
                                    @"|Opening Balance : " + ntxtOpeningbalance.Text + " " + ctxtDrcr.Text + "  Bank Balance : " + ntxtBankbalance.Text;
                string filename = TalteTra.ExportToExcel.ExportDataGrid(gridBankStatement, "ManBankReco", "ManBankReco", sHeaderText, CurrentCompany.Telnofen, "CVOUCHERNUMBER|CACCOUNTNAME", "Cyan|Yellow", AppResources.XLVersion, 0);
                // A blank file name means no confirmation is shown. IsLoading is reset right after
                // because the export runs synchronously.
                if (!string.IsNullOrWhiteSpace(filename))
                {
                    MessageHelper.Show(filename, "Export Done", mylookupBankCode);
                }
                IsLoading = false;
                return true;
            }
            else
            {
                MessageHelper.Show("Data does not exist to Export", "Invalid Data", mylookupBankCode);
                return false;
            }
        }

        /// <summary>
        /// Sets the header checkbox of the isSelected column. It expects this shape: a header Grid,
        /// then its first child as a LayoutGroup, then that group's first child as a LayoutItem
        /// whose content is a CheckBox. A different shape throws on the casts, and empty Children
        /// lists throw on index 0.
        /// </summary>
        private void DefineCheckAll(bool IsSelectAll)
        {
            if ((gridBankStatement != null) && (gridBankStatement.Columns.Count > 0))
            {
                DataTemplate headerTemplate = gridBankStatement.Columns["isSelected"].HeaderTemplate;
                if (headerTemplate != null)
                {
                    // LoadContent builds a new visual tree from the template each time it is
                    // called.
                    Grid headerGrid = headerTemplate.LoadContent() as Grid;
                    if (headerGrid != null)
                    {
                        LayoutGroup headerGroup = (LayoutGroup)headerGrid.Children[0];
                        if (headerGroup != null)
                        {
                            LayoutItem headerItem = (LayoutItem)headerGroup.Children[0];
                            if (headerItem != null)
                            {
                                CheckBox checkbox = (CheckBox)headerItem.Content;
                                if (checkbox != null)
                                {
                                    checkbox.IsChecked = IsSelectAll;
                                    checkbox.UpdateLayout();
                                }
                            }
                        }
                    }
                }
            }

        }
        #endregion

        #region EventHandlers
        /// <summary>
        /// Only detaches itself; the completion result and any error are not checked.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// The upload stops here. The save call is never made, and the loading state is cleared.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Only the error handler is detached here; FileUploadCompleted stays subscribed until
            // Dispose removes it.
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message);

        }
        /// <summary>
        /// Copies the selected bank's FIBSACCT into the bank name box. A selection that is not a
        /// getClientlisttable, including null, leaves the name unchanged.
        /// </summary>
        private void mylookupBankCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getClientlisttable _bank = mylookupBankCode.SelectedItem as getClientlisttable;
            if (_bank != null) txtBankName.EditValue = _bank.FIBSACCT;
        }

        /// <summary>
        /// Unmarks every visible row that is marked (NBANKRECO not 0), has NENTRYNUMBER 0 and
        /// passes the CMAKERCHEQUER/CENTRYPASSED rule. The grid is rebound to the unfiltered list
        /// first, so rows hidden by the filter are included too.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            gridBankStatement.ItemsSource = _EntireBank;
            // The clearance date is parsed first, so a date text that cannot be parsed throws
            // before any row is changed.
            DateTime dtEntryDate = DateTime.ParseExact(Helper.year4Dig(dtxtClearDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            for (int rowHandle = 0; rowHandle <= (gridBankStatement.VisibleRowCount - 1); rowHandle++)
            {
                Int32 iAgainstRef = Convert.ToInt32(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NBANKRECO"]));
                // A null CMAKERCHEQUER or CENTRYPASSED cell makes ToString throw, so these columns
                // must always hold values.
                string _MakerCheq = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CMAKERCHEQUER"]).ToString();
                string _EntryPass = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CENTRYPASSED"]).ToString();
                double nRetVal = Convert.ToDouble(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NENTRYNUMBER"]));

                // Rows with CMAKERCHEQUER "Y" and CENTRYPASSED other than "Y" are left alone, as
                // are rows with a nonzero NENTRYNUMBER.
                if ((iAgainstRef != 0) && (nRetVal == 0) && ((_MakerCheq != "Y") || (_EntryPass == "Y")))
                {
                    gridBankStatement.SetCellValue(rowHandle, gridBankStatement.Columns["isSelected"], false);
                    gridBankStatement.SetCellValue(rowHandle, gridBankStatement.Columns["NBANKRECO"], 0);
                    gridBankStatement.SetCellValue(rowHandle, gridBankStatement.Columns["DREALIZEDDATE"], string.Empty);
                    iAgainstRef = Convert.ToInt32(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NBANKRECO"]));

                    // NBANKRECO now reads back as 0. A Dr row's receipt is therefore subtracted
                    // and any other row's payment is added, which undoes what marking added. For
                    // example, a balance of 1000 and a Dr receipt of 200 give 800.
                    string strDrcr = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CDRCR"]).ToString();
                    double receipt = Convert.ToDouble(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NRECEIPTAMOUNT"]));
                    double payment = Convert.ToDouble(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NPAYMENTAMOUNT"]));

                    if (strDrcr == "Dr")
                    {
                        if (iAgainstRef == 0)
                        {
                            // A blank balance box stays blank here instead of being treated as 0.
                            ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) - receipt) : "";
                        }
                        else
                        {
                            ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) + receipt) : "";
                        }
                    }
                    else
                    {
                        if (iAgainstRef == 0)
                        {
                            ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) + payment) : "";
                        }
                        else
                        {
                            ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) - payment) : "";
                        }
                    }
                    gridBankStatement.RefreshRow(rowHandle);
                }
            }
            grviewBankStatement.CommitEditing();
        }

        /// <summary>
        /// Marks every visible row that is unmarked, passes the CMAKERCHEQUER/CENTRYPASSED rule and
        /// has a transaction date on or before the clearance date. Unlike the single-row handler,
        /// it checks neither NENTRYNUMBER nor the financial-year range.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            gridBankStatement.ItemsSource = _EntireBank;
            DateTime dtEntryDate = DateTime.ParseExact(Helper.year4Dig(dtxtClearDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            for (int rowHandle = 0; rowHandle <= (gridBankStatement.VisibleRowCount - 1); rowHandle++)
            {
                Int32 iAgainstRef = Convert.ToInt32(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NBANKRECO"]));
                string _MakerCheq = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CMAKERCHEQUER"]).ToString();
                string _EntryPass = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CENTRYPASSED"]).ToString();
                DateTime dtEntry = Convert.ToDateTime(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["DTRANSACTIONDATE"]));

                if (iAgainstRef == 0 && (_MakerCheq != "Y" || _EntryPass == "Y"))
                {
                    if (dtEntry <= dtEntryDate)
                    {
                        // Each marked row gets the same yyyyMMdd value of the clearance date, and
                        // the shared lnRecoover is overwritten with it.
                        lnRecoover = Convert.ToInt32(dtEntryDate.ToString("yyyyMMdd"));
                        gridBankStatement.SetCellValue(rowHandle, gridBankStatement.Columns["isSelected"], true);
                        gridBankStatement.SetCellValue(rowHandle, gridBankStatement.Columns["NBANKRECO"], lnRecoover);
                        gridBankStatement.SetCellValue(rowHandle, gridBankStatement.Columns["DREALIZEDDATE"], Convert.ToDateTime(dtEntryDate));
                        iAgainstRef = Convert.ToInt32(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NBANKRECO"]));

                        string strDrcr = Convert.ToString(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CDRCR"]));
                        double receipt = Convert.ToDouble(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NRECEIPTAMOUNT"]));
                        double payment = Convert.ToDouble(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NPAYMENTAMOUNT"]));

                        // NBANKRECO is now nonzero, so a Dr row's receipt is added and any other
                        // row's payment is subtracted. For example, a balance of 800 and a Dr
                        // receipt of 200 give 1000.
                        if (strDrcr == "Dr")
                        {
                            if (iAgainstRef == 0)
                            {
                                ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) - receipt) : "";
                            }
                            else
                            {
                                ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) + receipt) : "";
                            }
                        }
                        else
                        {
                            if (iAgainstRef == 0)
                            {
                                ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) + payment) : "";
                            }
                            else
                            {
                                ntxtBankbalance.Text = !string.IsNullOrWhiteSpace(ntxtBankbalance.Text) ? Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) - payment) : "";
                            }
                        }
                        gridBankStatement.RefreshRow(rowHandle);
                    }
                    else
                    {
                        gridBankStatement.RefreshRow(rowHandle);
                    }
                }
                else
                {
                    gridBankStatement.RefreshRow(rowHandle);
                }
            }
            grviewBankStatement.CommitEditing();
        }

        /// <summary>
        /// Only edits to isSelected are handled here. Whether a row is marked or unmarked depends
        /// on its current NBANKRECO, not on the new checkbox value, and the bank balance moves to
        /// match.
        /// </summary>
        private void grviewBankStatement_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "isSelected")
            {
                DateTime dtFINStartDate = Convert.ToDateTime(FenraTo.CurrentCompany.FinStartdate);
                DateTime dtFINEndDate = Convert.ToDateTime(FenraTo.CurrentCompany.FinEnddate);

                // The range check compares whole days, and TimeSpan.Days truncates toward zero, so
                // a gap of less than a full day counts as 0 and passes.
                DateTime dtEntryDate = DateTime.ParseExact(Helper.year4Dig(dtxtClearDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                if ((((dtEntryDate - dtFINStartDate).Days) < 0) || (((dtEntryDate - dtFINEndDate).Days) > 0))
                {
                    // Out-of-range dates return here without changing NBANKRECO or the balance.
                    MessageHelper.Show("Bank Reconciliation Date has to be between dates Specified in Setup Parameters", "Date Problem", dtxtClearDate);
                    return;
                }


                // A null value in any of these cells throws before any row is changed.
                string _MakerCheq = gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["CMAKERCHEQUER"]).ToString();
                string _EntryPass = gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["CENTRYPASSED"]).ToString();
                Int32 iEntryno = Convert.ToInt32(gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["NENTRYNUMBER"]));
                Int32 iAgainstRef = Convert.ToInt32(gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["NBANKRECO"]));
                DateTime dtEntry = Convert.ToDateTime(gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["DTRANSACTIONDATE"]));
                string strDrcr = gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["CDRCR"]).ToString();
                double receipt = Convert.ToDouble(gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["NRECEIPTAMOUNT"]));
                double payment = Convert.ToDouble(gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["NPAYMENTAMOUNT"]));

                // Rows with CMAKERCHEQUER "Y" and CENTRYPASSED other than "Y" return at the final
                // else with nothing changed.
                if ((_MakerCheq != "Y") || (_EntryPass == "Y"))
                {
                    // A nonzero NENTRYNUMBER sends the row to the refusal branch below, which puts
                    // isSelected back to true.
                    if (iEntryno == 0)
                    {
                        // An already marked row is unmarked by clearing its reconciliation number
                        // and realized date.
                        if (iAgainstRef != 0)
                        {
                            gridBankStatement.SetCellValue(e.RowHandle, gridBankStatement.Columns["NBANKRECO"], 0);
                            gridBankStatement.SetCellValue(e.RowHandle, gridBankStatement.Columns["DREALIZEDDATE"], string.Empty);
                        }
                        else
                        {
                            // A clearance date earlier than the transaction date is refused, and
                            // the checkbox is forced back to false.
                            if ((dtEntryDate - dtEntry).Days < 0)
                            {
                                MessageHelper.Show("Bank Reconciliation clear date cannot be less than Entry Date", "Date Proble", dtxtClearDate);
                                gridBankStatement.SetCellValue(e.RowHandle, gridBankStatement.Columns["isSelected"], false);
                                grviewBankStatement.CommitEditing();
                                gridBankStatement.RefreshRow(e.RowHandle);
                                return;
                            }
                            // Marking stores the clearance date as yyyyMMdd in NBANKRECO and the
                            // date itself in DREALIZEDDATE.
                            lnRecoover = Convert.ToInt32(dtEntryDate.ToString("yyyyMMdd"));
                            gridBankStatement.SetCellValue(e.RowHandle, gridBankStatement.Columns["NBANKRECO"], lnRecoover);
                            gridBankStatement.SetCellValue(e.RowHandle, gridBankStatement.Columns["DREALIZEDDATE"], dtEntryDate);
                        }
                        // Committing before NBANKRECO is read back at the next step lets that read
                        // see the value just set.
                        grviewBankStatement.CommitEditing();

                        // A blank balance counts as 0 here, unlike in the select-all handlers.
                        if (string.IsNullOrEmpty(ntxtBankbalance.Text))
                        {
                            ntxtBankbalance.Text = "0";
                        }
                        iAgainstRef = Convert.ToInt32(gridBankStatement.GetCellValue(e.RowHandle, gridBankStatement.Columns["NBANKRECO"]));
                        // Marking adds a Dr receipt or subtracts a payment, and unmarking does the
                        // reverse. For example, starting from blank (0), marking a non-Dr row with
                        // payment 150 gives -150, and unmarking it gives 0 again.
                        if (strDrcr == "Dr")
                        {
                            if (iAgainstRef == 0)
                            {
                                ntxtBankbalance.Text = Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) - receipt);
                            }
                            else
                            {
                                ntxtBankbalance.Text = Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) + receipt);
                            }
                        }
                        else
                        {
                            if (iAgainstRef == 0)
                            {
                                ntxtBankbalance.Text = Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) + payment);
                            }
                            else
                            {
                                ntxtBankbalance.Text = Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) - payment);
                            }
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Auto Bank Reconciliation has taken Place. Entry cannot be Marked or Un-Marked", "Done", mylookupBankCode);
                        gridBankStatement.SetCellValue(e.RowHandle, gridBankStatement.Columns["isSelected"], true);
                        grviewBankStatement.CommitEditing();
                        gridBankStatement.RefreshRow(e.RowHandle);
                        return;
                    }
                }
                else
                {
                    return;
                }
            }
        }

        /// <summary>
        /// Space opens the month dropdown; the year and filter handlers below do the same for their
        /// combos.
        /// </summary>
        private void ccboMnthSelect_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboMnthSelect.ShowPopup();
            }
        }

        private void ccboYearSelect_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboYearSelect.ShowPopup();
            }
        }

        private void cboFilter_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboFilter.ShowPopup();
            }
        }
        #endregion
        #region UploadFile Calllback

        /// <summary>
        /// Second stage of a save. The service receives the uploaded file's name, the bank code's
        /// EditValue as text, and the clearance date.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            loWebSrv.SaveMannualRecoDetailsCompleted += new EventHandler<SaveMannualRecoDetailsCompletedEventArgs>(loWebSrv_SaveMannualRecoDetailsCompleted);
            loWebSrv.SaveMannualRecoDetailsAsync(e.ItemInfo.Name, System.Convert.ToString(mylookupBankCode.EditValue), dtxtClearDate.DateTime);
        }

        /// <summary>
        /// Resets the screen to its start state whatever the outcome: criteria enabled, only
        /// Refresh on, balances blank, grid unbound and unfiltered, and IsCheckAll false. When
        /// ErrorHandle returns true, the service's result text is shown; otherwise only focus moves
        /// to the bank code.
        /// </summary>
        void loWebSrv_SaveMannualRecoDetailsCompleted(object sender, SaveMannualRecoDetailsCompletedEventArgs e)
        {
            loWebSrv.SaveMannualRecoDetailsCompleted -= new EventHandler<SaveMannualRecoDetailsCompletedEventArgs>(loWebSrv_SaveMannualRecoDetailsCompleted);
            // -1 is distinct from both a yyyyMMdd value and the 0 set on Dispose.
            lnRecoover = -1;
            BtnEnableDisable(true, false, false, false);
            EnableControl(true);
            ntxtBankbalance.Text = string.Empty;
            ntxtOpeningbalance.Text = string.Empty;
            IsLoading = false;
            gridBankStatement.FilterString = string.Empty;
            gridBankStatement.ItemsSource = null;
            (this.DataContext as MannualBankRecoParam).IsCheckAll = false;
            if (DeCompressor.ErrorHandle(e.Error))
                MessageHelper.Show(e.Result, "", mylookupBankCode);
            else
                MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    mylookupBankCode.Focus();
                });
        }
        #endregion
        #region Callback

        /// <summary>
        /// The decoded container list is expected to hold the rows at index 0, the opening balance
        /// at index 1 and the bank balance at index 2. If the call fails or decoding fails, the
        /// grid stays unbound and the buttons and criteria are left unchanged.
        /// </summary>
        void loWebSrv_GetMannualRecoDetailsCompleted(object sender, GetMannualRecoDetailsCompletedEventArgs e)
        {
            loWebSrv.GetMannualRecoDetailsCompleted -= new EventHandler<GetMannualRecoDetailsCompletedEventArgs>(loWebSrv_GetMannualRecoDetailsCompleted);
            IsLoading = false;
            List<ListContainer> _AllResult = new List<ListContainer>();
            gridBankStatement.ItemsSource = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _AllResult))
            {
                // Both fields start as the same full list. Only _BankReco is narrowed by the
                // filter: index 1 keeps marked rows, index 2 keeps unmarked rows, and any other
                // index keeps all rows.
                _BankReco = _EntireBank = DeCompressor.Execute<List<MannualBankReco>>(_AllResult[0].ListItem).ToObservableCollection();
                if (cboFilter.SelectedIndex == 1)
                    _BankReco = _BankReco.Where(j => j.NBANKRECO != 0).ToList().ToObservableCollection();
                else if (cboFilter.SelectedIndex == 2)
                    _BankReco = _BankReco.Where(j => j.NBANKRECO == 0).ToList().ToObservableCollection();
                gridBankStatement.ItemsSource = _BankReco;
                // The balances are filled only when the filtered list has rows. An empty result
                // shows a message instead and leaves only Clear enabled.
                if (_AllResult.Count != 0 && _BankReco.Count != 0)
                {
                    _getOpnBal = DeCompressor.Execute<List<tblBalance>>(_AllResult[1].ListItem);
                    double _dOpenBal = 0.0;
                    if (_getOpnBal.Count != 0)
                    {
                        _dOpenBal = Convert.ToDouble(_getOpnBal[0].NBALANCE);
                    }
                    _getBankBal = DeCompressor.Execute<List<tblBalance>>(_AllResult[2].ListItem);
                    double _dBankBal = 0.0;
                    if (_getBankBal.Count != 0)
                    {
                        _dBankBal = Convert.ToDouble(_getBankBal[0].NBALANCE);
                    }
                    ntxtOpeningbalance.Text = Convert.ToString(_dOpenBal);
                    ctxtDrcr.Text = "Dr";
                    // A negative opening balance is shown as its magnitude with Cr; for example,
                    // -2500 is shown as 2500 Cr. Zero and positive values show Dr.
                    if (_dOpenBal < 0)
                    {
                        ntxtOpeningbalance.Text = Convert.ToString((_dOpenBal * (-1)));
                        ctxtDrcr.Text = "Cr";
                    }
                    ntxtBankbalance.Text = _dBankBal.ToString();
                    if (string.IsNullOrEmpty(ntxtBankbalance.Text))
                    {
                        ntxtBankbalance.Text = "0";
                    }
                    DateTime dtEntryDate = DateTime.ParseExact(Helper.year4Dig(dtxtClearDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    lnRecoover = Convert.ToInt32(dtEntryDate.ToString("yyyyMMdd"));
                    // Starts from the service's bank balance and walks the grid from the focused
                    // row handle. Each row that is unmarked, or marked with a date number later
                    // than the clearance date, subtracts a Dr receipt or adds a payment. For
                    // example, 5000 with an unmarked Dr receipt of 300 and a later-marked payment
                    // of 100 gives 4800.
                    for (int rowHandle = gridBankStatement.View.FocusedRowHandle; rowHandle <= (_BankReco.Count - 1); rowHandle++)
                    {
                        string _MakerCheq = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CMAKERCHEQUER"]).ToString();
                        string _EntryPass = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CENTRYPASSED"]).ToString();
                        // This test uses CMAKERCHEQUER equal to "N", while the mark and unmark
                        // handlers use not equal to "Y", so any value other than "Y" or "N" is
                        // treated differently here.
                        if ((_MakerCheq == "N") || (_EntryPass == "Y"))
                        {
                            string strDrcr = gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["CDRCR"]).ToString();
                            Int32 iAgainstref = Convert.ToInt32(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NBANKRECO"]));
                            double receipt = Convert.ToDouble(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NRECEIPTAMOUNT"]));
                            double payment = Convert.ToDouble(gridBankStatement.GetCellValue(rowHandle, gridBankStatement.Columns["NPAYMENTAMOUNT"]));
                            if (strDrcr == "Dr")
                            {
                                if (iAgainstref == 0 || iAgainstref > lnRecoover)
                                {
                                    ntxtBankbalance.Text = Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) - receipt);
                                }
                            }
                            else
                            {
                                if (iAgainstref == 0 || iAgainstref > lnRecoover)
                                {
                                    ntxtBankbalance.Text = Convert.ToString(Convert.ToDouble(ntxtBankbalance.Text) + payment);
                                }
                            }
                        }
                    }
                    // Once rows are loaded, Refresh is disabled and Save, Excel and Clear are
                    // enabled; focus moves to the grid view.
                    BtnEnableDisable(false, true, true, true);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        grviewBankStatement.Focus();
                    }
                   );
                }
                else
                {
                    MessageHelper.Show("Data does not exist for criteria specified", "Invalid Data", mylookupBankCode);
                    BtnEnableDisable(false, false, false, true);
                }
            }
        }

        /// <summary>
        /// Fills three combos from one response. The month items are matched to today's month
        /// number through their Year property, and the year items to today's calendar year. When
        /// several items match, the last one is selected; when none match, the selection is left
        /// unchanged.
        /// </summary>
        void loWebSrv_getMonthYearDetailsCompleted(object sender, getMonthYearDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> _AllResult = null;
            loWebSrv.getMonthYearDetailsCompleted -= new EventHandler<getMonthYearDetailsCompletedEventArgs>(loWebSrv_getMonthYearDetailsCompleted);

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _AllResult))
            {
                _getMonths = DeCompressor.Execute<List<tblYear>>(_AllResult[0].ListItem);
                ccboMnthSelect.ItemsSource = _getMonths;
                int iCurMonth = System.DateTime.Today.Month;
                List<tblYear> _comboMonthSource = (List<tblYear>)ccboMnthSelect.ItemsSource;
                for (int i = 0; i <= _getMonths.Count - 1; i++)
                {
                    if (Convert.ToInt32(_comboMonthSource[i].Year) == iCurMonth)
                    {
                        ccboMnthSelect.SelectedIndex = i;
                    }
                }
                _getYears = DeCompressor.Execute<List<tblYear>>(_AllResult[1].ListItem);
                ccboYearSelect.ItemsSource = _getYears;
                List<tblYear> _comboYearSource = (List<tblYear>)ccboYearSelect.ItemsSource;
                int iCurYear = System.DateTime.Today.Year;
                for (int i = 0; i <= _getYears.Count - 1; i++)
                {
                    if (Convert.ToInt32(_comboYearSource[i].Year) == iCurYear)
                    {
                        ccboYearSelect.SelectedIndex = i;
                    }
                }
                // The order of the filter list matters, because the row-load callback treats index
                // 1 as marked rows and index 2 as unmarked rows.
                _getFilter = DeCompressor.Execute<List<tblYear>>(_AllResult[2].ListItem);
                cboFilter.ItemsSource = _getFilter;
            }
        }

        /// <summary>
        /// On success, sets up the clearance date column so a DateTime.MinValue cell counts as null
        /// and shows as empty text. It then binds the banks, selects the first one (which fills the
        /// bank name through SelectedIndexChanged) and selects the lookup's whole text. IsLoading
        /// is cleared whether or not the call succeeded.
        /// </summary>
        void loWebSrv_getBankDetailsCompleted(object sender, getBankDetailsCompletedEventArgs e)
        {
            loWebSrv.getBankDetailsCompleted -= new EventHandler<getBankDetailsCompletedEventArgs>(loWebSrv_getBankDetailsCompleted);
            List<getClientlisttable> _getBank = new List<getClientlisttable>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out _getBank))
            {
                this.colClearDate.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                this.colClearDate.EditSettings.DisplayFormat = "dd/MM/yyyy";
                (this.colClearDate.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                (this.colClearDate.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).NullValue = DateTime.MinValue;
                this.colClearDate.EditSettings.NullText = string.Empty;
                mylookupBankCode.ItemsSource = _getBank;
                mylookupBankCode.SelectedIndex = 0;
                MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    mylookupBankCode.Focus();
                });
                mylookupBankCode.SelectionStart = 0;
                mylookupBankCode.SelectionLength = mylookupBankCode.Text.Length;
            }
            IsLoading = false;
        }
        #endregion

        /// <summary>
        /// Clears data, detaches the uploader's and client's handlers, aborts the current client,
        /// and detaches and nulls the named controls. After this call the control cannot be used
        /// again, because every handler above dereferences fields that are now null.
        /// </summary>
        public void Dispose()
        {
            _BankReco = new ObservableCollection<MannualBankReco>();
            _EntireBank = null;
            _getMonths = null;
            _getYears = null;
            _getOpnBal = null;
            _getBankBal = null;
            _getFilter = null;
            mOptionHistory = null;
            if (this.DataContext != null) this.DataContext = null;
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }
            if (loWebSrv != null)
            {
                // Only the client held in loWebSrv is aborted, since earlier clients are no longer
                // referenced here.
                loWebSrv.Abort();
                loWebSrv.SaveMannualRecoDetailsCompleted -= new EventHandler<SaveMannualRecoDetailsCompletedEventArgs>(loWebSrv_SaveMannualRecoDetailsCompleted);
                loWebSrv.GetMannualRecoDetailsCompleted -= new EventHandler<GetMannualRecoDetailsCompletedEventArgs>(loWebSrv_GetMannualRecoDetailsCompleted);
                loWebSrv.getMonthYearDetailsCompleted -= new EventHandler<getMonthYearDetailsCompletedEventArgs>(loWebSrv_getMonthYearDetailsCompleted);
                loWebSrv.getBankDetailsCompleted -= new EventHandler<getBankDetailsCompletedEventArgs>(loWebSrv_getBankDetailsCompleted);
                loWebSrv.getBankDetailsCompleted -= new EventHandler<getBankDetailsCompletedEventArgs>(loWebSrv_getBankDetailsCompleted);
            }
            loWebSrv = null;
            mylookupBankCode.SelectedIndexChanged -= new RoutedEventHandler(mylookupBankCode_SelectedIndexChanged);
            grviewBankStatement.CellValueChanging -= new CellValueChangedEventHandler(grviewBankStatement_CellValueChanging);
            ccboMnthSelect.KeyDown -= new KeyEventHandler(ccboMnthSelect_KeyDown);
            ccboYearSelect.KeyDown -= new KeyEventHandler(ccboYearSelect_KeyDown);
            cboFilter.KeyDown -= new KeyEventHandler(cboFilter_KeyDown);
            lnRecoover = 0;

            // The lookup is cleared and nulled only when both it and its inner grid control exist.
            if (mylookupBankCode != null && mylookupBankCode.GetGridControl() != null)
            {
                mylookupBankCode.ItemsSource = null;
                mylookupBankCode.GetGridControl().Columns.Clear();
                mylookupBankCode = null;
            }
            txtBankName.Text = null;
            txtBankName = null;
            dtxtClearDate.EditValue = null;
            dtxtClearDate = null;

            ccboYearSelect.ItemsSource = null;
            ccboYearSelect.DisplayMember = null;
            ccboYearSelect.ValueMember = null;
            ccboYearSelect = null;

            ccboMnthSelect.ItemsSource = null;
            ccboMnthSelect.DisplayMember = null;
            ccboMnthSelect.ValueMember = null;
            ccboMnthSelect = null;

            ntxtOpeningbalance.Text = null;
            ntxtOpeningbalance = null;

            ctxtDrcr.Text = null;
            ctxtDrcr = null;

            ntxtBankbalance.Text = null;
            ntxtBankbalance = null;

            gridBankStatement.TotalSummary.Clear();
            gridBankStatement.ItemsSource = null;
            gridBankStatement.Columns.Clear();
            gridBankStatement = null;
        }
    }
}
