/*
 * Builds a screen that queries per-scrip exposure figures for a set of firms and a POA date, shows
 * them in a grid, exports them to Excel and prints them through a separate options form. The
 * constructor defines the grid columns, starts an asynchronous firm-list load, sets default
 * control states, registers shortcut descriptions and wires the action bar's refresh, print, Excel
 * and info callbacks. Refresh validates the inputs, locks the filters and calls the query service;
 * its completion handler unlocks them and binds the unpacked rows to the grid. Print opens the
 * options form in a window, and its OK handler asks either the report service for a preview or the
 * query service for a print file, depending on the chosen output. Every service call follows one
 * pattern: create a client, attach a completion handler, call the Async method, and detach the
 * handler inside it, with mObjList holding whichever query client was created last.
 */
using System;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Globalization;
using System.Windows.Documents;
using System.ComponentModel;
using System.Windows.Markup;
using System.Collections.Generic;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;

using FenraTo.ReportDataProxy;
using FenraTo.QueryDataProxy;
using FenraTo.AddonProxy;
using Model;

using AppControls;
using DevExpress.Xpf.Editors.Settings;
using System.Windows.Threading;

namespace FenraTo.QueryData.SettlementwiseDetails
{
    public partial class StockLimitViolation : BaseControl, IBaseControl, IComponentConnector
    {

        /// <summary>
        /// Fixed caption for the screen; the print options window uses the same text as its title.
        /// </summary>
        public string GetTitle()
        {
            return "Scrip Wise Exposure";
        }

