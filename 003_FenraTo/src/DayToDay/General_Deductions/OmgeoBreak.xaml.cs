/*
 * Uploads a chosen file to the server and then loads, for one exchange, book type and settlement
 * on a transaction date, the rows the day-to-day service returns, showing them in a grid that can
 * be exported to Excel. Picking a file sends it through the upload control and keeps its bare
 * name. The OK path checks the inputs and parses the date and combo text into shared fields. It
 * then matches them against the settlement master list and starts an asynchronous service call,
 * passing the file name. The completion handler appends the rows, binds them and switches OK and
 * Save. Dispose unhooks and releases everything.
 */
using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using FenraTo.DayToDayProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
namespace FenraTo.DayToDay.General_Deductions
{
    public partial class OmgeoBreak : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the bare file name returned by UploadFile, not the full path. The text box shows
        /// it and RefreshData sends it to the service; it is null after a failed upload.
        /// </summary>
        String lcOmgeobrkFile = String.Empty;
        /// <summary>
        /// Createfilter fills this and the exchange and book type codes below; RefreshData reads
        /// them. They keep their last parsed values between runs.
        /// </summary>
        private int tnSettlement;
        private String tcExchangecode = String.Empty, tcBooktypecode = String.Empty, tcFilepath = String.Empty, tcOmgeobreak = String.Empty;
        private String tcOption = String.Empty, tcUseraction = String.Empty;
        private DateTime tdTransandate;
        private List<getSettlementMaster> _Settle;
        /// <summary>
        /// Rows returned by the service. btnOk_Click replaces this with an empty list before each
        /// request, and the completion handler appends to it and binds it to the grid.
        /// </summary>
        private List<Institutionalsumm> _Institutionalsumm;
        /// <summary>
        /// Optional host window, closed once a request returns at least one row.
        /// </summary>
        BaseDXWindow dxZoom = null;
        event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        UploadControl UploadVar1 = new UploadControl();
        /// <summary>
        /// RefreshData creates a new client for each request; Dispose unhooks and aborts the latest
        /// one.
        /// </summary>
        private DayToDayServiceClient loOmgeo = null;
        public OmgeoBreak(List<getSettlementMaster> mListsettle, DateTime tdTrandate, BaseDXWindow dxZoom = null)
        {
            InitializeComponent();
            if (dxZoom != null)
                this.dxZoom = dxZoom;
            _CurrActionControl = btnBasic;
            AllowMultipleInstance = false;
            GridColumnGenerator();
            Setrecord(mListsettle, tdTrandate);
            ActionFunction();
            _Institutionalsumm = new List<Institutionalsumm>();
            // Runs the OK logic once, so the screen tries to load as soon as it opens. If the file
            // box is blank, it shows the file-not-selected message and loads nothing.
            btnOk_Click();
        }
        private void ActionFunction()
        {
            // Both delegates return true whatever the handler did; each handler deals with its own
            // errors.
            btnBasic.OkFunc = () =>
            {
                btnOk_Click();
                return true;
            };

            btnBasic.ExportToExcelFunc = () =>
            {
                btnExcel_click();
                return true;
            };
        }
        private void Setrecord(List<getSettlementMaster> _templist, DateTime tdTrandate)
        {
            // Formatting to dd/MM/yyyy and parsing back drops the time of day, so a value carrying
            // 15:30 comes back at midnight of the same day.
            dtpTransactiondate.EditValue = DateTime.ParseExact(tdTrandate.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Stores the caller's list itself, not a copy.
            _Settle = _templist;
            cboExchBooktype.ItemsSource = _Settle;
            cboExchBooktype.SelectAllItems();
            SetExchbooktype();
            // Save stays disabled until a load returns rows.
            btnBasic.EnableButton(ButtonType.Save, false);
        }
        #region CreateFilter
        private void Createfilter()
        {
            try
            {
                // The display text goes through Helper.year4Dig first. The result must be
                // dd/MM/yyyy or ParseExact throws, and the catch below logs it.
                tdTransandate = DateTime.ParseExact(Helper.year4Dig(dtpTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                tcExchangecode = string.Empty;
                tcBooktypecode = string.Empty;
                // These are reset first, so text with no '-' entries leaves empty codes and
                // settlement 0, which RefreshData then looks up as they are.
                tnSettlement = 0;
                // Selections are separated by ';' and each is split on '-' into exchange, book
                // type and settlement. Each entry overwrites the three fields, so only the last
                // one survives: "A-B-12;C-D-34" gives exchange "C", book type "D" and settlement
                // 34.
                string[] lstValues = cboExchBooktype.Text.Split(new char[] { ';' });
                string[] Values;
                string item;
                if (lstValues.Length > 0)
                {
                    foreach (string eachitem in lstValues)
                    {
                        item = eachitem;
                        Values = item.Split(new char[] { '-' });
                        if (Values.Length > 1)
                        {
                            tcExchangecode = Values[0];
                            tcBooktypecode = Values[1].Trim();
                            tnSettlement = Convert.ToInt32(Values[2].Trim());
                        }
                    }
                    RefreshData();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // Only the grid's loading panel is turned off here.
                grConOmgeo.ShowLoadingPanel = false;
            }
        }
        private void RefreshData()
        {
            try
            {
                // The exchange code is trimmed for the comparison because Createfilter stores it
                // untrimmed; the book type and settlement must match exactly. The group name of
                // the first match is what goes to the service.
                List<getSettlementMaster> tolistsett = _Settle.Where(p => p.EXCHCODE.Equals(tcExchangecode.Trim()) && p.GROUPCODE.Equals(tcBooktypecode) && p.VALLAN.Equals(tnSettlement)).ToList();
                if (tolistsett.Count > 0)
                {
                    IsLoading = true;
                    string tcBooktypename = tolistsett[0].GROUPNAME;
                    loOmgeo = ServiceFactory.CreateDayToDayClient();
                    // The handler is attached to this fresh client and removed again in the
                    // completion handler.
                    loOmgeo.GetOmgeoBreakupCompleted += new EventHandler<GetOmgeoBreakupCompletedEventArgs>(loOmgeo_GetOmgeoBreakupCompleted);
                    // The trailing null is the async user state.
                    loOmgeo.GetOmgeoBreakupAsync(tcExchangecode, tcBooktypename, tcBooktypecode, tnSettlement, tdTransandate, lcOmgeobrkFile,
                        null);
                }
                else
                {
                    // With no matching settlement row, loading stops and OK is re-enabled so the
                    // selection can be changed.
                    IsLoading = false;
                    btnBasic.EnableButton(ButtonType.OK, true);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        #endregion
        #region Upload
        private string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                Stream lfInfo = null;
                // The stream is handed to the upload item and is not closed here.
                lfInfo = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(FileName, lfInfo, null));
                // The handler address comes from the application's service URL with the
                // "/service1.svc" segment replaced. A URL without that segment is used unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)App.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new System.EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                UploadProgressBar.StartUpload();
                // Returns only the file name while the upload runs on asynchronously, so a return
                // value does not mean the upload has finished.
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // A null return blanks the file text box, so btnOk_Click will refuse to run.
                return null;
            }
        }
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        #endregion
        
        #region GridColumn
        private void GridColumnGenerator()
        {
            try
            {
                SearchBox objSearch = new SearchBox();
                // Each string holds eleven pipe-separated entries matched by position. For
                // example, the third column has header "Settle", width 70 and type N, and is bound
                // to inVallan.
                string HeaderName = "Exch.|Book Type|Settle|Client Code|Client Name|Scrip Code|Scrip name|Quantity|Market Rate|Brokerage|Remark";
                string GridWidth = "40|50|70|100|120|60|120|100|100|80|200";
                string GridColType = "C|C|N|C|C|C|C|C|N|N|N";
                string BindingColumn = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icScripcode|icScripname|inQuantity|inMarketrat|nTotalBrkg|icBSE6a7aexpstatus";
                string RTotalColumn = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string IsTotalColumnVisible = "N|N|N|N|N|N|N|N|N|N|N";
                objSearch.Generate(HeaderName, BindingColumn, RTotalColumn, GridWidth, GridColType, IsTotalColumnVisible, grConOmgeo, "", false, "", "");
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        private void SetExchbooktype()
        {
            // These locals hide the fields of the same names, so the out values are discarded and
            // the fields are not changed here. Createfilter rereads the combo text instead.
            string tcExchangeCode, tcBooktypeCode;
            int tnSettlement;
            Helper.ExchBookSettle(cboExchBooktype, out tcExchangeCode, out tcBooktypeCode, out tnSettlement, "");
        }
        #region Button Events
        private void btnOk_Click()
        {
            try
            {
                // A file name is required first. The date and combo check after it does nothing,
                // silently, when either is blank.
                if (string.IsNullOrWhiteSpace(ctxtOmgeofile.Text))
                {
                    MessageHelper.Show("File is not selected for Omgeo Trades");
                    return;
                }
                if (!string.IsNullOrWhiteSpace(dtpTransactiondate.DisplayText) && !string.IsNullOrWhiteSpace(cboExchBooktype.Text))
                {
                    // A fresh list keeps rows from an earlier run out of the new result.
                    _Institutionalsumm = new List<Institutionalsumm>();
                    // OK stays disabled until RefreshData finds no match or the completion handler
                    // ends with no rows.
                    btnBasic.EnableButton(ButtonType.OK, false);
                    IsLoading = true;
                    Createfilter();
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        private void btnExcel_click()
        {
            try
            {
                IsLoading = true;
                string columnname = "icClientname";
                string rowbustedcolorname = "Cyan";
                // A null ItemsSource means no load has bound rows yet.
                if (grConOmgeo.ItemsSource != null)
                {
                    string Doctype = "Omgeo Break Clients";
                    string filename = TalteTra.ExportToExcel.ExportDataGrid(grConOmgeo, Doctype, "OmgeoBreak", Doctype, CurrentCompany.Telnofen, columnname, rowbustedcolorname, AppResources.XLVersion, 0, null);
                    // Only a non-blank name returned by the export is shown to the user.
                    if (!string.IsNullOrWhiteSpace(filename))
                    {
                        MessageHelper.Show(filename, "Excel");
                    }
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void btnPath_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                OpenFileDialog dlg = new OpenFileDialog();
                dlg.Filter = "(*.*)|*.*";
                dlg.Multiselect = false;
                if (dlg.ShowDialog() == true)
                {
                    // The same upload control is reused for every pick; UploadFile clears its
                    // items before adding the new file.
                    lcOmgeobrkFile = this.UploadFile(new FileInfo(dlg.FileName), dlg.FileName, UploadVar1);
                    ctxtOmgeofile.Text = lcOmgeobrkFile;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region cboexchbooktype_PopupClosed
        private void cboExchBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            SetExchbooktype();
        }
        #endregion
        #region UploadControl Events
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // The upload result is forwarded only when something has subscribed to the event.
            if (UploadedSuccessfully != null)
            {
                UploadedSuccessfully(sender, e);
            }
        }
        #endregion
        void loOmgeo_GetOmgeoBreakupCompleted(object sender, GetOmgeoBreakupCompletedEventArgs e)
        {
            try
            {
                // A new delegate for the same method on the same instance removes the existing
                // subscription, so this client stops calling the handler.
                loOmgeo.GetOmgeoBreakupCompleted -= new EventHandler<GetOmgeoBreakupCompletedEventArgs>(loOmgeo_GetOmgeoBreakupCompleted);
                grConOmgeo.ShowLoadingPanel = false;
                IsLoading = false;
                List<Institutionalsumm> tlOmgeo;
                // Rows are appended only when both checks pass; Execute fills tlOmgeo.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out tlOmgeo,true))
                {
                    _Institutionalsumm.AddRange(tlOmgeo);
                    // An empty result leaves the grid as it was.
                    if (_Institutionalsumm.Count > 0)
                    {
                        grConOmgeo.ItemsSource = _Institutionalsumm;
                        btnBasic.EnableButton(ButtonType.OK, false);
                        btnBasic.EnableButton(ButtonType.Save, true);
                        if (dxZoom != null)
                            dxZoom.Close();
                    }
                }
                // A failed call or zero rows leaves OK enabled so the load can be retried.
                if (_Institutionalsumm.Count == 0)
                    btnBasic.EnableButton(ButtonType.OK, true);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        public string GetTitle()
        {
            return "Omgeo Block Level Breakup";
        }

        public Control DefaultFocusableControl
        {
            // The date picker takes the first focus.
            get { return dtpTransactiondate; }
        }

        #region Dispose
        public void Dispose()
        {
            if (loOmgeo != null)
            {
                // The handler is removed and the client aborted before the reference is dropped.
                loOmgeo.GetOmgeoBreakupCompleted -= new EventHandler<GetOmgeoBreakupCompletedEventArgs>(loOmgeo_GetOmgeoBreakupCompleted);
                loOmgeo.Abort(); loOmgeo = null;
            }

            cboExchBooktype.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchBooktype_PopupClosed);
            lcOmgeobrkFile = tcOmgeobreak = tcFilepath = tcBooktypecode = tcExchangecode = tcUseraction = tcOption = null;
            // Because _Settle is the list the constructor received, Clear empties the caller's
            // list too.
            _Settle.Clear();
            _Settle = null;
            _Institutionalsumm.Clear();
            _Institutionalsumm = null;
            if (UploadVar1 != null)
            {
                UploadVar1 = null;
            }
            UploadedSuccessfully = null;
            dxZoom = null;
            _CurrActionControl = null;
            dtpTransactiondate = null;
            // The combo's grid control is checked because its columns are cleared next.
            if (cboExchBooktype != null && cboExchBooktype.GetGridControl() != null)
            {
                cboExchBooktype.ItemsSource = null;
                cboExchBooktype.GetGridControl().Columns.Clear();
                cboExchBooktype = null;
            }
            ctxtOmgeofile.Text = null;
            ctxtOmgeofile.Mask = null;
            ctxtOmgeofile = null;
            if (grConOmgeo != null)
            {
                grConOmgeo.DataContext = null;
                grConOmgeo.TotalSummary.Clear();
                grConOmgeo.ItemsSource = null;
                grConOmgeo.Columns.Clear();
                grConOmgeo = null;
                grVwOmgeo = null;
            }
            _CurrActionControl = null;
            this.DataContext = null; _CurrActionControl = null;
        }
        #endregion
    }
}
