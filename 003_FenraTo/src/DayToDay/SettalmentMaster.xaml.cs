/*
 * Keeps settlement records for each exchange and book type. It loads settlements, exchanges, book
 * types and holidays from the day-to-day service, shows one record at a time through a pager or a
 * browse grid, and sends inserts, edits and deletes through a single ExProcSettleMast call. The
 * toolbar delegates set CurrCRUDState first, and the save checks, Assign and the save completion
 * handler all branch on that state. Every service call is asynchronous and its completed handler
 * does the UI work, so the lists are only filled after mClient_getSettelmentMasterDetailsCompleted
 * has run. Add mode fills in dates taken from the previous settlement using a working-day search
 * that skips holidays and weekends.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using Model;
using FenraTo.CustomControl;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Data;
using System.Globalization;
using DevExpress.XtraReports.UI;
using System.Windows.Threading;
using FenraTo.AddonProxy;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.XtraReports.Parameters;

namespace FenraTo.DayToDay
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    /// <summary>
    /// Interaction logic for SettalmentMaster.xaml
    /// </summary>
    public partial class SettalmentMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Settlement rows from slot 0 of the details response. The pager, the browse grid,
        /// FetchingRecord, Assign and the save checks all index into or filter this one list, so a
        /// grid list index is a position in it.
        /// </summary>
        List<getSettlementMaster> _Settel;
        /// <summary>
        /// Rows from slot 3 of the details response. Only OP_DATE and NSEGMENT are read, and only
        /// by HolidayCheck; while this is null, HolidayCheck hands back its input unchanged after
        /// logging the exception.
        /// </summary>
        List<getSettlementMaster> HolidayList;
        /// <summary>
        /// Book types from slot 2, filtered by exchange Code each time an exchange is picked in the
        /// entry form or in the print dialog.
        /// </summary>
        List<Booktype> _Booktype;
        /// <summary>
        /// Exchanges from slot 1. AddFunction refuses to start Add mode unless both this list and
        /// _Booktype hold at least one row.
        /// </summary>
        List<getExchangemaster> _Exchange;
        /// <summary>
        /// Substring(0, 4) needs FinancialYear to be at least four characters long, because the
        /// initializer runs when the control is constructed.
        /// </summary>
        string fyearString = CurrentCompany.FinancialYear.Substring(0, 4);
        /// <summary>
        /// Browse replaces this with a new SearchBox each time, while Excel export reuses whatever
        /// instance is held here.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        BaseDXWindow objWindowOpen;
        /// <summary>
        /// Zero-based position in _Settel once the pager or a grid double-click has set it.
        /// </summary>
        int ln_RecNo = 1;
        /// <summary>
        /// Number of loaded settlements, handed to the pager as its page count.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// The order of this list fixes the output indexes used by the Ok click and its completion
        /// handler: 0 Print, 1 File, 2 Window Preview, 3 Dos Preview.
        /// </summary>
        List<Outputype> OutTypes = new List<Outputype>();
        /// <summary>
        /// Company date limits, parsed strictly as day/month/year. A value in any other shape makes
        /// ParseExact throw while the control is being constructed. Save rejects five of the six
        /// dates when they fall outside these limits.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Its first letter becomes the user
        /// action sent to the service. The clearing-exchange lookups fire only while it is
        /// non-empty.
        /// </summary>
        string CurrCRUDState = string.Empty;
        FenraTo.QueryData.ScripwiseDetails.BillDataGenerationScreen _oBillDataGeneration;
        /// <summary>
        /// Set to 1 only by the "Add" load and to 0 by the "ShowData" load. The settlement-number
        /// Validate handler fills in predicted dates only while it is 1.
        /// </summary>
        int AddEditClick = 0;
        /// <summary>
        /// Most calls replace this with a fresh client before subscribing. Completed handlers
        /// detach from whichever client this field holds when they run.
        /// </summary>
        DayToDayServiceClient mClient = null;
        AddonServiceClient mOptionHistory = null;
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// tcExchange, tcBookType, tnSettlement and lZoomOpt come from the second constructor. When
        /// lZoomOpt is true and tcExchange is not blank, the form loads straight into Add mode with
        /// exchange and book type fixed.
        /// </summary>
        string tcExchange = string.Empty;
        string tcBookType = string.Empty;
        int tnSettlement;
        bool lZoomOpt = false;
        /// <summary>
        /// Dialog window that hosts LayoutRoot while print options are chosen. BasicButtons_OkClick
        /// closes it after starting the report request.
        /// </summary>
        private BaseDXWindow loSlipBookPrint = null;

        /// <summary>
        /// Wrapper for one output-device name; the combo shows it through DisplayMember "oTypes".
        /// </summary>
        public class Outputype
        {
            public string oTypes { get; set; }
        }

        public SettalmentMaster()
        {
            InitializeComponent();
            _CurrActionControl = btnprintAction;
            AllowMultipleInstance = false;
            // The toolbar delegates must be wired before the data request returns, because the
            // completion handler applies role rights to btnBasic.
            CrudNavigation();
            ShortCutBind();
            // Only starts the "ShowData" request; the fields are filled later by the completion
            // handler.
            FillDataView();
        }

        /// <summary>
        /// Opens the form straight into Add mode for a given exchange, book type and settlement,
        /// with the proposed settlement number one above lnSettlement.
        /// </summary>
        public SettalmentMaster(BaseDXWindow objDXWindow, FenraTo.QueryData.ScripwiseDetails.BillDataGenerationScreen oBillDataGeneration,
        string lcExchange, string lcBookType, int lnSettlement, bool lZoom)
        {
            try
            {
                InitializeComponent();
                // These four fields must be set before FillDataView, which reads them to decide
                // between the "Add" and "ShowData" requests.
                tcExchange = lcExchange;
                tcBookType = lcBookType;
                tnSettlement = lnSettlement;
                lZoomOpt = lZoom;
                FillDataView();
                CrudNavigation();
                ShortCutBind();
                objWindowOpen = objDXWindow;
                _oBillDataGeneration = oBillDataGeneration;
                // Marks the form as inserting so that Save takes group codes from the selected
                // book type instead of from an existing row.
                CurrCRUDState = "Inserted";
                btnBasic.CurrFormState = FormStates.Edit;
                btnBasic.CancelTransaction();
                LayoutRoot.DataContext = new GetNotesPrefixMaster();
                // The pager stays off so that paging cannot overwrite the record being entered.
                myPager.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Maps each toolbar action to a handler. Add, Edit and Delete record their state before
        /// running so that Assign and Save see it. Save and Browse leave the state alone, so Save
        /// uses whatever Add or Edit set. Cancel reloads through FillDataView, which clears the
        /// state. Every delegate returns true whatever the handler did.
        /// </summary>
        private void CrudNavigation()
        {
            _CurrCRUDControl = btnBasic;
            btnBasic.AddFunc = () =>
               {
                   CurrCRUDState = "Inserted";
                   btnBasic_AddClick();
                   return true;
               };
            btnBasic.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            btnBasic.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };
            btnBasic.SaveFunc = () =>
            {
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.ExcelFunc = () =>
            {
                CurrCRUDState = string.Empty;
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.BrowseFunc = () =>
            {
                btnBasic_BrowseClick();
                return true;
            };
            btnBasic.PrintFunc = () =>
            {
                CurrCRUDState = string.Empty;
                BtnBasic_PrintClick();
                return true;
            };
            btnprintAction.OkFunc = () =>
            {
                CurrCRUDState = string.Empty;
                BasicButtons_OkClick();
                return true;
            };
            btnBasic.CancelFunc = () =>
            {
                FillDataView();
                return true;
            };
            btnBasic.InfoFunc = () =>
             {
                 InfoClick();
                 return true;
             };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut help grid. Each row holds the action name, its key combination and a
        /// description, and only the first three rows carry a fourth value.
        /// </summary>
        private void ShortCutBind()       
        {
            List<tbllds> InfoList = new List<tbllds>();
            InfoList.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "SETTLEADD" });
            InfoList.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SETTLEEDIT" });
            InfoList.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "SETTLEDEL" });
            InfoList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            InfoList.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            InfoList.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            InfoList.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            InfoList.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(InfoList, false);
        }


        /// <summary>
        /// Starts the settlement-details request. In zoom mode it asks with "Add" and otherwise
        /// with "ShowData". The completed handler branches on e.UserState compared with those same
        /// two strings. It also clears CurrCRUDState, which is why the Cancel delegate can simply
        /// call this.
        /// </summary>
        private void FillDataView()
        {
            // These subscribe on every call, and this method runs at construction, on Cancel and
            // after each successful update or delete.
            ntxtSettNo.LostFocus += new RoutedEventHandler(ntxtSettNo_LostFocus);
            ccboExchange.LostFocus += new RoutedEventHandler(ccboExchange_LostFocus);
            CurrCRUDState = string.Empty;
            mClient = ServiceFactory.CreateDayToDayClient();
            try
            {
                if (!string.IsNullOrWhiteSpace(tcExchange) && lZoomOpt)
                {
                    mClient.getSettelmentMasterDetailsCompleted += new EventHandler<getSettelmentMasterDetailsCompletedEventArgs>(mClient_getSettelmentMasterDetailsCompleted);
                    mClient.getSettelmentMasterDetailsAsync("Add");
                }
                else
                {
                    mClient.getSettelmentMasterDetailsCompleted += new EventHandler<getSettelmentMasterDetailsCompletedEventArgs>(mClient_getSettelmentMasterDetailsCompleted);
                    mClient.getSettelmentMasterDetailsAsync("ShowData");
                }

                // Set after the request starts and reset in the completion handler, or right away
                // in the catch when the call itself throws.
                IsLoading = true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When the exchange box loses focus in Add, Edit or Delete mode, asks the service for the
        /// clearing exchange details of the current exchange and book type text. Browsing does not
        /// trigger the lookup because the state is empty then.
        /// </summary>
        void ccboExchange_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
                if (!string.IsNullOrEmpty(CurrCRUDState))
                {
                    mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.getClearingExchdetCompleted += new EventHandler<getClearingExchdetCompletedEventArgs>(mClient_getClearingExchdetCompleted);
                    mClient.getClearingExchdetAsync(Convert.ToString(ccboExchange.Text), Convert.ToString(ccboBooktyp.Text));
                }
        }


        /// <summary>
        /// Copies the settlement number into the clearing settlement number while the latter is
        /// blank or "0". For example, entering 125 with clearing blank gives clearing 125, but an
        /// existing clearing value of 120 is left as it is.
        /// </summary>
        void ntxtSettNo_LostFocus(object sender, RoutedEventArgs e)
        {
            if (string.IsNullOrWhiteSpace(ntxtClSettNo.Text) || ntxtClSettNo.Text == "0")
                ntxtClSettNo.Text = ntxtSettNo.Text;
        }

        /// <summary>
        /// Starts the "Add" request. Its completion handler reloads all four lists and switches the
        /// form into entry mode. It is also called after each successful insert so the form is
        /// ready for the next settlement.
        /// </summary>
        public void AddFunction()
        {
            try
            {
                if (_Exchange != null && _Exchange.Count > 0 && _Booktype != null && _Booktype.Count > 0)
                {
                    mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.getSettelmentMasterDetailsCompleted += new EventHandler<getSettelmentMasterDetailsCompletedEventArgs>(mClient_getSettelmentMasterDetailsCompleted);
                    mClient.getSettelmentMasterDetailsAsync("Add");
                    IsLoading = true;
                }
                else
                {
                    MessageHelper.Show("Company List Table does not contain any records", "No Data");
                    return;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        private void btnBasic_AddClick()
        {
            AddFunction();
        }

        #region Grid & Form Design

        /// <summary>
        /// Configures the shared search box columns. The field-name array is matched to the header,
        /// data-type, visible and summary arrays by position. For example, VALLAN is the third
        /// entry and gets header "Settlement" and type "N".
        /// </summary>
        private void GenerateBrowseWindow()
        {
            // Clearing the filter keeps a filter left over from an earlier browse from hiding rows
            // in the new grid.
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Settlement Information");
            mSearchBox.SetFieldHeader(new string[] { "Exchange", "Book Type", "Settlement", "Settle In", "Op.Date", "Cl.Date", "Payin Dt:S", "Payin Dt:F", "Payout Dt:S", "Payout Dt:F", "Default", "Clearing Exchange", "Clearing Booktype", "Clear Vallan" });
            mSearchBox.SetColumnWidth(new string[] { "90", "120", "90", "90", "90", "90", "90", "90", "90", "90", "90", "50", "150", "120", "120" });
            mSearchBox.SetDataType(new string[] { "C", "C", "N", "N", "DT", "DT", "DT", "DT", "DT", "DT", "C", "C", "C", "N" });
            mSearchBox.SetFieldName(new string[] { "EXCHCODE", "GROUPNAME", "VALLAN", "SETTLEVALLAN", "OP_DATE", "CL_DATE", "PAYIN_DATE_S", "PAYIN_DATE_F", "PAYOUT_DATE_S", "PAYOUT_DATE_F", "SETASDEFAULT", "ClearingExchange", "ClearingBooktype", "Clearvallan" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        #endregion

        /// <summary>
        /// Shows every loaded settlement in a new browse tab. The grid is bound straight to
        /// _Settel, so its list indexes line up with the positions FetchingRecord expects.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            try
            {
                if (_Settel != null && _Settel.Count > 0)
                {
                    IsLoading = true;
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    // Records the action with the add-on service; no completion handler is
                    // attached, so the result is not looked at here.
                    mOptionHistory.OptionHistoryAsync("Day-To-Day", "Settlement Master - Browse Click", 69);
                    mSearchBox = new SearchBox();
                    // A new SearchBox is created on each browse, and the double-click handler is
                    // attached to that new instance.
                    mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                    GenerateBrowseWindow();
                    mSearchBox.Open(true);
                    mSearchBox.GridControl.ItemsSource = _Settel;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No Data For Browse", "No Data");
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Copies the row at zero-based index nRecordNo into the form fields. An index at or past
        /// Count changes nothing. A negative index or a null _Settel throws, and the exception is
        /// caught and logged.
        /// </summary>
        private void FetchingRecord(int nRecordNo)
        {
            try
            {

                if (nRecordNo < _Settel.Count)
                {
                    ccboExchange.Text = _Settel[nRecordNo].EXCHCODE;
                    ccboBooktyp.Text = _Settel[nRecordNo].GROUPNAME;
                    ntxtSettNo.Value = Convert.ToDecimal(_Settel[nRecordNo].VALLAN);
                    ntxtSettinSettm.Value = Convert.ToDecimal(_Settel[nRecordNo].SETTLEVALLAN);
                    dtxtStart.DateTime = _Settel[nRecordNo].OP_DATE;
                    dtxtEnd.DateTime = _Settel[nRecordNo].CL_DATE;
                    dtxtSecuPayin.DateTime = _Settel[nRecordNo].PAYIN_DATE_S;
                    dtxtSecupayout.DateTime = _Settel[nRecordNo].PAYOUT_DATE_S;
                    dtxtFundspayin.DateTime = _Settel[nRecordNo].PAYIN_DATE_F;
                    dtxtFundspayout.DateTime = _Settel[nRecordNo].PAYOUT_DATE_F;
                    // Only the exact string "Y" checks the box; any other value, including null,
                    // leaves it unchecked.
                    chkdeflt.IsChecked = _Settel[nRecordNo].SETASDEFAULT == "Y" ? true : false;
                    cbcClExch.Text = _Settel[nRecordNo].ClearingExchange;
                    cbcClBooktype.Text = _Settel[nRecordNo].ClearingBooktype;
                    cbcClBooktypecode.Text = _Settel[nRecordNo].ClearingBooktypecode;
                    ntxtClSettNo.Value = Convert.ToDecimal(_Settel[nRecordNo].Clearvallan);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Exports the loaded settlements to Excel through the shared search box. The box is
        /// configured, opened and bound to _Settel, exported only when it shows at least one row,
        /// and then closed again.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            try
            {
                if (_Settel != null && _Settel.Count > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Day-To-Day", "Settlement Master - Excel Click", 69);
                    GenerateBrowseWindow();
                    mSearchBox.Open(true);
                    mSearchBox.GridControl.ItemsSource = _Settel;
                    if (mSearchBox.GridControl.VisibleRowCount > 0)
                    {
                        Cursor = System.Windows.Input.Cursors.Wait;
                        string SummaryTitle = "Settlement Master Details For F.Y." + CurrentCompany.FinancialYear;
                        // The two pipe-separated lists have the same number of entries in matching
                        // order, so GROUPNAME pairs with Cyan and PAYIN_DATE_F with Yellow.
                        string cellTypes2Change = "GROUPNAME|PAYIN_DATE_F";
                        string backColorChange = "Cyan|Yellow";
                        string retResult = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "SettleMaster", "SettleMaster", SummaryTitle, CurrentCompany.Telnofen, cellTypes2Change, backColorChange, AppResources.XLVersion);
                        // A non-blank return string from the export is shown to the user as a
                        // message.
                        if (!string.IsNullOrWhiteSpace(retResult))
                            MessageHelper.Show(retResult, "Excel");
                        Cursor = System.Windows.Input.Cursors.Arrow;
                    }
                    else
                    {
                        MessageHelper.Show("No records found for Export to Excel");
                    }
                    mSearchBox.Close();
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel", "Excel");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Get Data

        /// <summary>
        /// Builds the service parameter from the form fields. When a step throws, the error is
        /// logged and the partly filled object is still returned and sent.
        /// </summary>
        private SettelmentParam Assign() 
        {
            var retData = new SettelmentParam();
            try
            {

                // The existing row with the same exchange, book type name and settlement number.
                // Edits and deletes take their group code from its first match.
                List<getSettlementMaster> SettelmentUniq = _Settel.Where(x => x.EXCHCODE == ccboExchange.Text && x.GROUPNAME == ccboBooktyp.Text && (decimal)x.VALLAN == ntxtSettNo.Value).ToList();
                Booktype objBook = (Booktype)ccboBooktyp.SelectedItem;
                getExchangemaster objExch = (getExchangemaster)ccboExchange.SelectedItem;
                retData.icfirmnumber = CurrentCompany.Firmnumber;
                // PadRight(1) guarantees at least one character, so "Updated" gives "U", "Deleted"
                // gives "D", "Inserted" gives "I", and an empty state gives a single space.
                retData.icuseraction = CurrCRUDState.PadRight(1).Substring(0, 1);
                retData.icexchangecode = ccboExchange.Text;
                retData.icbooktype = ccboBooktyp.Text;
                // A new record takes its group code from the selected Booktype, while any other
                // action reuses the code of the matching existing row.
                retData.icgroupcode = CurrCRUDState == "Inserted" ? objBook.GroupCode : SettelmentUniq.FirstOrDefault().GROUPCODE;
                retData.invallan = Convert.ToInt64(ntxtSettNo.Value);
                retData.insettlevallan = Convert.ToInt64(ntxtSettinSettm.Value);
                // No culture is passed, so the month abbreviation follows the current culture. For
                // example, 5 March 2024 becomes "05-Mar-2024" under English settings.
                retData.idopdate = dtxtStart.DateTime.ToString("dd-MMM-yyyy");
                retData.idcldate = dtxtEnd.DateTime.ToString("dd-MMM-yyyy");
                retData.idpayindates = dtxtSecuPayin.DateTime.ToString("dd-MMM-yyyy");
                retData.idpayoutdates = dtxtSecupayout.DateTime.ToString("dd-MMM-yyyy");
                retData.idpayindatef = dtxtFundspayin.DateTime.ToString("dd-MMM-yyyy");
                retData.idpayoutdatef = dtxtFundspayout.DateTime.ToString("dd-MMM-yyyy");
                retData.icsetasdefault = chkdeflt.IsChecked == true ? "Y" : "N";
                retData.icfinancialyear = CurrentCompany.FinancialYear;
                retData.icautocreate = "N";
                retData.ClearingExchange = cbcClExch.Text;
                retData.ClearingBooktype = cbcClBooktype.Text;
                retData.ClearingBooktypecode = cbcClBooktypecode.Text;
                retData.Clearvallan = Convert.ToInt64(ntxtClSettNo.Value);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            return retData;
        }

        #endregion

        /// <summary>
        /// Runs the validation checks in a fixed order, and the first failure cancels the
        /// transaction, shows a message that focuses the offending control, and returns. Only when
        /// every check passes is the record sent, with the state name as the second argument. Group
        /// codes and operations come from the selected book type and exchange when inserting, and
        /// from the matching existing row otherwise.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            try
            {
                // Detached here so that later changes to the exchange box do not reload the
                // book-type list; the "Add" load attaches it again.
                ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
                Booktype objBook = (Booktype)ccboBooktyp.SelectedItem;
                getExchangemaster objExch = (getExchangemaster)ccboExchange.SelectedItem;
                List<getSettlementMaster> SettelmentUniq = _Settel.Where(x => x.EXCHCODE == ccboExchange.Text && x.GROUPNAME == ccboBooktyp.Text && (decimal)x.VALLAN == ntxtSettNo.Value).ToList();
                if (ccboBooktyp.Text == string.Empty)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Book Type cannot be Left Empty", "Book Type Problem", ccboBooktyp);
                    return;
                }

                // The default flag is refused for FU records. An insert checks the selected book
                // type's group code, while an edit checks whether the book type text starts with
                // "FU".
                if (chkdeflt.IsChecked == true && (CurrCRUDState == "Inserted" ? objBook.GroupCode == "FU" : ccboBooktyp.Text.StartsWith("FU")))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Settlement Default cannot be specified for FUTURES Segment", "Default Settlement Problem", chkdeflt);
                    return;
                }

                if (ntxtSettNo.Value < 0)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Settlement Number cannot be Less than Zero", "Settlement No. Problem", ntxtSettNo);
                    return;
                }

                // Exactly 9999999 is refused; any other non-negative number gets through these two
                // checks.
                if (ntxtSettNo.Value == 9999999)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Invalid Settlement Number specified", "Settlement No. Problem", ntxtSettNo);
                    return;
                }

                if (ntxtClSettNo.Value < 0)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Clearing Settlement Number cannot be Less than Zero", "Settlement No. Problem", ntxtClSettNo);
                    return;
                }

                if (ntxtClSettNo.Value == 9999999)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Invalid Clearing Settlement Number specified", "Settlement No. Problem", ntxtClSettNo);
                    return;
                }

                // FU records refuse a settle-in number equal to the settlement number but accept a
                // lower one. Other groups need a strictly higher one (next check). For example,
                // with settlement 10, a settle-in of 9 passes for FU only, 10 fails for both, and
                // 11 passes for both.
                if (ntxtSettinSettm.Value == ntxtSettNo.Value && (CurrCRUDState == "Inserted" ? objBook.GroupCode == "FU" : SettelmentUniq.FirstOrDefault().GROUPCODE == "FU"))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Settle in Settlement Number cannot be equal to Start Settlement", "Settle In Settlement Problem", ntxtSettNo);
                    return;
                }

                if (ntxtSettinSettm.Value <= ntxtSettNo.Value && (CurrCRUDState == "Inserted" ? objBook.GroupCode != "FU" : SettelmentUniq.FirstOrDefault().GROUPCODE != "FU"))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Settle in Settlement Number cannot be equal to Start Settlement", "Settle In Settlement Problem", ntxtSettNo);
                    return;
                }

                // Each of the six dates is refused on a Sunday; Saturdays are not checked here.
                if (dtxtStart.DateTime.DayOfWeek == DayOfWeek.Sunday)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Start date cannot be Sunday", "Start date Problem", dtxtStart);
                    return;
                }

                if (dtxtEnd.DateTime.DayOfWeek == DayOfWeek.Sunday)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("End date cannot be Sunday", "Start date Problem", dtxtEnd);
                    return;
                }

                if (dtxtSecuPayin.DateTime.DayOfWeek == DayOfWeek.Sunday)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Securites Pay-In date cannot be Sunday", "Securites Pay-In date Problem", dtxtSecuPayin);
                    return;
                }

                if (dtxtFundspayin.DateTime.DayOfWeek == DayOfWeek.Sunday)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Funds Pay-In date cannot be Sunday", "Funds Pay-In date Problem", dtxtFundspayin);
                    return;
                }

                if (dtxtSecupayout.DateTime.DayOfWeek == DayOfWeek.Sunday)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Securites Pay-Out date cannot be Sunday", "Funds Pay-Out date Problem", dtxtSecupayout);
                    return;
                }

                if (dtxtFundspayout.DateTime.DayOfWeek == DayOfWeek.Sunday)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Funds Pay-Out date cannot be Sunday", "Funds Pay-Out date Problem", dtxtFundspayout);
                    return;
                }

                // The previous settlement has the same exchange and group code and a number one
                // lower, so saving 101 compares against 100.
                List<getSettlementMaster> SettlePreVal = _Settel.Where(x => x.EXCHCODE == ccboExchange.Text && x.GROUPCODE == (CurrCRUDState == "Inserted" ? objBook.GroupCode : SettelmentUniq.FirstOrDefault().GROUPCODE) && (decimal)x.VALLAN == ntxtSettNo.Value - 1).ToList();
                // The overlap checks run only when a previous settlement exists, its group code is
                // none of the nine listed, and its OPERATION is not "UT".
                if (SettlePreVal != null && SettlePreVal.Count > 0 &&
                    SettlePreVal[0].GROUPCODE != "OU" && SettlePreVal[0].GROUPCODE != "TL" && SettlePreVal[0].GROUPCODE != "TE" && SettlePreVal[0].GROUPCODE != "DE" &&
                    SettlePreVal[0].GROUPCODE != "DL" && SettlePreVal[0].GROUPCODE != "CO" && SettlePreVal[0].GROUPCODE != "SO" && SettlePreVal[0].GROUPCODE != "OA" &&
                    SettlePreVal[0].GROUPCODE != "BI" && SettlePreVal[0].OPERATION != "UT")
                {
                    // Start must come after the previous closing date. This check is waived when
                    // the current group is NM or TM with operation B, C or D, and also when the
                    // previous group is NA or FU. For example, a previous close on the 12th and a
                    // start on the 12th fails for other groups.
                    if (dtxtStart.DateTime <= SettlePreVal.FirstOrDefault().CL_DATE &&
                        !((CurrCRUDState == "Inserted" ? objBook.GroupCode == "NM" || objBook.GroupCode == "TM" : SettelmentUniq.FirstOrDefault().GROUPCODE == "NM" || SettelmentUniq.FirstOrDefault().GROUPCODE == "TM") &&
                          ((CurrCRUDState == "Inserted" ? objExch.OPERATION == "B" : SettelmentUniq.FirstOrDefault().OPERATION == "B") ||
                           (CurrCRUDState == "Inserted" ? objExch.OPERATION == "C" : SettelmentUniq.FirstOrDefault().OPERATION == "C") ||
                           (CurrCRUDState == "Inserted" ? objExch.OPERATION == "D" : SettelmentUniq.FirstOrDefault().OPERATION == "D"))))
                    {
                        if (!SettlePreVal[0].GROUPCODE.Equals("NA") && !SettlePreVal[0].GROUPCODE.Equals("FU"))
                        {
                            btnBasic.CancelTransaction();
                            MessageHelper.Show("Opening Settlement Date should be greater than Closing Date of Previous Settlement", "Opening Date Problem", dtxtStart);
                            return;
                        }
                    }

                    // A second, looser bound applies to NM with operation B, or to any record with
                    // operation C or D. Here start may equal the previous closing date but not be
                    // earlier: a previous close on the 12th fails a start on the 11th, unless the
                    // previous group is FU.
                    if (dtxtStart.DateTime <= SettlePreVal.FirstOrDefault().CL_DATE.AddDays(-1) &&
                        (((CurrCRUDState == "Inserted" ? objBook.GroupCode == "NM" : SettelmentUniq.FirstOrDefault().GROUPCODE == "NM") &&
                          (CurrCRUDState == "Inserted" ? objExch.OPERATION == "B" : SettelmentUniq.FirstOrDefault().OPERATION == "B")) ||
                         (CurrCRUDState == "Inserted" ? objExch.OPERATION == "C" : SettelmentUniq.FirstOrDefault().OPERATION == "C") ||
                         (CurrCRUDState == "Inserted" ? objExch.OPERATION == "D" : SettelmentUniq.FirstOrDefault().OPERATION == "D")))
                    {
                        if (!SettlePreVal[0].GROUPCODE.Equals("FU"))
                        {
                            btnBasic.CancelTransaction();
                            MessageHelper.Show("Opening Settlement Date should be greater than Opening Date of Previous Settlement", "Opening Date Problem", dtxtStart);
                            return;
                        }
                    }

                }

                // Convert.ToString of a null EditValue gives an empty string, so a cleared editor
                // is caught here.
                if (Convert.ToString(dtxtStart.EditValue) == string.Empty)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Settlement Opening Date cannot be Left Empty", "Opening Date Problem", dtxtStart);
                    return;
                }

                if (Convert.ToString(dtxtEnd.EditValue) == string.Empty)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Settlement Closing Date cannot be Left Empty", "Closing Date Problem", dtxtEnd);
                    return;
                }

                // The order checks parse the editors' DisplayText with the current culture and
                // require start ≤ end ≤ ... in this chain: securities pay-in no earlier than start
                // minus one day, funds pay-in ≥ securities pay-in, securities pay-out ≥ funds
                // pay-in, and funds pay-out ≥ securities pay-out.
                if (Convert.ToDateTime(dtxtEnd.DisplayText) < Convert.ToDateTime(dtxtStart.DisplayText))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Closing Settlement date cannot be less than Opening date", "Closing Date Problem", dtxtEnd);
                    return;
                }

                if (Convert.ToString(dtxtSecuPayin.EditValue) == string.Empty)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payin Date for Securities cannot be Left Empty", "Payin Date Securities Problem", dtxtSecuPayin);
                    return;
                }

                // For example, a Tuesday-11th start accepts a Monday-10th securities pay-in; the
                // 9th is a Sunday and has already been refused above.
                if (dtxtSecuPayin.DateTime < dtxtStart.DateTime.AddDays(-1))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payin Date for Securities cannot be Less than Start Date -1 For Settlement", "Payin Date Securities Problem", dtxtSecuPayin);
                    return;
                }

                if (Convert.ToString(dtxtFundspayin.EditValue) == string.Empty)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payout Date for Finance cannot be Left Empty", "Payin Date Securities Problem", dtxtSecupayout);
                    return;
                }

                if (Convert.ToDateTime(dtxtFundspayin.DisplayText) < Convert.ToDateTime(dtxtSecuPayin.DisplayText))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payin Date for Finance cannot be Less than Payin Date for Securities", "Payin Date Finance Problem", dtxtFundspayin);
                    return;
                }

                if (Convert.ToString(dtxtSecupayout.EditValue) == string.Empty)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payout Date for Securities cannot be Left Empty", "Payin Date Securities Problem", dtxtSecupayout);
                    return;
                }

                if (Convert.ToDateTime(dtxtSecupayout.DisplayText) < Convert.ToDateTime(dtxtFundspayin.DisplayText))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payout Date for Securities cannot be Less than Payin date for Finance", "Payout Date Securities Problem", dtxtSecupayout);
                    return;
                }

                if (Convert.ToString(dtxtFundspayout.EditValue) == string.Empty)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payout Date for Finance cannot be Left Empty", "Payin Date Securities Problem", dtxtSecupayout);
                    return;
                }

                if (Convert.ToDateTime(dtxtFundspayout.DisplayText) < Convert.ToDateTime(dtxtSecupayout.DisplayText))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payout Date for Finance cannot be less than Payout date for Securities", "Payout Date Finance Problem", dtxtFundspayout);
                    return;
                }

                // Five dates must fall within the company start and end dates; securities pay-in
                // is not one of them.
                if (dtxtStart.DateTime < ldStartsysdate || dtxtStart.DateTime > ldEndsysdate)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Opening Date should be within the Limits specified in Setup Parameters", "Opening Date Problem", dtxtStart);
                    return;
                }

                if (dtxtEnd.DateTime < ldStartsysdate || dtxtEnd.DateTime > ldEndsysdate)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Closing Date should be within the Limits specified in Setup Parameters", "Closing Date Problem", dtxtEnd);
                    return;
                }

                if (dtxtFundspayin.DateTime < ldStartsysdate || dtxtFundspayin.DateTime > ldEndsysdate)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payin Finance Date should be within the Limits specified in Setup Parameters", "Payin Finance Date Problem", dtxtFundspayin);
                    return;
                }

                if (dtxtFundspayout.DateTime < ldStartsysdate || dtxtFundspayout.DateTime > ldEndsysdate)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payout Finance Date should be within the Limits specified in Setup Parameters", "Payout Finance Date Problem", dtxtFundspayout);
                    return;
                }

                if (dtxtSecupayout.DateTime < ldStartsysdate || dtxtSecupayout.DateTime > ldEndsysdate)
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Payout Securities Date should be within the Limits specified in Setup Parameters", "Payout Securities Date Problem", dtxtFundspayout);
                    return;
                }
                // Reached only after every check has passed. Assign reads the same fields again
                // and packs them.
                mClient = ServiceFactory.CreateDayToDayClient();
                mClient.ExProcSettleMastCompleted += new EventHandler<ExProcSettleMastCompletedEventArgs>(mProcMaster_ExProcSettleMastCompleted);
                mClient.ExProcSettleMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends the displayed record with state "Deleted". Since the state is not "Inserted",
        /// Assign takes the group code from a row in _Settel with the same exchange, book type name
        /// and number, so the shown record must exist there.
        /// </summary>
        private void btnBasic_DeleteClick()
        {
            try
            {
                if (_Settel != null && _Settel.Count > 0)
                {
                    // This local client shadows the field; the completion handler does not use
                    // mClient, so nothing depends on the field here.
                    DayToDayServiceClient mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.ExProcSettleMastCompleted += new EventHandler<ExProcSettleMastCompletedEventArgs>(mProcMaster_ExProcSettleMastCompleted);
                    mClient.ExProcSettleMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                    IsLoading = true;
                }
                else
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                    return;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Fallback used by the Add autofill when no previous settlement exists: all six dates
        /// become today and the default flag is cleared.
        /// </summary>
        private void setDefaults()
        {
            dtxtFundspayout.EditValue = dtxtFundspayin.EditValue = dtxtSecupayout.EditValue = dtxtSecuPayin.EditValue = dtxtEnd.EditValue = dtxtStart.EditValue = System.DateTime.Today;
            chkdeflt.IsChecked = false;
        }

        /// <summary>
        /// Never returns a date earlier than its input, since each step only adds days. The holiday
        /// match compares the full DateTime, so a holiday OP_DATE carrying a time of day does not
        /// match a midnight input.
        /// </summary>
        private DateTime HolidayCheck(DateTime input)
        {
            try
            {
                getExchangemaster objExch = ccboExchange.SelectedItem as getExchangemaster;

                int nSegment = 0;
                while (true)
                {
                    getSettlementMaster holiday = HolidayList.Where(x => x.OP_DATE == input && (x.NSEGMENT == 0 || x.NSEGMENT == nSegment)).FirstOrDefault();

                    //for holidays
                    if (holiday != null)
                        input = input.AddDays(1);
                    //for Saturdays
                    else if (input.DayOfWeek == DayOfWeek.Saturday)
                        input = input.AddDays(2);
                    //for Sundays
                    else if (input.DayOfWeek == DayOfWeek.Sunday)
                        input = input.AddDays(1);
                    else //not a holiday, not a saturday, not a sunday, then return it
                        break;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            return input;
        }

        /// <summary>
        /// Next working day after input. A Friday input skips to Monday (input + 3), and any other
        /// day tries input + 1; HolidayCheck then moves the date past holidays and weekends. For
        /// example, Wednesday gives Thursday, and Friday the 10th gives Monday the 13th, or Tuesday
        /// the 14th when the 13th is a holiday.
        /// </summary>
        private DateTime getNextWorkingDate(DateTime input)
        {
            if (input.AddDays(1).DayOfWeek == DayOfWeek.Saturday)
            {
                input = HolidayCheck(input.AddDays(3));
            }
            else
            {
                input = HolidayCheck(input.AddDays(1));
            }
            return input;
        }

        /// <summary>
        /// Two working days after input. When the next day is a Saturday, it starts from input+4,
        /// which is Tuesday when input is a Friday. Otherwise it starts from input+2, which can
        /// land on a weekend; HolidayCheck then pushes that on to Monday. Example: Thursday
        /// gives Saturday, which becomes Monday.
        /// </summary>
        private DateTime getTplus2WorkingDate(DateTime input)
        {
            if (input.AddDays(1).DayOfWeek == DayOfWeek.Saturday)
            {
                input = HolidayCheck(input.AddDays(4));
            }
            else
            {
                input = HolidayCheck(input.AddDays(2));
            }
            return input;
        }

        #region Data Binding & Validation

        /// <summary>
        /// Switches the displayed record into edit mode. Exchange, book type, settlement number and
        /// the clearing exchange and book type are locked because Assign finds the existing row by
        /// the first three. Settle-in, clearing settlement number, the six dates and the default
        /// flag stay editable.
        /// </summary>
        private void EditFunction()
        {
            try
            {
                ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
                if (_Settel != null && _Settel.Count > 0)
                {
                    myPager.IsEnabled = false;
                    ccboExchange.IsReadOnly = true;
                    ccboBooktyp.IsReadOnly = true;
                    ntxtSettNo.IsReadOnly = true;
                    cbcClExch.IsReadOnly = cbcClBooktype.IsReadOnly = true;
                    ntxtClSettNo.IsReadOnly = false;
                    ntxtSettinSettm.IsReadOnly = false;
                    dtxtStart.IsEnabled = true;
                    dtxtEnd.IsEnabled = true;
                    dtxtSecuPayin.IsEnabled = true;
                    dtxtSecupayout.IsEnabled = true;
                    dtxtFundspayin.IsEnabled = true;
                    dtxtFundspayout.IsEnabled = true;
                    chkdeflt.IsReadOnly = false;
                    // The focus change is queued on the dispatcher so that it runs after the
                    // current input handling has finished.
                    Dispatcher.BeginInvoke(() => ntxtSettinSettm.Focus());
                }
                else
                {
                    MessageHelper.Show("No Data Found For Edit", "No Data");
                    return;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnBasic_EditClick()
        {
            EditFunction();
        }

        #endregion

        #region Print

        /// <summary>
        /// Builds and shows the print-options dialog around LayoutRoot. Output device, exchange and
        /// book-type lists are refilled each time, and both "all" boxes start checked with their
        /// combos disabled. ShowDialog blocks until the Ok click closes the window.
        /// </summary>
        private void BtnBasic_PrintClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Day-To-Day", "Settlement Master - Print Click", 69);
                loSlipBookPrint = new BaseDXWindow();
                loSlipBookPrint._CurrActionControl = btnprintAction;
                loSlipBookPrint.Title = "Settlement Details Printout";
                loSlipBookPrint.Content = LayoutRoot;
                ccboOutputdevice.Clear();
                ccboprintExch.Clear();
                ccboprintBooktype.Clear();
                OutTypes.Clear();
                OutTypes.Add(new Outputype { oTypes = "Print" });
                OutTypes.Add(new Outputype { oTypes = "File" });
                OutTypes.Add(new Outputype { oTypes = "Window Preview" });
                OutTypes.Add(new Outputype { oTypes = "Dos Preview" });
                ccboOutputdevice.ItemsSource = OutTypes;
                ccboOutputdevice.DisplayMember = "oTypes";
                ccboOutputdevice.SelectedIndex = 0;
                // ToList gives the combo its own list, so the entry form's exchange list is not
                // shared with the print dialog.
                ccboprintExch.ItemsSource = _Exchange.ToList();
                ccboprintExch.DisplayMember = "CODE";
                ccboprintExch.ValueMember = "CODE";
                ccboprintExch.SelectedIndex = 0;
                chkprintExch.IsChecked = chkprintBooktype.IsChecked = true;
                ccboprintExch.IsEnabled = chkprintBooktype.IsEnabled = ccboprintBooktype.IsEnabled = false;
                if (ccboprintExch.SelectedItem != null)
                {
                    getExchangemaster ccboprintExchangeSelectedItem = (getExchangemaster)ccboprintExch.SelectedItem;
                    var Booktypes = ccboBooktyp.ItemsSource as List<Booktype>;
                    Booktypes = _Booktype.Where(obj => obj.Code == ccboprintExchangeSelectedItem.CODE).
                                OrderBy(x => x.BookType).ToList();
                    ccboprintBooktype.ItemsSource = Booktypes;
                    ccboprintBooktype.DisplayMember = "BookType";
                    ccboprintBooktype.ValueMember = "BookType";
                    ccboprintBooktype.SelectedIndex = 0;
                }
                // Queued before ShowDialog, because ShowDialog blocks and anything placed after it
                // would only run once the dialog has closed.
                this.DelayedExecute(() => ccboOutputdevice.Focus());
                ccboprintExch.SelectedIndexChanged += new RoutedEventHandler(ccboprintExch_SelectedIndexChanged);
                loSlipBookPrint.ShowDialog();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks the file name, works out the copy count and filters, and sends the report
        /// request. The dialog is closed straight after the request starts, before any result comes
        /// back.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            try
            {
                // Index 1 (File) needs a file name; Print (0) and File take none with an extension.
                // Copies are used only for these two; the other outputs use 1.
                if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
                {
                    MessageHelper.Show("File Name cannot be left empty", "Empty File Name", ctxtFilename);
                    return;
                }
                if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text.Contains("."))
                {
                    MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
                    return;
                }

                int pcOutputRedirect = ccboOutputdevice.SelectedIndex;
                int pcNoCopies = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : 1;
                // A checked "all" box sends an empty string in place of the selected code.
                string lcExchange = chkprintExch.IsChecked == true ? string.Empty : ccboprintExch.Text;
                string lcBooktype = chkprintBooktype.IsChecked == true ? string.Empty : ccboprintBooktype.Text;
                // Window Preview (index 2) goes to the reports service and is rendered by
                // mWindow_getDosReportSettelmentMasterCompleted. Every other index goes to the
                // day-to-day service and its completion handler.
                if (ccboOutputdevice.SelectedIndex != 2)
                {
                    mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.getDosReportSettelmentMasterCompleted += new EventHandler<getDosReportSettelmentMasterCompletedEventArgs>(mClient_getDosReportSettelmentMasterCompleted);
                    mClient.getDosReportSettelmentMasterAsync(lcExchange, lcBooktype, pcOutputRedirect, pcNoCopies, ctxtFilename.Text);
                    IsLoading = true;
                    loSlipBookPrint.Close();
                }
                else
                {
                    var mWindow1 = ServiceFactory.CreateMyReportsClient();
                    mWindow1.getDosReportSettelmentMasterCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosReportSettelmentMasterCompletedEventArgs>(mWindow_getDosReportSettelmentMasterCompleted);
                    mWindow1.getDosReportSettelmentMasterAsync(lcExchange, lcBooktype, pcOutputRedirect, pcNoCopies, ctxtFilename.Text);
                    IsLoading = true;
                    loSlipBookPrint.Close();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion



        #region Event Handlers
        /// <summary>
        /// The pager's NewValue counts from 1, so page 3 shows _Settel[2].
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            try
            {
                ln_RecNo = e.NewValue - 1;
                FetchingRecord(ln_RecNo);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Loads the double-clicked browse row into the form. It is refused while adding or editing
        /// so that the record being entered is not overwritten. The focused row handle is turned
        /// into a list index because sorting or filtering the grid makes row handles differ from
        /// positions in _Settel.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    MessageHelper.Show("Add Or Edit Mode On", "Mode On");
                    return;
                }
                Dispatcher.BeginInvoke(new Action(() => TabControl.SelectedIndex = 0));
                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    int _listIndex = Convert.ToInt32((mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle)));
                    FetchingRecord(_listIndex);
                    ln_RecNo = _listIndex;
                    myPager._CurrRec = ln_RecNo;
                    // The pager box shows a 1-based number, so list index 4 displays as "5".
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reloads the book-type list with the new exchange's book types, sorted by name, and
        /// selects the first. That selection fires ccboBooktyp_SelectedIndexChanged, which looks up
        /// clearing details while a state is set.
        /// </summary>
        void ccboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ccboExchange.SelectedItem != null)
                {
                    getExchangemaster ccboExchangeSelectedItem = (getExchangemaster)ccboExchange.SelectedItem;
                    var Booktypes = ccboBooktyp.ItemsSource as List<Booktype>;
                    Booktypes = _Booktype.Where(obj => obj.Code == ccboExchangeSelectedItem.CODE).
                                OrderBy(x => x.BookType).ToList();
                    ccboBooktyp.ItemsSource = Booktypes;
                    ccboBooktyp.DisplayMember = "BookType";
                    ccboBooktyp.ValueMember = "BookType";
                    ccboBooktyp.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validate handler that fills in dates from the previous settlement when a number is typed
        /// during Add. It runs only for text input, with data loaded and AddEditClick at 1. It
        /// detaches itself, so it fires once per Add load, and the next "Add" load attaches it
        /// again.
        /// </summary>
        void ntxtSettNo_LostFocus(object sender, ValidationEventArgs e)
        {
            try
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
                {
                    if (_Settel != null && _Settel.Count > 0 && AddEditClick == 1)
                    {
                        ntxtSettNo.Validate -= new ValidateEventHandler(ntxtSettNo_LostFocus);
                        // Previous settlement: same exchange text, book type name and a number one
                        // lower. Entering 101 looks for 100 and sets settle-in to 102.
                        var Settel = _Settel.Where(x => x.EXCHCODE == ccboExchange.Text && x.GROUPNAME == ccboBooktyp.Text && (decimal)x.VALLAN == ntxtSettNo.Value - 1).ToList();
                        ntxtSettinSettm.Value = ntxtSettNo.Value + 1;
                        // DateTime.MinValue as a placeholder; every branch assigns it before it is
                        // read.
                        DateTime nowDate = new DateTime();
                        if (Settel != null && Settel.Count > 0)
                        {
                            // Each date moves one working day on from the previous settlement's
                            // date. For example, a previous open on Thursday the 5th gives the
                            // 6th, and a close on Friday the 6th gives Monday the 9th.
                            nowDate = getNextWorkingDate(Settel.FirstOrDefault().OP_DATE);
                            dtxtStart.DateTime = nowDate.Date;
                            nowDate = getNextWorkingDate(Settel.FirstOrDefault().CL_DATE);
                            dtxtEnd.DateTime = nowDate.Date;
                            // In zoom mode the securities pay-in and pay-out and the funds pay-in
                            // all become two working days after the new end date. For example, an
                            // end on Monday the 9th gives Wednesday the 11th.
                            if (!string.IsNullOrWhiteSpace(tcExchange) && lZoomOpt)
                            {
                                nowDate = getTplus2WorkingDate(nowDate);
                                dtxtSecuPayin.DateTime = nowDate.Date;
                                dtxtSecupayout.DateTime = nowDate.Date;
                                dtxtFundspayin.DateTime = nowDate.Date;
                            }
                            else
                            {
                                nowDate = getNextWorkingDate(Settel.FirstOrDefault().PAYIN_DATE_S);
                                dtxtSecuPayin.DateTime = nowDate.Date;
                                nowDate = getNextWorkingDate(Settel.FirstOrDefault().PAYOUT_DATE_S);
                                dtxtSecupayout.DateTime = nowDate.Date;
                                nowDate = getNextWorkingDate(Settel.FirstOrDefault().PAYIN_DATE_F);
                                dtxtFundspayin.DateTime = nowDate.Date;
                                nowDate = getNextWorkingDate(Settel.FirstOrDefault().PAYOUT_DATE_F);
                            }
                            // Shared by both branches: in zoom mode funds pay-out takes the same
                            // two-working-day date, and otherwise it takes the next working day
                            // after the previous funds pay-out.
                            dtxtFundspayout.DateTime = nowDate.Date;
                            chkdeflt.IsChecked = Settel.FirstOrDefault().SETASDEFAULT == "Y" ? true : false;
                        }
                        else
                        {
                            setDefaults();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void ntxtSettNo_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
        }

        /// <summary>
        /// Closes the dropdown whenever the box is read-only, so the list cannot be opened while
        /// viewing a record. The date pickers below follow the same rule.
        /// </summary>
        void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboExchange.IsReadOnly)
            {
                ccboExchange.IsPopupOpen = false;
            }
            else
            {
                ccboExchange.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Space toggles the dropdown open or closed, so the list can be used without a mouse.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboExchange.IsPopupOpen)
                {
                    ccboExchange.ClosePopup();
                }
                else
                {
                    ccboExchange.ShowPopup();
                }
            }
        }

        private void ccboBooktyp_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboBooktyp.IsPopupOpen)
                {
                    ccboBooktyp.ClosePopup();
                }
                else
                {
                    ccboBooktyp.ShowPopup();
                }
            }
        }

        void ccboBooktyp_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboBooktyp.IsReadOnly)
            {
                ccboBooktyp.IsPopupOpen = false;
            }
            else
            {
                ccboBooktyp.IsPopupOpen = true;
            }
        }


        void dtxtStart_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtStart.IsReadOnly)
            {
                dtxtStart.IsPopupOpen = false;
            }
            else
            {
                dtxtStart.IsPopupOpen = true;
            }
        }

        void dtxtEnd_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtEnd.IsReadOnly)
            {
                dtxtEnd.IsPopupOpen = false;
            }
            else
            {
                dtxtEnd.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Handles the securities pay-in picker despite its shorter name.
        /// </summary>
        void dtxtSecuPay_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtSecuPayin.IsReadOnly)
            {
                dtxtSecuPayin.IsPopupOpen = false;
            }
            else
            {
                dtxtSecuPayin.IsPopupOpen = true;
            }
        }

        void dtxtFundspayin_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtFundspayin.IsReadOnly)
            {
                dtxtFundspayin.IsPopupOpen = false;
            }
            else
            {
                dtxtFundspayin.IsPopupOpen = true;
            }
        }

        void dtxtSecupayout_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtSecupayout.IsReadOnly)
            {
                dtxtSecupayout.IsPopupOpen = false;
            }
            else
            {
                dtxtSecupayout.IsPopupOpen = true;
            }
        }

        void dtxtFundspayout_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtFundspayout.IsReadOnly)
            {
                dtxtFundspayout.IsPopupOpen = false;
            }
            else
            {
                dtxtFundspayout.IsPopupOpen = true;
            }
        }
        #endregion

        /// <summary>
        /// Same filtering as the entry form's exchange handler, applied to the print dialog's
        /// book-type list.
        /// </summary>
        void ccboprintExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ccboprintExch.SelectedItem != null)
                {
                    getExchangemaster ccboExchangeSelectedItem = (getExchangemaster)ccboprintExch.SelectedItem;
                    var Booktypes = ccboprintBooktype.ItemsSource as List<Booktype>;
                    Booktypes = _Booktype.Where(obj => obj.Code == ccboExchangeSelectedItem.CODE).
                                OrderBy(x => x.BookType).ToList();
                    ccboprintBooktype.ItemsSource = Booktypes;
                    ccboprintBooktype.DisplayMember = "BookType";
                    ccboprintBooktype.ValueMember = "BookType";
                    ccboprintBooktype.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The file name is enabled only for File (1), and the copy count only for Print (0) and
        /// File (1). The two preview outputs (2 and 3) disable both.
        /// </summary>
        void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (ccboOutputdevice.SelectedIndex == 0)
                {
                    ctxtFilename.IsEnabled = false;
                    nspnTotcopies.IsEnabled = true;
                }
                if (ccboOutputdevice.SelectedIndex == 1)
                {
                    ctxtFilename.IsEnabled = true;
                    nspnTotcopies.IsEnabled = true;
                }
                if (ccboOutputdevice.SelectedIndex == 2)
                {
                    ctxtFilename.IsEnabled = false;
                    nspnTotcopies.IsEnabled = false;
                }
                if (ccboOutputdevice.SelectedIndex == 3)
                {
                    ctxtFilename.IsEnabled = false;
                    nspnTotcopies.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checking "all book types" disables the specific book-type choice.
        /// </summary>
        void chkprintBooktype_Checked(object sender, RoutedEventArgs e)
        {
            ccboprintBooktype.IsEnabled = false;
        }

        /// <summary>
        /// The book-type combo is re-enabled only while a specific exchange is chosen. For example,
        /// with "all exchanges" still checked, unchecking "all book types" keeps everything
        /// disabled.
        /// </summary>
        void chkprintBooktype_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkprintExch.IsChecked == true)
            {
                chkprintBooktype.IsEnabled = false;
                ccboprintBooktype.IsEnabled = false;
            }
            else
            {
                chkprintBooktype.IsEnabled = true;
                ccboprintBooktype.IsEnabled = true;
            }
        }

        /// <summary>
        /// "All exchanges" forces "all book types", since a book type is only listed under a chosen
        /// exchange.
        /// </summary>
        void chkprintExch_Checked(object sender, RoutedEventArgs e)
        {
            chkprintBooktype.IsEnabled = false;
            chkprintBooktype.IsChecked = true;
            ccboprintBooktype.IsEnabled = false;
            ccboprintExch.IsEnabled = false;
        }

        /// <summary>
        /// Only the box is re-enabled; the book-type combo stays disabled until "all book types" is
        /// unchecked.
        /// </summary>
        void chkprintExch_Unchecked(object sender, RoutedEventArgs e)
        {
            ccboprintExch.IsEnabled = true;
            chkprintBooktype.IsEnabled = true;
        }

        /// <summary>
        /// Tab on the default flag sends focus back to the exchange box. It is queued so that it
        /// runs after the default Tab move.
        /// </summary>
        void chkdeflt_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
            {
                Dispatcher.BeginInvoke(() => ccboExchange.Focus());
            }
        }

        /// <summary>
        /// Looks up clearing details whenever the book type changes while a state is set. The "Add"
        /// load attaches this handler each time it runs.
        /// </summary>
        void ccboBooktyp_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
                if (!string.IsNullOrEmpty(CurrCRUDState))
                {
                    mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.getClearingExchdetCompleted += new EventHandler<getClearingExchdetCompletedEventArgs>(mClient_getClearingExchdetCompleted);
                    mClient.getClearingExchdetAsync(Convert.ToString(ccboExchange.Text), Convert.ToString(ccboBooktyp.Text));
                }
        }

        /// <summary>
        /// Unlike the other two lookups, this one checks only for a null state, so an empty state
        /// still triggers it when text is typed.
        /// </summary>
        void ccboBooktyp_LostFocus(object sender, ValidationEventArgs e)
        {
            if (CurrCRUDState != null)
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.TextInput)
                {
                    mClient = ServiceFactory.CreateDayToDayClient();
                    mClient.getClearingExchdetCompleted += new EventHandler<getClearingExchdetCompletedEventArgs>(mClient_getClearingExchdetCompleted);
                    mClient.getClearingExchdetAsync(Convert.ToString(ccboExchange.Text), Convert.ToString(ccboBooktyp.Text));
                }
        }


        /// <summary>
        /// Detaches from the client held in mClient when it runs, then fills the three clearing
        /// fields from the first returned row. An empty result leaves them unchanged.
        /// </summary>
        void mClient_getClearingExchdetCompleted(object sender, getClearingExchdetCompletedEventArgs e)
        {
            mClient.getClearingExchdetCompleted -= new EventHandler<getClearingExchdetCompletedEventArgs>(mClient_getClearingExchdetCompleted);
            List<getSettlementMaster> lotData = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lotData))
            {
                if (lotData.Count > 0)
                {
                    cbcClExch.Text = lotData[0].ClearingExchange;
                    cbcClBooktype.Text = lotData[0].ClearingBooktype;
                    cbcClBooktypecode.Text = lotData[0].ClearingBooktypecode;
                }
            }
        }

        /// <summary>
        /// Central load handler. The response is a list of four compressed lists in fixed slots:
        /// settlements, exchanges, book types and holidays. "ShowData" shows the first record
        /// read-only, or zeros and a message when there is none. "Add" unlocks the entry fields,
        /// fills the combos and attaches the Add-mode handlers. Nothing is done once the control is
        /// closing.
        /// </summary>
        void mClient_getSettelmentMasterDetailsCompleted(object sender, getSettelmentMasterDetailsCompletedEventArgs e)
        {
            try
            {
                if (isClosing) return;
                IsLoading = false;
                mClient.getSettelmentMasterDetailsCompleted -= new EventHandler<getSettelmentMasterDetailsCompletedEventArgs>(mClient_getSettelmentMasterDetailsCompleted);
                List<ListContainer> lstVal = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstVal))
                {
                    _Settel = DeCompressor.Execute<List<getSettlementMaster>>(lstVal[0].ListItem);
                    _Exchange = DeCompressor.Execute<List<getExchangemaster>>(lstVal[1].ListItem);
                    _Booktype = DeCompressor.Execute<List<Booktype>>(lstVal[2].ListItem);
                    HolidayList = DeCompressor.Execute<List<getSettlementMaster>>(lstVal[3].ListItem);
                    if (Convert.ToString(e.UserState) == "ShowData")
                    {
                        // Applies the role rights that come with the response to the toolbar
                        // buttons.
                        Helper.RoleButton(btnBasic, e.RoleButton);
                        AddEditClick = 0;
                        if (_Settel != null && _Settel.Count > 0)
                        {
                            myPager.IsEnabled = true;
                            ln_MaxRecNo = _Settel.Count;
                            ln_RecNo = 1;
                            myPager.InitializePager(ln_MaxRecNo);
                            ccboExchange.Clear();
                            ccboBooktyp.Clear();
                            // The combo lists are cleared here so that the "Add" branch, which
                            // refills them only while ItemsSource is null, rebuilds them on the
                            // next Add.
                            ccboExchange.ItemsSource = null;
                            ccboBooktyp.ItemsSource = null;
                            ccboBooktyp.DisplayMember = string.Empty;
                            ccboBooktyp.ValueMember = string.Empty;
                            ccboExchange.DisplayMember = string.Empty;
                            ccboExchange.ValueMember = string.Empty;
                            ccboExchange.IsReadOnly = ccboBooktyp.IsReadOnly = ntxtSettNo.IsReadOnly = ntxtSettinSettm.IsReadOnly = true;
                            dtxtStart.IsEnabled = dtxtEnd.IsEnabled = dtxtSecuPayin.IsEnabled = dtxtSecupayout.IsEnabled = dtxtFundspayin.IsEnabled = dtxtFundspayout.IsEnabled = false;
                            chkdeflt.IsReadOnly = true;
                            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
                            // Values go straight into Text with no backing list, and the exchange
                            // change handler is detached, so no book-type reload or clearing
                            // lookup fires.
                            ccboExchange.Text = _Settel.FirstOrDefault().EXCHCODE;
                            ccboBooktyp.Text = _Settel.FirstOrDefault().GROUPNAME;
                            ntxtSettNo.Value = _Settel.FirstOrDefault().VALLAN;
                            ntxtSettinSettm.Value = _Settel.FirstOrDefault().SETTLEVALLAN;
                            dtxtStart.DateTime = _Settel.FirstOrDefault().OP_DATE;
                            dtxtEnd.DateTime = _Settel.FirstOrDefault().CL_DATE;
                            dtxtSecuPayin.DateTime = _Settel.FirstOrDefault().PAYIN_DATE_S;
                            dtxtSecupayout.DateTime = _Settel.FirstOrDefault().PAYOUT_DATE_S;
                            dtxtFundspayin.DateTime = _Settel.FirstOrDefault().PAYIN_DATE_F;
                            dtxtFundspayout.DateTime = _Settel.FirstOrDefault().PAYOUT_DATE_F;
                            chkdeflt.IsChecked = _Settel.FirstOrDefault().SETASDEFAULT == "Y" ? true : false;
                            cbcClExch.Text = _Settel.FirstOrDefault().ClearingExchange;
                            cbcClBooktype.Text = _Settel.FirstOrDefault().ClearingBooktype;
                            cbcClBooktypecode.Text = _Settel.FirstOrDefault().ClearingBooktypecode;
                            ntxtClSettNo.Value = Convert.ToDecimal(_Settel.FirstOrDefault().Clearvallan);
                        }
                        else
                        {
                            myPager.IsEnabled = true;
                            ln_MaxRecNo = 0;
                            ln_RecNo = 0;
                            myPager.InitializePager(ln_MaxRecNo);
                            ccboExchange.Clear();
                            ccboBooktyp.Clear();
                            ccboBooktyp.ItemsSource = null;
                            ccboBooktyp.DisplayMember = string.Empty;
                            ccboBooktyp.ValueMember = string.Empty;
                            ccboExchange.IsReadOnly = ccboBooktyp.IsReadOnly = ntxtSettNo.IsReadOnly = ntxtSettinSettm.IsReadOnly = true;
                            dtxtStart.IsEnabled = dtxtEnd.IsEnabled = dtxtSecuPayin.IsEnabled = dtxtSecupayout.IsEnabled = dtxtFundspayin.IsEnabled = dtxtFundspayout.IsEnabled = false;
                            chkdeflt.IsReadOnly = true;
                            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
                            ccboExchange.Text = string.Empty;
                            ccboBooktyp.Text = string.Empty;
                            ntxtSettNo.Value = ntxtClSettNo.Value = 0;
                            ntxtSettinSettm.Value = 0;
                            dtxtStart.DateTime = System.DateTime.Now;
                            dtxtEnd.DateTime = System.DateTime.Now;
                            dtxtSecuPayin.DateTime = System.DateTime.Now;
                            dtxtSecupayout.DateTime = System.DateTime.Now;
                            dtxtFundspayin.DateTime = System.DateTime.Now;
                            dtxtFundspayout.DateTime = System.DateTime.Now;
                            chkdeflt.IsChecked = false;
                            MessageHelper.Show("No Data Found", "No Data");
                            return;
                        }
                    }
                    if (Convert.ToString(e.UserState) == "Add")
                    {
                        myPager.IsEnabled = false;
                        AddEditClick = 1;
                        ccboExchange.IsReadOnly = ccboBooktyp.IsReadOnly = ntxtSettNo.IsReadOnly = ntxtSettinSettm.IsReadOnly = false;
                        dtxtStart.IsEnabled = dtxtEnd.IsEnabled = dtxtSecuPayin.IsEnabled = dtxtSecupayout.IsEnabled = dtxtFundspayin.IsEnabled = dtxtFundspayout.IsEnabled = true;
                        chkdeflt.IsReadOnly = false;
                        // Blank settlement numbers force the user to type one, which is what
                        // triggers the Validate handler's autofill.
                        ntxtSettNo.Text = ntxtSettinSettm.Text = ntxtClSettNo.Text = string.Empty;
                        dtxtStart.EditValue = dtxtEnd.EditValue = dtxtSecuPayin.EditValue = dtxtSecupayout.EditValue = dtxtFundspayin.EditValue = dtxtFundspayout.EditValue = System.DateTime.Today;
                        chkdeflt.IsChecked = false;
                        ccboBooktyp.SelectedIndexChanged += new RoutedEventHandler(ccboBooktyp_SelectedIndexChanged);
                        ntxtClSettNo.IsEnabled = true;
                        Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                        if (ccboExchange.ItemsSource == null)
                        {
                            ccboExchange.Clear();
                            ccboBooktyp.Clear();
                            // Zoom mode narrows each list to the one passed exchange and book type
                            // and disables both combos. The settlement number is proposed as
                            // tnSettlement + 1, so 57 gives "58". Focus goes to the number box.
                            if (!string.IsNullOrWhiteSpace(tcExchange) && lZoomOpt)
                            {
                                List<getExchangemaster> tmp = _Exchange.Where(obj => obj.CODE == tcExchange).ToList();
                                ccboExchange.ItemsSource = tmp;
                                ccboExchange.DisplayMember = "CODE";
                                ccboExchange.ValueMember = "CODE";
                                if (tmp != null && tmp.Count > 0)
                                    ccboExchange.SelectedIndex = 0;
                                ccboExchange.IsEnabled = false;

                                var tmp2 = _Booktype.Where(obj => obj.BookType == tcBookType).ToList();
                                ccboBooktyp.ItemsSource = tmp2;
                                ccboBooktyp.DisplayMember = "BookType";
                                ccboBooktyp.ValueMember = "BookType";
                                if (tmp2 != null && tmp2.Count > 0)
                                    ccboBooktyp.SelectedIndex = 0;
                                ccboBooktyp.IsEnabled = false;
                                ntxtSettNo.Text = Convert.ToString(tnSettlement + 1);
                                Dispatcher.BeginInvoke(() => ntxtSettNo.Focus());
                            }
                            else
                            {
                                ccboExchange.ItemsSource = _Exchange.ToList();
                                ccboExchange.DisplayMember = "CODE";
                                ccboExchange.ValueMember = "CODE";
                                ccboExchange.SelectedIndex = 0;
                                if (ccboExchange.SelectedItem != null)
                                {
                                    getExchangemaster ccboExchangeSelectedItem = (getExchangemaster)ccboExchange.SelectedItem;
                                    var Booktypes = ccboBooktyp.ItemsSource as List<Booktype>;
                                    Booktypes = _Booktype.Where(obj => obj.Code == ccboExchangeSelectedItem.CODE).
                                                OrderBy(x => x.BookType).ToList();
                                    ccboBooktyp.ItemsSource = Booktypes;
                                    ccboBooktyp.DisplayMember = "BookType";
                                    ccboBooktyp.ValueMember = "BookType";
                                    ccboBooktyp.SelectedIndex = 0;
                                }
                            }
                        }

                        // Both handlers are attached only after the lists and first selections are
                        // set, so filling the combos above triggers no reload and no validation.
                        ccboExchange.SelectedIndexChanged += new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
                        ntxtSettNo.Validate += new ValidateEventHandler(ntxtSettNo_LostFocus);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the result of the insert, update or delete. The success message names the state,
        /// for example "Record Updated Successfully.". Updates and deletes commit, reload with
        /// "ShowData" and clear the state. Inserts cancel the transaction and start Add again with
        /// the state left at "Inserted", ready for the next settlement.
        /// </summary>
        void mProcMaster_ExProcSettleMastCompleted(object sender, ExProcSettleMastCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (e.Error == null)
                {
                    ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Settlement Master", MsgBoxBtnType.Ok);
                    Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        btnBasic.CommitTransaction();
                        FillDataView();
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
                else
                {
                    // On a service error the transaction is cancelled and the service's message is
                    // shown, and the form keeps its current entries.
                    btnBasic.CancelTransaction();
                    ErrorWindow.Result result = MessageHelper.Show(e.Error.Message, "Message", MsgBoxBtnType.Ok);
                    Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                }
            }
            catch (Exception ex)
            {
                btnBasic.CancelTransaction();
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Renders the Window Preview result. The zipped result is unpacked as .xml and a report is
        /// set up with hidden parameters. SettleFile is the returned output name without ".zip", so
        /// "abc.zip" becomes "abc". Exch and BookTp read "All" when the matching box is checked.
        /// When ErrorHandle fails, nothing further happens.
        /// </summary>
        void mWindow_getDosReportSettelmentMasterCompleted(object sender, FenraTo.ReportDataProxy.getDosReportSettelmentMasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error, ""))
                    {
                        string o_SettleFile = e.p_OutputType;
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        var loReport = new SolvoRa.Report.Report.DayToDay.SettleMasterWin();
                        loReport.Parameters["SettleFile"].Value = o_SettleFile.Replace(".zip", "");
                        loReport.Parameters["SettleFile"].Visible = false;
                        loReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        loReport.Parameters["pcTelnoFen"].Visible = false;
                        loReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        loReport.Parameters["lcFinancialYear"].Visible = false;
                        loReport.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        loReport.Parameters["pcAddress"].Visible = false;
                        loReport.Parameters["Exch"].Value = chkprintExch.IsChecked == true ? "All" : ccboprintExch.Text;
                        loReport.Parameters["Exch"].Visible = false;
                        loReport.Parameters["BookTp"].Value = chkprintBooktype.IsChecked == true ? "All" : ccboprintBooktype.Text;
                        loReport.Parameters["BookTp"].Visible = false;
                        new ReportModel(loReport, this, null, true);
                        Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                        return;
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Message", ccboExchange);
                }
            }
            catch (Exception ex)
            {
                // HolidayCheck loops until it lands on a date that is not in HolidayList and is
                // not a Saturday or Sunday. A holiday moves the date on by one day. A Saturday
                // jumps two days and a Sunday one day, both to Monday. Example:
                // Friday the 10th is a holiday, so it becomes Saturday the 11th, which then jumps
                // to Monday the 13th. nSegment stays 0, so only entries with NSEGMENT 0 match. If
                // HolidayList is null, the exception is logged and the input date is returned as
                // it stands.
                IsLoading = false;
                Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Passes the server's zipped output to PrintFactory with the medium picked by output
        /// index: 0 print, 1 file, 3 dos report. Index 2 never reaches here because the Ok click
        /// sends it to the reports service. The combo is read when the handler runs, not when the
        /// request was made.
        /// </summary>
        void mClient_getDosReportSettelmentMasterCompleted(object sender, getDosReportSettelmentMasterCompletedEventArgs e)
        {
            try
            {
                mClient.getDosReportSettelmentMasterCompleted -= new EventHandler<getDosReportSettelmentMasterCompletedEventArgs>(mClient_getDosReportSettelmentMasterCompleted);
                IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error, ""))
                    {
                        if (ccboOutputdevice.SelectedIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)MyPrintReport.PrintMedia.PrintOut, ccboExchange);
                        }
                        if (ccboOutputdevice.SelectedIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)MyPrintReport.PrintMedia.File, ccboExchange);
                        }
                        if (ccboOutputdevice.SelectedIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)MyPrintReport.PrintMedia.DosReport, ccboExchange);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", ccboExchange);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Items

        public string GetTitle()
        {
            return "Settlement Details";
        }

        /// <summary>
        /// The exchange box receives focus by default, matching where the handlers above return
        /// focus after each action.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ccboExchange; }
        }

        /// <summary>
        /// Detaches the four service handlers from the client currently held in mClient and aborts
        /// it, then detaches the control handlers and drops the lists. Removing a delegate that was
        /// never attached does nothing, so each removal is harmless whichever handlers were
        /// actually added.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.getSettelmentMasterDetailsCompleted -= new EventHandler<getSettelmentMasterDetailsCompletedEventArgs>(mClient_getSettelmentMasterDetailsCompleted);
                mClient.getDosReportSettelmentMasterCompleted -= new EventHandler<getDosReportSettelmentMasterCompletedEventArgs>(mClient_getDosReportSettelmentMasterCompleted);
                mClient.ExProcSettleMastCompleted -= new EventHandler<ExProcSettleMastCompletedEventArgs>(mProcMaster_ExProcSettleMastCompleted);
                mClient.getClearingExchdetCompleted -= new EventHandler<getClearingExchdetCompletedEventArgs>(mClient_getClearingExchdetCompleted);
                mClient.Abort();
                mClient = null;
            }
            ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);
            chkprintBooktype.Checked -= new RoutedEventHandler(chkprintBooktype_Checked);
            chkprintBooktype.Unchecked -= new RoutedEventHandler(chkprintBooktype_Unchecked);
            chkprintExch.Checked -= new RoutedEventHandler(chkprintExch_Checked);
            chkprintExch.Unchecked -= new RoutedEventHandler(chkprintExch_Unchecked);
            ccboprintExch.SelectedIndexChanged -= new RoutedEventHandler(ccboprintExch_SelectedIndexChanged);
            mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            ccboBooktyp.KeyDown -= new System.Windows.Input.KeyEventHandler(ccboBooktyp_KeyDown);
            ccboBooktyp.PopupOpened -= new RoutedEventHandler(ccboBooktyp_PopupOpened);
            ccboExchange.KeyDown -= new System.Windows.Input.KeyEventHandler(ccboExchange_KeyDown);
            ccboExchange.PopupOpened -= new RoutedEventHandler(ccboExchange_PopupOpened);
            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
            ntxtSettNo.Validate -= new ValidateEventHandler(ntxtSettNo_LostFocus);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            chkdeflt.KeyDown -= new System.Windows.Input.KeyEventHandler(chkdeflt_KeyDown);
            ntxtSettNo.LostFocus -= new RoutedEventHandler(ntxtSettNo_LostFocus);
            _Booktype = null;
            _Exchange = null;
            _Settel = null;
            CurrCRUDState = null;
            mSearchBox = null;
            fyearString = null;
        }



        #endregion
    }
}