        /// <summary>
        /// The main firm selector gets focus by default; it is also the first input checked by
        /// ValidateControl.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ccboFirm;
            }
        }

        /// <summary>
        /// Integer flags sent to the services as 1 or 0 (ascending order, ignore NBFC firm), plus
        /// the copy count, output index and turnover percentage read from the print options form.
        /// </summary>
        int tnChkAscendingorder = 0, tnIgnorefirm = 0, tnCopies = 0, tnSelectedindex = 0;
        double tnTurnoverperc = 0.0;
        /// <summary>
        /// Pipe-delimited column definitions for the grid, and filter, print and export values
        /// captured between an asynchronous call and its completion handler; Dispose sets them all
        /// to null.
        /// </summary>
        string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty,
               lcFieldName = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty,
               lcOrderby = string.Empty, lcFilename = string.Empty, lcNBFCfirm = string.Empty, lcFirmfilter = string.Empty,
               lcExcelfilepath = string.Empty, lcxmlfilename = string.Empty, lcPrintOption = string.Empty, _Error = string.Empty,
               lcstr = string.Empty, strReoprtHeader = string.Empty, lcStr = string.Empty;

        /// <summary>
        /// mObjList is reassigned by the firm load, the grid query and the print-file request, so
        /// it holds the most recently created query client; completion handlers and Dispose detach
        /// from it.
        /// </summary>
        QuanevoDataServiceClient mObjList = null;
        MyServiceClient loReport = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Column builder that turns the pipe-delimited strings from GridColumnGenerator into grid
        /// columns.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Window hosting the print options form while it is open; its Closed handler restores the
        /// filters and buttons.
        /// </summary>
        BaseDXWindow dxZoom = null;
        /// <summary>
        /// Filled from the firm master reply: the NBFC list comes from the first container entry
        /// and the main firm list from the second.
        /// </summary>
        List<GetFirmMaster> mNBFCFirmdetails = null;
        List<GetFirmMaster> mFirmdetails = null;
        StockLimitViolationFile loStockFileform = null;
        /// <summary>
        /// POA date parsed from the date editor with a day/month/year pattern; it is parsed again
        /// each time a request is sent.
        /// </summary>
        DateTime tdPOAdate;
        List<getStocklLimitViolation> mList = null;
        List<getStocklLimitViolation> mStocklimitviolation = null;
        List<ListContainer> mContainer = null;

        #region Constructor
        /// <summary>
        /// Columns are defined before any data arrives, and the firm list request is started before
        /// Pageload sets defaults; the firm selectors are filled later when that request completes.
        /// An exception in any step is logged, and the steps after it do not run.
        /// </summary>
        public StockLimitViolation()
        {
            try
            {
                InitializeComponent();
                GridColumnGenerator();
                // The action bar is recorded as the current action control before Actionfunction
                // wires its callbacks.
                _CurrActionControl = btnBasic;
                FillFirm();
                Pageload();
                ShortCutBind();
                Actionfunction();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region User Defined Methods

        /// <summary>
        /// Pageload
        /// </summary>
        void Pageload()
        {
            // The ignore box starts checked, so the Enabledisablecontrols call below leaves the
            // NBFC selector read-only.
            chkIgnorefirm.IsChecked = true;
            Enabledisablecontrols(false);
            // Today's date is formatted and parsed back with a day/month/year pattern to give the
            // default POA date at midnight.
            ddpPoaDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        void Actionfunction()
        {
            // Connects the action bar's refresh, print, Excel and info actions to this screen's
            // handlers; each callback returns true after its handler runs.
            btnBasic.RefreshFunc = () =>
            {
                btnBasic_RefreshClick();
                return true;
            };
            btnBasic.PrintFunc = () =>
            {
                btnbasic_Printclick();
                return true;
            };
            btnBasic.ExportToExcelFunc = () =>
            {
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Excel starts disabled because the grid has no rows yet, while refresh and print
            // start enabled.
            EnableDisableButtons(true, false, true);
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            // Each row gives the action name, its key, a description and, on the first row only,
            // the screen key in STr4.
            List<tbllds> doc = new List<tbllds>();
            doc.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "STOCKLIMITVIOLATION" });
            doc.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            doc.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            ShortcutKeyInfo.FillGrid(doc, true);
        }

        /// <summary>
        /// Enabledisable_contols
        /// </summary>
        /// <param name="lbReadonly"></param>
        void Enabledisablecontrols(bool lbReadonly)
        {
            // Filters are locked with true while a request or the print window is active and
            // unlocked with false afterwards. The NBFC selector ignores lbReadonly and follows
            // only the ignore checkbox, so it stays read-only while that box is checked.
            ccboFirm.IsReadOnly = lbReadonly;
            chkIgnorefirm.IsReadOnly = lbReadonly;
            ddpPoaDate.IsReadOnly = lbReadonly;
            leNBFCFirm.IsReadOnly = (bool)chkIgnorefirm.IsChecked ? true : false;
        }

        /// <summary>
        /// Enable Disable Buttons
        /// </summary>
        /// <param name="lbRefresh"></param>
        /// <param name="lbExcel"></param>
        /// <param name="lbPrint"></param>
        void EnableDisableButtons(bool lbRefresh, bool lbExcel, bool lbPrint)
        {
            // Each flag enables or disables one action-bar button; callers pass false for all
            // three while a request runs.
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.Excel, lbExcel);
            btnBasic.EnableButton(ButtonType.Print, lbPrint);
        }

        /// <summary>
        /// Filldetails
        /// </summary>
        void Filldetails()
        {
            try
            {
                // The ignore checkbox becomes 1 or 0 for the service; an unset state counts as 0.
                tnIgnorefirm = chkIgnorefirm.IsChecked == true ? 1 : 0;
                lcFirmfilter = ccboFirm.Text;
                // The firm selector's text is sent with semicolons turned into commas, e.g. "A;B"
                // becomes "A,B".
                lcFirmfilter = lcFirmfilter.Replace(";", ",");
                lcNBFCfirm = leNBFCFirm.DisplayText;
                IsLoading = true;
                // Helper.year4Dig is applied to the displayed date before it is parsed as
                // dd/MM/yyyy in en-GB culture; text that still does not match throws, and the
                // exception is logged by the catch below.
                tdPOAdate = DateTime.ParseExact(Helper.year4Dig(ddpPoaDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // A new client is created for each query, and the handler is attached before the
                // call so the reply cannot be missed; the handler then detaches itself. The last
                // two arguments are 0 and an empty string, where the preview request passes the
                // ascending flag and the order-by field from the print form.
                mObjList = ServiceFactory.CreateQuanevoDataClient();
                mObjList.getStockLimitViolationCompleted += new EventHandler<QueryDataProxy.getStockLimitViolationCompletedEventArgs>(mObjList_getStockLimitViolationCompleted);
                mObjList.getStockLimitViolationAsync(lcFirmfilter, tdPOAdate, tnIgnorefirm, lcNBFCfirm, 0, "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Firm Details
        /// </summary>
        void FillFirm()
        {
            try
            {
                // IsLoading is set here and cleared first thing in the completion handler.
                IsLoading = true;
                mObjList = ServiceFactory.CreateQuanevoDataClient();
                mObjList.getStocklimitMasterCompleted += new EventHandler<getStocklimitMasterCompletedEventArgs>(mObjList_GetFirmListCompleted);
                // The firm master request takes no argument; its reply carries the NBFC firm list
                // and then the main firm list.
                mObjList.getStocklimitMasterAsync(null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validate Control
        /// </summary>
        /// <returns></returns>
        string ValidateControl()
        {
            // Checks run in the order firm, date, NBFC firm, and each failure overwrites _Error,
            // so only the message of the last failing check is returned. For example, with an
            // empty firm and an empty date the user sees "Enter POA Date". The NBFC firm is
            // required only when the ignore box is unchecked, and an empty return string means the
            // inputs passed.
            _Error = string.Empty;
            try
            {
                if (string.IsNullOrWhiteSpace(ccboFirm.Text))
                {
                    _Error = "Select Main Firm";
                }
                if (string.IsNullOrWhiteSpace(ddpPoaDate.Text))
                {
                    _Error = "Enter POA Date ";
                }
                if (string.IsNullOrWhiteSpace(leNBFCFirm.Text) && chkIgnorefirm.IsChecked == false)
                {
                    _Error = "Select NBFC Firm ";
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            return _Error;
        }

        /// <summary>
        /// Grid Column Generation
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                // The six pipe-delimited strings are parallel: the Nth entry of each describes the
                // same column, and the header list has 19 entries, so any column change must edit
                // all six in step.
                lcFieldHeader = "Scrip Code|Scrip Name|Margin Benefit %|Paid up Capital (Total Shares)|Scrip Qty (To Deliver Stock)|Holding of PUC %|Shares in Beneficiary|Shares in Beneficiary as % of PUC|"
                               + "Shares in NBFC Beneficiary|Shares in NBFC Beneficiary as % of PUC|POA Stocks|Free POA Stocks|POA Stock % of PUC|"
                               + "Shares in Collateral|Shares in Collateral % of PUC|Shares in NBFC Collateral|Shares in NBFC Collateral % of PUC|Total Stocks|Total Stocks % of PUC";

                lnColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                lcDataType = "C|C|N4|N|N|N4|N|N4|N|N4|N|N4|N4|N|N4|N|N4|N|N4";

                // Field names are matched by position to the headers; for example, the twelfth
                // header, Free POA Stocks, shows nFreePoabvalue.
                lcFieldName = "ScripCode|Scripname|Marginbenefit|Paidupcapital|ScripQty|PercofholdPUCC|SharesinBen|PercofSharesinBen|SharesinNBFCBen|" +
                             "PercofSharesinNBFCBen|POAStock|nFreePoabvalue|PercPOAStock|SharesinCollateral|PercofCollat|NBFCCollatqty|PerofNBFCCollatqty|" +
                             "TotalStock|PercofTotalStock";

                // Every column is visible, and the summary string gives none of them a total.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                // The columns are generated on grConStockLimitvio; the remaining arguments are
                // left empty or false.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                          grConStockLimitvio, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checkbox for ignore EditvalueChanged
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void chkIgnorefirm_Editvaluechanged(object sender, EditValueChangedEventArgs e)
        {
            // Keeps the same rule as Enabledisablecontrols: while ignore is checked, the NBFC firm
            // selector cannot be edited.
            leNBFCFirm.IsReadOnly = (bool)e.NewValue ? true : false;
        }

        /// <summary>
        /// btnPrint_Printclick
        /// </summary>
        void btnbasic_Printclick()
        {
            try
            {
                // Print uses the same validation as refresh; on success the filters and all three
                // buttons are locked until the options window closes.
                lcstr = ValidateControl();
                if (string.IsNullOrWhiteSpace(lcstr))
                {
                    Enabledisablecontrols(true);
                    EnableDisableButtons(false, false, false);
                    // The ignore flag and NBFC firm are captured now because the OK handler and
                    // the report completion read these fields.
                    tnIgnorefirm = chkIgnorefirm.IsChecked == true ? 1 : 0;
                    lcNBFCfirm = leNBFCFirm.DisplayText;
                    loStockFileform = new StockLimitViolationFile();
                    // The focus call is queued on the dispatcher, so it runs after this method has
                    // shown the window below.
                    Dispatcher.BeginInvoke(() => { loStockFileform.cboOutPut.Focus(); });
                    loStockFileform.OkClickEvent += new EventHandler(loStockFileform_OkClickEvent);
                    // The window's action control is the form's own action bar, and the window
                    // opens at position 0,0 with a top-left animation.
                    dxZoom = new BaseDXWindow { _CurrActionControl = loStockFileform.btnBasic, Top = 0, Left = 0, KeepPosition = false, AnimationType = WindowAnimationType.FromTopLeft, Title = "Scrip Wise Exposure", Content = loStockFileform };
                    dxZoom.Closed += new EventHandler(dxZoom_Closed);
                    dxZoom.Show();
                }
                else MessageHelper.Show(lcstr);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// dxZoom_Closed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void dxZoom_Closed(object sender, EventArgs e)
        {
            // Runs whenever the options window closes: it drops the form, unlocks the filters and
            // re-enables refresh and print. Excel is enabled only if the grid has an items source,
            // e.g. after a refresh that bound rows.
            loStockFileform = null;
            dxZoom.Content = null;
            dxZoom.Close();
            Enabledisablecontrols(false);
            EnableDisableButtons(true, (grConStockLimitvio.ItemsSource == null ? false : true), true);
        }

        /// <summary>
        /// StockLimitViolationFile_OkClickEvent
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void loStockFileform_OkClickEvent(object sender, EventArgs e)
        {
            try
            {
                // The window is closed first, and all values are then read through sender, which
                // still refers to the form after loStockFileform has been cleared.
                dxZoom.Content = null;
                dxZoom.Close();
                lcPrintOption = ((StockLimitViolationFile)sender).cboOutPut.Text;
                tdPOAdate = DateTime.ParseExact(Helper.year4Dig(ddpPoaDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                tnChkAscendingorder = ((StockLimitViolationFile)sender).chkAscendingorder.IsChecked == true ? 1 : 0;
                lcOrderby = ((StockLimitViolationFile)sender).cbOrderby.Text;
                lcFilename = ((StockLimitViolationFile)sender).ctxtFilename.Text;
                tnCopies = (int)((StockLimitViolationFile)sender).nspnCopies.Value;
                tnTurnoverperc = Convert.ToDouble(((StockLimitViolationFile)sender).ntxtTurnoverper.Text);
                tnSelectedindex = ((StockLimitViolationFile)sender).tnOutputfileIndex;
                // An empty output choice sends nothing; the window has already been closed.
                if (!string.IsNullOrWhiteSpace(lcPrintOption))
                {

                    IsLoading = true;
                    Enabledisablecontrols(true);
                    // Only the exact text "Window Preview" goes to the report service, whose
                    // handler downloads a file and opens a report preview. Any other output goes
                    // to the query service, which returns a packed file for PrintFactory, with the
                    // output text upper-cased.
                    if (lcPrintOption.Equals("Window Preview"))
                    {
                        loReport = ServiceFactory.CreateMyReportsClient();
                        loReport.getStockLimitViolationCompleted += new EventHandler<ReportDataProxy.getStockLimitViolationCompletedEventArgs>(loReport_getStockLimitViolationCompleted);
                        loReport.getStockLimitViolationAsync(ccboFirm.DisplayText.Replace(";", ","), tdPOAdate, tnIgnorefirm, lcNBFCfirm, tnChkAscendingorder, lcOrderby);
                    }
                    else
                    {
                        mObjList = ServiceFactory.CreateQuanevoDataClient();
                        mObjList.getStockLimitVioDosFileCompleted += new EventHandler<getStockLimitVioDosFileCompletedEventArgs>(mObjList_getStockLimitVioDosFileCompleted);
                        // The final argument is the first 10 characters of the date editor's value
                        // string; with a day/month/year culture, for example, "21/03/2024
                        // 00:00:00" gives "21/03/2024".
                        mObjList.getStockLimitVioDosFileAsync(ccboFirm.DisplayText.Replace(";", ","), tdPOAdate, tnIgnorefirm, lcNBFCfirm, lcFilename, tnCopies, Convert.ToString(CurrentCompany.Telnofen), tnChkAscendingorder, lcOrderby, tnTurnoverperc, lcPrintOption.ToUpperInvariant(), ddpPoaDate.EditValue.ToString().Substring(0, 10));

                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// btnExcel_Exceldetails
        /// </summary>
        void btnBasic_ExcelClick()
        {
            try
            {
                // Export runs only when the grid currently shows rows; otherwise the user is told
                // there is nothing to export.
                if (grConStockLimitvio.VisibleRowCount > 0)
                {
                    // The usage record is sent without waiting for its reply, and its handler only
                    // detaches itself, so its outcome never affects the export.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Settlement Wise Details - Stock Limit Violation - Excel Click", 1718);
                    // The trailing pipe is part of the header text passed to the exporter.
                    strReoprtHeader = string.Format("NBFC Scrip Violation for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grConStockLimitvio, "NBFCScripViolation", "NBFC Scrip Violation",
                             strReoprtHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                    // A non-empty return string from the exporter is shown as the completion
                    // message; an empty one shows nothing.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Export Done", "");
                    }
                    Cursor = System.Windows.Input.Cursors.Arrow;
                }
                else MessageHelper.Show("No data to export");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// btnRefresh_RefreshClick
        /// </summary>
        void btnBasic_RefreshClick()
        {
            try
            {
                lcstr = ValidateControl();
                if (string.IsNullOrWhiteSpace(lcstr))
                {
                    // The grid is emptied before the new query so old rows are not shown against
                    // new filters.
                    grConStockLimitvio.ItemsSource = null;
                    Enabledisablecontrols(true);
                    EnableDisableButtons(false, false, false);
                    Filldetails();
                }
                else MessageHelper.Show(lcstr);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events

        /// <summary>
        /// LeNBFCFirm_PopupClosed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void leNBFCFirm_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Stores the chosen NBFC firm as soon as its popup closes.
            lcNBFCfirm = leNBFCFirm.DisplayText;
        }

        /// <summary>
        /// popup_Opened
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Popup_Opened(object sender, DevExpress.Xpf.Editors.OpenPopupEventArgs e)
        {
            // A read-only combo box closes its popup right away, so locked filters cannot be
            // changed through the dropdown.
            if ((sender as ComboBoxEdit).IsReadOnly)
                (sender as ComboBoxEdit).IsPopupOpen = false;
        }

        /// <summary>
        /// ComboBoxEdit_KeyDown
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ccboFirm_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the dropdown unless the box is read-only; Dispose detaches this handler
            // from both the firm and NBFC selectors.
            if (e.Key == Key.Space && !(sender as ComboBoxEdit).IsReadOnly)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        /// <summary>
        /// mOptionHistory_OptionHistoryCompleted
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Only detaches itself; the reply is not used.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// MainSettlementWindow_Closing for Activation
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void _Closing(object sender, CancelEventArgs e)
        {
            // Enables Excel and print, disables refresh and unlocks the filters.
            EnableDisableButtons(false, true, true);
            Enabledisablecontrols(false);
        }

        /// <summary>
        /// mObjList_getStockLimitVioDosFileCompleted
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mObjList_getStockLimitVioDosFileCompleted(object sender, getStockLimitVioDosFileCompletedEventArgs e)
        {
            try
            {
                // Controls and loading state are reset before the reply is checked, so they
                // recover even when the service returns an error.
                Enabledisablecontrols(false);
                IsLoading = false;
                mObjList.getStockLimitVioDosFileCompleted -= new EventHandler<getStockLimitVioDosFileCompletedEventArgs>(mObjList_getStockLimitVioDosFileCompleted);
                // The file is printed only when ErrorHandle accepts the reply; a null result then
                // means nothing matched the criteria.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.Result != null)
                    {
                        // tnSelectedindex, captured from the options form, is passed to
                        // PrintFactory with the zip name and stream.
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, tnSelectedindex, null, true);
                    }
                    else MessageHelper.Show("No Data in Selected Criteria");
                }
                // Excel is re-enabled only if the grid already holds data from an earlier refresh.
                EnableDisableButtons(true, (grConStockLimitvio.ItemsSource == null ? false : true), true);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// loReport_getStockLimitViolationCompleted
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void loReport_getStockLimitViolationCompleted(object sender, ReportDataProxy.getStockLimitViolationCompletedEventArgs e)
        {
            try
            {
                // Errors are shown directly here. The two lines after the catch run on both
                // success and a caught exception, so loading always ends and the buttons are
                // restored.
                loReport.getStockLimitViolationCompleted -= new EventHandler<ReportDataProxy.getStockLimitViolationCompletedEventArgs>(loReport_getStockLimitViolationCompleted);
                if (e.Error != null) MessageHelper.Show(e.Error);
                else
                {
                    // The reply names a file on the server. When the name is non-empty,
                    // loReport.DownloadFile is called directly and returns it, DeCompressor
                    // unpacks it, and the download folder's file named after result.ZipName with
                    // .txt changed to .zip (e.g. "r.txt" gives "r.zip") is moved to strFName.
                    // File.Move throws if that target already exists, and the exception ends in
                    // the catch below.
                    string strFName = e.Result.ZipName.ToString();
                    if (!string.IsNullOrWhiteSpace(strFName))
                    {

                        clsZipFile result;
                        result = loReport.DownloadFile(strFName);

                        if (result != null)
                        {
                            DeCompressor.UnZipFile(result, ".txt", false);
                            File.Move(bllBase.getDownloadPath() + result.ZipName.Replace(".txt", ".zip"),
                                             bllBase.getDownloadPath() + strFName);
                        }
                    }

                    string lcStr = CurrentUser.Userid + "," + CurrentUser.UserPassword + ",Preview," +
                       lcPrintOption.ToUpperInvariant() + "," + CurrentCompany.Telnofen + "," + tnCopies;
                    // Report parameters come from the company, the filter controls and the values
                    // captured from the options form. tcNBFCfirmnumber is "All" when NBFC firms
                    // are ignored, and the report is then handed to ReportModel with this control.
                    Web.Reports.StocklimitviolationReport report = new Web.Reports.StocklimitviolationReport();
                    report.Parameters["pcTelnofen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["lcAddress"].Value = CurrentCompany.address1;
                    report.Parameters["lcAddress2"].Value = CurrentCompany.address2;
                    report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["tcfirmnumber"].Value = ccboFirm.Text;
                    report.Parameters["tcNBFCfirmnumber"].Value = chkIgnorefirm.IsChecked == true ? "All" : lcNBFCfirm;
                    report.Parameters["tnAscendingorder"].Value = tnChkAscendingorder;
                    report.Parameters["tcOrderby"].Value = lcOrderby;
                    report.Parameters["tnTurnoverper"].Value = tnTurnoverperc;
                    report.Parameters["tnAllfirm"].Value = tnIgnorefirm;
                    // The date parameter uses the same first-10-characters slice of the editor's
                    // value as the print-file request.
                    report.Parameters["pdPoaDate"].Value = ddpPoaDate.EditValue.ToString().Substring(0, 10);
                    report.Parameters["pcZipFileName"].Value = strFName;
                    new ReportModel(report, this, null, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            // Runs after both the try block and the catch.
            IsLoading = false;
            EnableDisableButtons(true, (grConStockLimitvio.ItemsSource == null ? false : true), true);
        }

        /// <summary>
        /// mObjList_getStockLimitViolationCompleted
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mObjList_getStockLimitViolationCompleted(object sender, QueryDataProxy.getStockLimitViolationCompletedEventArgs e)
        {
            try
            {
                // All buttons, including Excel, are enabled before the reply is checked; the Excel
                // click still checks the grid's row count before exporting.
                mObjList.getStockLimitViolationCompleted -= new EventHandler<QueryDataProxy.getStockLimitViolationCompletedEventArgs>(mObjList_getStockLimitViolationCompleted);

                EnableDisableButtons(true, true, true);
                Enabledisablecontrols(false);
                IsLoading = false;
                mStocklimitviolation = null;

                // Rows are bound only when ErrorHandle accepts the reply and Execute unpacks it
                // into the list; otherwise the grid stays empty, as refresh cleared it.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute<List<getStocklLimitViolation>>(e.Result, out mStocklimitviolation))
                {
                    grConStockLimitvio.ItemsSource = mStocklimitviolation;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // Repeats the state reset in case the exception came before those lines ran.
                IsLoading = false;
                Enabledisablecontrols(false);
            }
        }

        /// <summary>
        /// mObjList_GetFirmListCompleted
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mObjList_GetFirmListCompleted(object sender, getStocklimitMasterCompletedEventArgs e)
        {
            // Loading is cleared before anything else, so it ends even if unpacking fails.
            IsLoading = false;
            try
            {
                mObjList.getStocklimitMasterCompleted -= new EventHandler<getStocklimitMasterCompletedEventArgs>(mObjList_GetFirmListCompleted);
                int index = 0;

                mContainer = null;
                // The container must hold at least two lists, the NBFC firms at index 0 and the
                // main firms at index 1; with fewer, the indexing throws and the exception is
                // logged.
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer))
                {
                    mNBFCFirmdetails = new List<GetFirmMaster>();
                    mFirmdetails = new List<GetFirmMaster>();

                    mNBFCFirmdetails = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[0].ListItem, "");
                    leNBFCFirm.ItemsSource = mNBFCFirmdetails;
                    leNBFCFirm.ValueMember = "CUSERFIRMCODE";
                    leNBFCFirm.DisplayMember = "CUSERFIRMCODE";
                    // The first NBFC firm is preselected, and its text becomes the default NBFC
                    // filter.
                    leNBFCFirm.SelectedIndex = 0;
                    lcNBFCfirm = leNBFCFirm.Text;

                    mFirmdetails = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[1].ListItem, "");

                    // Flags the company's own firm and remembers its index. If several entries
                    // match, the last one wins; if none match, index stays 0 and the first firm is
                    // selected.
                    for (int i = 0; i <= mFirmdetails.Count - 1; i++)
                    {
                        if (mFirmdetails[i].CUSERFIRMCODE == CurrentCompany.Firmnumber)
                        {
                            mFirmdetails[i].NSelect = true;
                            index = i;
                        }
                    }

                    ccboFirm.ItemsSource = mFirmdetails;
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    ccboFirm.SelectedIndex = index;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Dispose
        /// </summary>
        public void Dispose()
        {
            // Each service client is aborted and its completion handlers are detached before the
            // reference is dropped.
            if (mObjList != null)
            {
                mObjList.Abort();
                mObjList.getStockLimitVioDosFileCompleted -= new EventHandler<getStockLimitVioDosFileCompletedEventArgs>(mObjList_getStockLimitVioDosFileCompleted);
                mObjList.getStockLimitViolationCompleted -= new EventHandler<QueryDataProxy.getStockLimitViolationCompletedEventArgs>(mObjList_getStockLimitViolationCompleted);
                mObjList.getStocklimitMasterCompleted -= new EventHandler<getStocklimitMasterCompletedEventArgs>(mObjList_GetFirmListCompleted);
                mObjList = null;
            }
            if (loReport != null)
            {
                loReport.Abort();
                loReport.getStockLimitViolationCompleted -= new EventHandler<ReportDataProxy.getStockLimitViolationCompletedEventArgs>(loReport_getStockLimitViolationCompleted);
                loReport = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // Handlers attached to the input controls are removed before the controls themselves
            // are released below.
            chkIgnorefirm.EditValueChanged -= new EditValueChangedEventHandler(chkIgnorefirm_Editvaluechanged);
            ccboFirm.KeyDown -= new KeyEventHandler(ccboFirm_KeyDown);
            leNBFCFirm.KeyDown -= new KeyEventHandler(ccboFirm_KeyDown);
            leNBFCFirm.PopupClosed -= new ClosePopupEventHandler(leNBFCFirm_PopupClosed);
            // Bound lists are emptied, and cached lists and strings are set to null.
            grConStockLimitvio.ItemsSource = null;
            leNBFCFirm.ItemsSource = null;
            ccboFirm.ItemsSource = null;
            mNBFCFirmdetails = null;
            mFirmdetails = null;
            loStockFileform = null;
            mList = null; mStocklimitviolation = null;
            mContainer = null;
            lcNBFCfirm = null;
            lcFirmfilter = null;
            lcExcelfilepath = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcOrderby = null;
            lcFilename = null;
            lcNBFCfirm = null;
            lcFirmfilter = null;
            lcExcelfilepath = null;
            lcxmlfilename = null;
            lcPrintOption = null;
            _Error = null;
            lcstr = null;
            strReoprtHeader = null;
            lcStr = null;
            dxZoom = null;

            mObjList = null;
            _CurrActionControl = null;
            // Named controls are released last, because the lines above still use them to detach
            // handlers and clear items; this order must be kept.
            LayoutStockLimitVio = null;
            lblFirm = null;
            ccboFirm = null;
            chkIgnorefirm = null;
            leNBFCFirm = null;
            ddpPoaDate = null;
            btnBasic = null;
            layoutGroup1 = null;
            prgrBar = null;
            grConStockLimitvio = null;
            grVwStockLimitvio = null;
        }
        #endregion
    }
}
