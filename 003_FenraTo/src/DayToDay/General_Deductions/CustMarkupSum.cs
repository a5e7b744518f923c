/*
 * Loads trade rows for the trades handed to the constructor, lets the user mark or unmark each
 * row, and sends the marked rows back to the day-to-day service. The constructor builds the grid
 * columns and fills the filters, and then starts a refresh that builds a condition string from
 * _Tradelist and calls GetCustmrkupsumAsync. The completion handler fills _CustodianTrade, the
 * grid's item source, and marks every row. Space on a row, or the mark-status combo, flips the row
 * flags. Ok serializes the rows with RowState "U", uploads them as a compressed file, and on
 * upload completion asks the service to apply that file. loCustmrk is replaced on every request,
 * and Dispose detaches handlers, aborts the client and drops every reference.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;
using System.Reflection;
using DevX = DevExpress.Xpf;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using TalteTra;
using DevExpress.Xpf.LayoutControl;
using System.ServiceModel;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Grid;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for CustMarkupSum.xaml
    /// </summary>
    public partial class CustMarkupSum : BaseControl, IBaseControl
    {
        #region Variable Decleration
        /// <summary>
        /// Settlement list bound to the exchange/booktype combo; Dispose clears it without a null
        /// check, so it is expected to hold a list.
        /// </summary>
        List<Model.getSettlementMaster> _Settle;
        /// <summary>
        /// Trades passed in by the caller; each entry becomes one bracketed clause of the refresh
        /// condition.
        /// </summary>
        List<Model.Institutionalsumm> _Tradelist;
        /// <summary>
        /// Rows shown in the grid; RowState "U" with icSelected "Y" means marked, and "A" with "N"
        /// means unmarked. The same instance is the grid's ItemsSource, so toggles made in the grid
        /// are what Ok reads.
        /// </summary>
        ObservableCollection<Model.Institutionalsumm> _CustodianTrade;
        string tcExchangecode = string.Empty;
        string tcBooktypecode = string.Empty;
        string tcTrantype = string.Empty;
        /// <summary>
        /// Upload file name, reused as the argument to UpdateCustmrkupAsync so the service can
        /// locate the uploaded data.
        /// </summary>
        string tcXmlfile = string.Empty;
        /// <summary>
        /// Chooses the initial sauda type: true selects index 0 and false selects index 1; it must
        /// be set before SetRecord reads it.
        /// </summary>
        bool lbMarkup = false;
        List<Model.Institutionalsumm> mSelectedcllist;
        /// <summary>
        /// A new client is created for each request, and the completion handlers detach from
        /// whichever instance this field holds at that moment.
        /// </summary>
        DayToDayServiceClient loCustmrk = null;
        Uploader objUploader;
        #endregion

        #region Default Constructor
        /// <summary>
        /// Order matters: columns are generated before rows can arrive, lbMarkup is set before
        /// SetRecord reads it, and Actionfunction runs last, so its state (only Refresh enabled)
        /// replaces the all-disabled state set by the refresh that SetRecord starts.
        /// </summary>
        public CustMarkupSum(List<Model.getSettlementMaster> mListsettle, string tdTrandate, List<Model.Institutionalsumm> mListTrades, bool tbMarkup)
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            AllowMultipleInstance = false;
            GridColumnGenerator();
            lbMarkup = tbMarkup;
            SetRecord(mListsettle, tdTrandate, mListTrades);
            Actionfunction();
        }
        #endregion

        #region Method
        private void SetRecord(List<Model.getSettlementMaster> _templist, string tdTrandate, List<Model.Institutionalsumm> _mTrade)
        {
            // The incoming date must match "dd/MM/yyyy" exactly; any other shape throws
            // FormatException out of the constructor.
            dtpTransactiondate.EditValue = DateTime.ParseExact(tdTrandate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            cboMarkstatus.SelectedIndex = 0;
            cboSaudaType.SelectedIndex = lbMarkup ? 0 : 1;
            _Settle = _templist;
            _Tradelist = _mTrade;
            cboExchBooktype.ItemsSource = _Settle;
            // Every settlement is selected before the combo is passed to Helper.ExchBookSettle.
            cboExchBooktype.SelectAllItems();
            SetExchbooktype();
            EnableDisableControls(true);
            // Loads the grid immediately, using the trades and sauda type just set.
            btnRefresh_click();
        }
        void Actionfunction()
        {
            // Each toolbar delegate runs its handler and then reports true whatever the handler
            // did.
            btnBasic.OkFunc = () => { btnOk_Click(); return true; };
            btnBasic.RefreshFunc = () => { btnRefresh_click(); return true; };
            btnBasic.ExportToExcelFunc = () => { btnExcel_click(); return true; };
            EnabledisableButton(false, true, false);
        }
        /// <summary>
        /// Doubles single quotes so a value such as O'Neil becomes O''Neil inside a quoted literal;
        /// null is returned as null, which string concatenation renders as empty text.
        /// </summary>
        static string EscapeSql(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }
        void btnRefresh_click()
        {
            try
            {
                IsLoading = true;
                EnabledisableButton(false, false, false);
                EnableDisableControls(false);
                string within_tcCondition = string.Empty;
                // Never filled here, so an empty group condition is sent.
                string group_tcCondition = string.Empty;
                // Builds one clause per trade, joined by "or" everywhere except after the last.
                // With two trades the result is "and ( ( ...first... ) or ( ...second... ) )".
                // With no trades it becomes "and ()".
                for (Int64 Implementingoperator = 0; Implementingoperator <= _Tradelist.Count - 1; Implementingoperator++)
                {
                    string tcor = Implementingoperator != _Tradelist.Count - 1 ? "or" : string.Empty;
                    within_tcCondition += " ( sauda.exchcode='" + EscapeSql(_Tradelist[(int)Implementingoperator].icExchCode) + "' ";
                    // inVallan is numeric and is appended unquoted.
                    within_tcCondition += " and sauda.vallan=" + _Tradelist[(int)Implementingoperator].inVallan + " ";
                    within_tcCondition += " and sauda.egroup='" + EscapeSql(_Tradelist[(int)Implementingoperator].icBooktypecode) + "' ";
                    within_tcCondition += " and sauda.oowncode='" + EscapeSql(_Tradelist[(int)Implementingoperator].icClientcode) + "' ";
                    within_tcCondition += " and sauda.compcode='" + EscapeSql(_Tradelist[(int)Implementingoperator].icScripcode) + "') " + tcor;
                }
                within_tcCondition = "and (" + within_tcCondition + ")";
                // The date is read back from the editor's display text and normalised to a
                // four-digit year by Helper.year4Dig before it is parsed.
                DateTime ldTrandate = DateTime.ParseExact(Helper.year4Dig(((DevExpress.Xpf.Editors.BaseEdit)dtpTransactiondate).DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                loCustmrk = ServiceFactory.CreateDayToDayClient();
                // The handler is attached before the async call so that the completion cannot be
                // missed.
                loCustmrk.GetCustmrkupsumCompleted += loCustmrk_GetCustmrkupsumCompleted;
                loCustmrk.GetCustmrkupsumAsync(group_tcCondition, ldTrandate, within_tcCondition, cboSaudaType.DisplayText);
            }
            catch (Exception e)
            {
                // On failure only Refresh is re-enabled; the filter combos stay disabled.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnabledisableButton(false, true, false);
            }
        }
        void btnOk_Click()
        {
            try
            {
                if (grConCustMrkup.ItemsSource != null)
                {
                    mSelectedcllist = new List<Model.Institutionalsumm>();
                    // Only rows toggled to "U" are sent. When none qualify, nothing happens and no
                    // message is shown.
                    mSelectedcllist = _CustodianTrade.Where(p => p.RowState.Equals("U")).ToList<Model.Institutionalsumm>();
                    if (mSelectedcllist.Count > 0)
                    {
                        EnabledisableButton(false, false, false);
                        EnableDisableControls(false);
                        IsLoading = true;
                        // The fixed name links this upload to the UpdateCustmrkupAsync call made
                        // once the upload finishes.
                        tcXmlfile = "CustMarkup.zip";
                        var serialize = ServerSerialization.Client.Serialize(mSelectedcllist);
                        // The serialized rows are compressed before upload; the upload-complete
                        // handler then triggers the server update.
                        byte[] byteArray = DeCompressor.GetCompressedByteArray(serialize);
                        objUploader = new Uploader(tcXmlfile, byteArray);
                        objUploader.UploadError += new EventHandler<DevX.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevX.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
            }
            catch (Exception error)
            {
                // Restores Ok and Excel so the user can retry; Refresh stays disabled.
                IsLoading = false;
                EnableDisableControls(true);
                EnabledisableButton(true, false, true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(error.Message, error.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void btnExcel_click()
        {
            try
            {
                IsLoading = true;
                // The client-name column is highlighted in cyan in the exported sheet.
                string highlightcol = "icClientname";
                string highlightcolcoloer = "Cyan";
                if (grConCustMrkup.ItemsSource != null)
                {
                    string titlename = "Custodial Markup/Unmark Transactions";
                    string tcRetstr = ExportToExcel.ExportDataGrid(grConCustMrkup, "Custodian Markup Client", "CustodianMarkup", titlename, CurrentCompany.Telnofen, highlightcol, highlightcolcoloer, AppResources.XLVersion, 0, null);
                    // ExportDataGrid returns a message text; only a non-blank text is shown to the
                    // user.
                    if (!string.IsNullOrWhiteSpace(tcRetstr))
                    {
                        MessageHelper.Show(tcRetstr, "Excel");
                    }
                }
                else MessageHelper.Show("No records found for Export to Excel");
                IsLoading = false;
            }
            catch (Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Key Events
        private void cboMarkstatus_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the popup only while the combo is disabled.
            if (e.Key == Key.Space && ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsEnabled == false)
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
        }
        private void cboMarkstatus_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Only the exact text "Mark All" marks every row; any other selection unmarks every
            // row.
            Markall(cboMarkstatus.DisplayText.Equals("Mark All") ? true : false);
        }
        private void grConCustMrkup_Keydown(object sender, KeyEventArgs e)
        {
            // Non-negative handles are data rows; negative handles, such as group rows, are
            // ignored.
            if (grVwCustMrkup.FocusedRowHandle >= 0 && e.Key == Key.Space)
            {
                Model.Institutionalsumm focusedrowdata = new Model.Institutionalsumm();
                // The instance created on the line above is replaced at once by the focused row
                // object.
                focusedrowdata = grVwCustMrkup.FocusedRowData.Row as Model.Institutionalsumm;
                // Both flags flip together; any RowState other than "U" becomes "U".
                focusedrowdata.RowState = focusedrowdata.RowState.Equals("U") ? "A" : "U";
                focusedrowdata.icSelected = focusedrowdata.icSelected.Equals("Y") ? "N" : "Y";
            }
        }
        #endregion

        #region Method
        /// <summary>
        /// Sets both flags on every row of _CustodianTrade, which must already be assigned by a
        /// load.
        /// </summary>
        void Markall(bool lbmarkall)
        {
            foreach (Model.Institutionalsumm _temp in _CustodianTrade)
            {
                _temp.RowState = lbmarkall.Equals(true) ? "U" : "A";
                _temp.icSelected = lbmarkall.Equals(true) ? "Y" : "N";
            }
            // Clearing and then reassigning ItemsSource forces the grid to re-read the changed
            // rows.
            grConCustMrkup.ItemsSource = null;
            grConCustMrkup.ItemsSource = _CustodianTrade;
        }

        void EnableDisableControls(bool lbEnable)
        {
            cboSaudaType.IsEnabled = lbEnable;
            cboMarkstatus.IsEnabled = lbEnable;
        }
        void EnabledisableButton(bool lbok, bool lbRefresh, bool lbExcel)
        {
            btnBasic.EnableButton(ButtonType.Ok, lbok);
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.Excel, lbExcel);
        }
        void SetExchbooktype()
        {
            string tcspeCls, tcDemat;
            int lnDefSettl;
            // The three out values are discarded; only the call's effect on the combo matters
            // here.
            Helper.ExchBookSettle(cboExchBooktype, out tcspeCls, out tcDemat, out lnDefSettl, "");
        }
        void GridColumnGenerator()
        {
            try
            {
                AppControls.SearchBox searchbox = new AppControls.SearchBox();
                // The six pipe strings are parallel, each with 16 entries, and position i in every
                // string describes one column. For example, the fourth entry gives "Settlement",
                // bound to inVallan, 100 wide, format N and visible. The last field name is blank,
                // so "Row State" has no bound field.
                string gridsearchboxmaincolcaption = "Exch|Booktype|Group Code|Settlement|Client Code|Client Name|Scrip Code|Security name|Total Quantity|Markup Qty|Institutional Marker|Institutional Lot|Block Deal|Exch Operation|Select flag|Row State";
                string gridsearchboxmaincolwidth = "60|80|80|100|80|180|80|150|100|100|80|80|80|80|80|40";
                string gridsearchboxmaincolformat = "C|C|C|N|C|C|C|C|N|N|N|N|N|C|C|C";
                string gridsearchboxmaincolFieldName = "icExchCode|icBooktype|icBooktypecode|inVallan|icClientcode|icClientname|icScripcode|icScripname|inQuantity|inMarkupQty|inInstMark|inInstitutionlot|inBlockdeal|icExchOperation|icSelected| ";
                string gridsearchboxmaincolvisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N";
                string gridsearchboxmaincolshowinpannel = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                searchbox.Generate(gridsearchboxmaincolcaption, gridsearchboxmaincolFieldName, gridsearchboxmaincolvisible, gridsearchboxmaincolwidth, gridsearchboxmaincolformat, gridsearchboxmaincolshowinpannel, grConCustMrkup, "",false,"","");
            }
            catch (Exception err)
            {
                // The leading "01~" is passed to MessageHelper as part of the text.
                MessageHelper.Show("01~Error Description : " + err.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
            }
        }
        void objUploader_UploadError(object sender, DevX.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            EnableDisableControls(true);
            // Restores Ok and Excel after a failed upload so the user can retry.
            EnabledisableButton(true, false, true);
            MessageHelper.Show(e.Message);
        }
        void objUploader_FileUploadCompleted(object sender, DevX.Controls.UploadItemEventArgs e)
        {
            try
            {
                // Only the "Uploaded" state continues to the server update; any other state does
                // nothing here.
                if (e.ItemInfo.State.ToString().Equals("Uploaded"))
                {
                    DateTime ldTrandate = DateTime.ParseExact(Helper.year4Dig(((DevExpress.Xpf.Editors.BaseEdit)dtpTransactiondate).DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    loCustmrk = ServiceFactory.CreateDayToDayClient();
                    loCustmrk.UpdateCustmrkupCompleted += new EventHandler<UpdateCustmrkupCompletedEventArgs>(loCustmrk_UpdateCustmrkupCompleted);
                    // Passes the uploaded file name and the current sauda type, so the server
                    // applies the marked rows for that type and date.
                    loCustmrk.UpdateCustmrkupAsync(tcXmlfile, Convert.ToString(cboSaudaType.DisplayText), ldTrandate, null);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisableControls(true);
                EnabledisableButton(true, false, true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void loCustmrk_GetCustmrkupsumCompleted(object sender, GetCustmrkupsumCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches from the client in the field, which is the one that issued this request
            // unless another request has replaced it.
            loCustmrk.GetCustmrkupsumCompleted -= new EventHandler<GetCustmrkupsumCompletedEventArgs>(loCustmrk_GetCustmrkupsumCompleted);
            // Mark status is re-enabled whatever the outcome, but the sauda type combo stays
            // disabled.
            cboMarkstatus.IsEnabled = true;
            try
            {
                List<Model.Institutionalsumm> result = new List<Model.Institutionalsumm>();
                // Starts empty so the zero-count check below also covers error and deserialization
                // failures.
                _CustodianTrade = new ObservableCollection<Model.Institutionalsumm>();
                // Rows are bound only when the error check passes and the result deserializes into
                // the list.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<Model.Institutionalsumm>>(e.Result, e.Error, out result))
                {
                    if (result.Count > 0)
                    {
                        _CustodianTrade = new ObservableCollection<Model.Institutionalsumm>(result);
                        grConCustMrkup.ItemsSource = _CustodianTrade;
                        EnabledisableButton(true, false, true);
                        // Every returned row starts marked, so Ok sends all of them unless the
                        // user unmarks some.
                        Markall(true);
                    }
                }
                if (_CustodianTrade.Count.Equals(0))
                    EnabledisableButton(false, true, false);
                result = null;
            }
            catch (Exception Ex)
            {
                MessageHelper.Show("01~Error Description : " + Ex.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
                EnabledisableButton(false, true, false);
            }
        }
        void loCustmrk_UpdateCustmrkupCompleted(object sender, UpdateCustmrkupCompletedEventArgs e)
        {
            IsLoading = false;
            loCustmrk.UpdateCustmrkupCompleted -= new EventHandler<UpdateCustmrkupCompletedEventArgs>(loCustmrk_UpdateCustmrkupCompleted);
            try
            {
                if (e.Error == null)
                {
                    MessageHelper.Show(cboSaudaType.DisplayText + " updated successfully");
                    // On success the control closes itself; there is no reload.
                    Close();
                }
                else
                {
                    // A service error restores Ok and Excel so the user can retry the same
                    // selection.
                    EnableDisableControls(true);
                    EnabledisableButton(true, false, true);
                    MessageHelper.Show(e.Error.Message);
                }
            }
            catch (Exception Ex)
            {
                MessageHelper.Show("01~Error Description : " + Ex.Message + "Method : " + MethodInfo.GetCurrentMethod().Name);
                EnabledisableButton(false, true, false);
                IsLoading = false;
            }
        }
        #endregion

        #region IBaseControl Methods

        public string GetTitle()
        {
            return "Custodial Transactions Markup/Unmark Transactions";
        }

        /// <summary>
        /// The transaction date editor receives initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtpTransactiondate; }
        }

        /// <summary>
        /// Detaches service, uploader and key handlers, aborts any pending call, and nulls controls
        /// and lists so the closed control holds no references.
        /// </summary>
        public void Dispose()
        {
            if (loCustmrk != null)
            {
                loCustmrk.GetCustmrkupsumCompleted -= new EventHandler<GetCustmrkupsumCompletedEventArgs>(loCustmrk_GetCustmrkupsumCompleted);
                loCustmrk.UpdateCustmrkupCompleted -= new EventHandler<UpdateCustmrkupCompletedEventArgs>(loCustmrk_UpdateCustmrkupCompleted);
                loCustmrk.Abort();
                loCustmrk = null;
            }
            cboMarkstatus.KeyDown -= new KeyEventHandler(cboMarkstatus_KeyDown);
            cboMarkstatus.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboMarkstatus_popupclosed);
            grConCustMrkup.KeyDown -= new KeyEventHandler(grConCustMrkup_Keydown);

            tcBooktypecode = tcTrantype = tcExchangecode = tcXmlfile = null;
            // _Settle and _Tradelist are cleared without null checks, unlike the grid rows and
            // selection list below.
            _Settle.Clear();
            _Settle = null;
            _Tradelist.Clear();
            _Tradelist = null;
            if (_CustodianTrade != null)
                _CustodianTrade.Clear();
            _CustodianTrade = null;
            if (mSelectedcllist != null)
                mSelectedcllist.Clear();
            mSelectedcllist = null;

            if (objUploader != null)
            {
                this.objUploader.UploadError -= new EventHandler<DevX.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                this.objUploader.FileUploadCompleted -= new EventHandler<DevX.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // The uploader's handlers are removed before it is disposed, so no late event
                // reaches this control.
                this.objUploader.Dispose();
                this.objUploader = null;
            }

            dtpTransactiondate = null;

            if (cboSaudaType != null)
            {
                cboSaudaType.DataContext = null;
                cboSaudaType.ItemsSource = null;
                cboSaudaType.DisplayMember = null;
                cboSaudaType.ValueMember = null;
                cboSaudaType = null;
            }
            if (cboMarkstatus != null)
            {
                cboMarkstatus.DataContext = null;
                cboMarkstatus.ItemsSource = null;
                cboMarkstatus.DisplayMember = null;
                cboMarkstatus.ValueMember = null;
                cboMarkstatus = null;
            }
            // The exchange/booktype combo is cleaned only when its inner grid exists.
            if (cboExchBooktype != null && cboExchBooktype.GetGridControl() != null)
            {
                cboExchBooktype.ItemsSource = null;
                cboExchBooktype.GetGridControl().Columns.Clear();
                cboExchBooktype = null;
            }
            if (grConCustMrkup != null)
            {
                grConCustMrkup.DataContext = null;
                grConCustMrkup.TotalSummary.Clear();
                grConCustMrkup.ItemsSource = null;
                grConCustMrkup.Columns.Clear();
                grConCustMrkup = null;
                grVwCustMrkup = null;
            }
            lblexchandbooktype.Label = null;
            lblexchandbooktype = null;
            lblTransactiondt.Label = null;
            lblTransactiondt = null;
            DataContext = null;

            _CurrActionControl = null;
            loCustmrk = null;

            // Clears the two resource entries held by this control.
            Resources["GridRunTimeStatusConverter"] = null;
            Resources["greenBackgroundTemplateRow"] = null;

            layMain = null;
            btnBasic = null;
        }
        #endregion
    }
}
