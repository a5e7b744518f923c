/*
 * Maintains per-exchange transaction charge slabs. Each exchange has rows of start trade count,
 * end trade count and charge, edited in a grid where each new row starts one past the previous
 * row's end, and the list is closed by a row ending at MAXLIMITRS. The constructor clears the
 * screen, requests the exchange list and the first record asynchronously, then wires the crud
 * toolbar, whose delegates set CurrCRUDState before calling the matching handler. Add and Edit
 * switch the grid to edit mode and attach right-click items; Save and Delete send rows with the
 * state's first letter and reload on success. Browse, Excel and Print start further service calls
 * whose completion handlers fill a SearchBox grid, export it, or route a report to preview,
 * printer or file. Every request creates a new client in mClient, and paging goes through myPager
 * to FetchingRecord.
 */
using FenraTo.Common;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DE = TalteTra;

namespace FenraTo.Master.FirmIncorporation
{
    public partial class BSETransactionChgs : BaseControl, IBaseControl
    {
        #region SetUserControls

        /// <summary>
        /// Option dialog window for printing; created in btnPrnt_Click and set back to null by its
        /// Closed handler and by Dispose.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Print settings; replaced by the sender of the dialog's OK event, then read by
        /// Function_chkCriteria.
        /// </summary>
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Slab rows bound to GrConOpWrBrok. ClearControls resets it to one starter row, and
        /// loading a record replaces it with a new collection built from the second result list, so
        /// an older reference no longer drives the grid.
        /// </summary>
        ObservableCollection<getBSETransDtls> loBrowse22 = new ObservableCollection<getBSETransDtls>();
        /// <summary>
        /// Replaced by each browse, Excel export and GenerateBrowseWindow; completion handlers
        /// write into whichever box the field holds when they run.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Option control hosted in dxWindow; its OK event leads to Function_chkCriteria, and its
        /// two brokerage combos supply the preview filter string.
        /// </summary>
        BillPrintOption usrReportOptionWriterBrokerage = null;
        #endregion SetUserControls

        #region LocalVariable

        /// <summary>
        /// End value that marks the final slab: a row ending here stops further rows being added,
        /// and ValidateControls requires the last row to end at it. Dispose sets it to zero.
        /// </summary>
        double MAXLIMITRS = 9999999999;
        /// <summary>
        /// ln_RecNo follows the pager position and is reset to 1 on Cancel.
        /// </summary>
        private int? ln_RecNo = 1, CurrentRecordNumber = 1;
        /// <summary>
        /// Record count taken from the service's vCount and passed to the pager when a "Normal"
        /// load completes.
        /// </summary>
        private int ln_MaxRecNo = 0;
        private string lcFirmumber = string.Empty, lcFinancialYear = "", lcBrokdetail = string.Empty, lcBrokCode = string.Empty;
        private double lnMaxBrokAllowed;
        private bool llNewRow = false;
        /// <summary>
        /// Header rows of the last load or search; item 0 becomes the layout's DataContext, and
        /// FillRecords reuses the list for Browse or Excel when it holds more than one item.
        /// </summary>
        public List<getBSETransDtls> loBSETranChgs;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Print", "Excel", "Find" or "Browse", set by the
        /// crud delegates. The grid row handlers act only in "Inserted" or "Updated", and Save and
        /// Delete send the first letter as the operation, e.g. "Updated" gives "U".
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Reassigned to a fresh client by each request; handlers that detach themselves refer to
        /// this field, so they act on whichever client was created last.
        /// </summary>
        private MasterServiceClient mClient = null;
        MyServiceClient mDos = null;

        #endregion LocalVariable

        #region RightMouseButtonMenu
        /// <summary>
        /// Right-click grid items; added by Add and Edit and removed by Cancel.
        /// </summary>
        private BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        private BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };

        #endregion RightMouseButtonMenu

        /// <summary>
        /// Role list from the last view result, applied to the crud toolbar buttons.
        /// </summary>
        List<string> RolesDet = new List<string>();
        /// <summary>
        /// Exchanges from the basic-details call, used as the exchange combo's items.
        /// </summary>
        public List<ExchangeMaster> lstExchange;

        #region BSetransactionchgs

        public BSETransactionChgs()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            ShortCutBind();
            // ClearControls needs the grid and combo that InitializeComponent creates; the two
            // requests that follow only complete later through their handlers.
            ClearControls();
            EnableDisableControls(true);
            GetBasicDetails();
            FillRecords("Normal", false, "");
            // Marks the exchange combo as required through MyControlManager.
            MyControlManager.SetIsRequired(ccboExchange, true);
            CrudAction();
            
        }

        #region Forms event
        /// <summary>
        /// Most delegates set CurrCRUDState before calling their handler, because those handlers
        /// and the later Save read it. Save sets no state, so it reuses what Add or Edit left. Each
        /// delegate returns true except Validate, which returns ValidateControls' result.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = ccboExchange;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            crud.ValidateFunc = () =>
            {
                return ValidateControls();
            };
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                btnPrnt_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                CurrCRUDState = "Excel";
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                CurrCRUDState = ("Find");
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                CurrCRUDState = ("Browse");
                btnBrws_Click(null, null);
                return true;
            };

            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // Cancel leaves edit mode: removes both menu items, reloads the first record as
            // "Normal", returns to browse mode and moves the pager back to record 1.
            crud.CancelFunc = () =>
            {
                grVwOpWrBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwOpWrBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal", false, "");
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
            };
        }

        /// <summary>
        /// Sets ShowShortcutKeyInfo, the flag for the shortcut list that ShortCutBind fills.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Requests the exchange list; IsLoading stays set until the completion handler below runs.
        /// </summary>
        private void GetBasicDetails()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBSETranBasicDtlsCompleted += new EventHandler<getBSETranBasicDtlsCompletedEventArgs>(mClient_getBSETranBasicDtlsCompleted);
            mClient.getBSETranBasicDtlsAsync(null);
        }

        void mClient_getBSETranBasicDtlsCompleted(object sender, getBSETranBasicDtlsCompletedEventArgs e)
        {
            IsLoading = false;
            // The handler detaches itself so a later call on the same client does not run it
            // twice.
            mClient.getBSETranBasicDtlsCompleted -= new EventHandler<getBSETranBasicDtlsCompletedEventArgs>(mClient_getBSETranBasicDtlsCompleted);
            List<ListContainer> loListCont = null;
            // Both checks must pass, an error-free call and a result that unpacks into containers;
            // otherwise the combo keeps its previous items.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loListCont))
            {
                lstExchange = DeCompressor.Execute<List<ExchangeMaster>>(loListCont[0].ListItem);
                ccboExchange.ItemsSource = lstExchange;
            }
        }

        /// <summary>
        /// Loads the record double-clicked in the browse grid: reads its hidden OOWNCODE cell and
        /// requests that exchange in "Search" mode, then shows header and slab rows the way the
        /// Search branch of mClient_getBSETranBasicDtlsViewCompleted does.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Switches back to the first tab so the loaded record is visible.
            TabControl.SelectedIndex = 0;

            string lcExchange = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "OOWNCODE"));

            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBSETranBasicDtlsViewCompleted += (src, e) =>
            {
                List<ListContainer> loListCont = null;

                mSearchBox.GridControl.ShowLoadingPanel = false;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loListCont))
                {
                    loBSETranChgs = DeCompressor.Execute<List<getBSETransDtls>>(loListCont[0].ListItem);
                    // With no rows returned the screen keeps its current record and grid.
                    if (loBSETranChgs.Count > 0)
                    {
                        LayoutRoot.DataContext = loBSETranChgs[0];
                        // The second container holds the slab rows; the first holds the header
                        // rows.
                        List<getBSETransDtls> loList = DeCompressor.Execute<List<getBSETransDtls>>(loListCont[1].ListItem);
                        ObservableCollection<getBSETransDtls> loObservList = new ObservableCollection<getBSETransDtls>(loList);
                        loBrowse22 = loObservList;
                        GrConOpWrBrok.ItemsSource = loBrowse22;
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            // An empty code sends no request, so the handler above never runs and the loading
            // state is left as it was.
            if (lcExchange != string.Empty)
            {
                mClient.getBSETranBasicDtlsViewAsync(null, false, true, lcExchange, "Search");
            }
        }

        /// <summary>
        /// Copies the current company's firm number and financial year when the control loads.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        #endregion Forms event

        #region ControlFunction

        /// <summary>
        /// Resets the grid to one starter row with start 1, end 0 and charge 0, and puts the
        /// current column on NENDTRADES so entry begins at the end value. Errors are shown in a
        /// message naming this method.
        /// </summary>
        public void ClearControls()
        {
            try
            {

                ccboExchange.SelectedIndex = 0;
                // ItemsSource is cleared before the list is reset and set again afterwards, so the
                // grid is bound anew to the reset list.
                GrConOpWrBrok.ItemsSource = null;
                loBrowse22.Clear();
                loBrowse22.Add(new getBSETransDtls() { NSTARTTRADES = 1, NENDTRADES = 0, NCHARGEINRS = 0 });
                GrConOpWrBrok.ItemsSource = loBrowse22;
                GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion ControlFunction

        #region ToolBarnFunctionality

        /// <summary>
        /// Each call adds the menu items again; Cancel removes only the menu items. The handlers
        /// are detached first, so repeated Add or Edit attaches them only once.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            addRowItem.ItemClick += addRowItem_ItemClick;
            deleteRowItem.ItemClick += deleteRowItem_ItemClick;
            grVwOpWrBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwOpWrBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            ccboExchange.Focus();
        }

        /// <summary>
        /// Edit keeps the loaded rows, unlike Add, which clears them; the exchange combo is then
        /// locked so the exchange being edited stays the one saved.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // With no loaded record it shows a message, calls CommitTransaction on the crud
            // control and stays in the current mode.
            if (LayoutRoot.DataContext == null)
            {

                ErrorWindow.Result War = MessageHelper.Show("No Detail Found for Editing.", "No Data");
                crud.CommitTransaction();
                ccboExchange.Focus();
                return;
            }
            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            addRowItem.ItemClick += addRowItem_ItemClick;
            deleteRowItem.ItemClick += deleteRowItem_ItemClick;
            grVwOpWrBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwOpWrBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            myPager.IsEnabled = false;
            EnableDisableControls(false);
            ccboExchange.IsReadOnly = true;
        }

        /// <summary>
        /// Deletes the exchange shown in the combo: the service gets one placeholder row carrying
        /// the exchange code, the state's first letter "D" and the code again.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            ErrorWindow.Result War;
            if (LayoutRoot.DataContext == null)
            {
                War = MessageHelper.Show("No Detail Found for Deletion", "No Data");
                crud.CommitTransaction();
                ccboExchange.Focus();
                return;
            }
            string lcExchange = ccboExchange.Text;
            List<getBSETransDtls> lstgetBSETransDtls = new List<getBSETransDtls>();
            lstgetBSETransDtls.Add(new getBSETransDtls() { CEXCHANGECODE = lcExchange, OOWNCODE = lcExchange, NSTARTTRADES = 1, NENDTRADES = 1, NCHARGEINRS = 0 });
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBSETranBasicDtlsCrudCompleted += (src, s) =>
            {
                if (s.Error != null)
                {
                    MessageHelper.Show(s.Error);
                }
                else
                {
                    // A result starting with "99" is handled as success and reloads the first
                    // record; any other result has its first three characters dropped and the rest
                    // shown. An empty result shows nothing.
                    if (!string.IsNullOrWhiteSpace(s.Result))
                    {
                        if (s.Result.Substring(0, 2) == "99")
                        {
                            MessageHelper.Show("Record " + CurrCRUDState + " Successfully", Convert.ToString(CurrCRUDState));
                            ClearControls();
                            FillRecords("Normal", false, "");
                            EnableDisableControls(true);
                            ccboExchange.Focus();
                        }
                        else
                        {
                            MessageHelper.Show(s.Result.Substring(3));
                        }
                    }
                    // CancelTransaction runs whenever the call had no error, after the success or
                    // failure message.
                    crud.CancelTransaction();
                }
            };
            mClient.getBSETranBasicDtlsCrudAsync(lstgetBSETransDtls, CurrCRUDState.Substring(0, 1), lcExchange);
        }

        /// <summary>
        /// Find needs a loaded record. It returns to browse mode but unlocks the exchange combo, so
        /// picking an exchange and closing its popup runs the search in ccboExchange_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            ErrorWindow.Result War;
            if (LayoutRoot.DataContext == null)
            {
                War = MessageHelper.Show("No Detail Found", "No Data");
                crud.CommitTransaction();
                // Focus is queued through the dispatcher, so it runs after the current handler
                // returns.
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    ccboExchange.Focus();
                }));
                return;
            }
            EnableDisableControls(true);
            ccboExchange.IsReadOnly = false;
            this.Dispatcher.BeginInvoke(new Action(() =>
              {
                  ccboExchange.Focus();
              }));
        }

        /// <summary>
        /// Builds and opens a SearchBox with a loading panel, then starts the browse request whose
        /// completion fills its grid.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result War = MessageHelper.Show("No Detail Found", "No Data");
                crud.CommitTransaction();
                ccboExchange.Focus();
                return;
            }
            IsLoading = true;
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            // GenerateBrowseWindow creates another SearchBox in mSearchBox, so the box opened
            // below is the one it configures.
            GenerateBrowseWindow("Browse");
            mSearchBox.Open();
            mSearchBox.GridControl.ShowLoadingPanel = true;
            BrowseRecords("Browse");
        }
       
        /// <summary>
        /// Builds one row per visible grid row, each tagged with the combo text as both exchange
        /// code and OOWNCODE, and sends them with the first letter of CurrCRUDState as the
        /// operation. The cells must hold double values, because the unboxing casts throw on null
        /// or any other type.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            string lcExchange;
            lcExchange = ccboExchange.Text;
            List<getBSETransDtls> lstgetBSETransDtls = new List<getBSETransDtls>();
            // Example: visible rows 1–100, 101–500 and 501–9999999999 become three rows sent in
            // the same order.
            for (int i = 0; i <= GrConOpWrBrok.VisibleRowCount - 1; i++)
            {
                double lnStartTrades = (double)GrConOpWrBrok.GetCellValue(i, "NSTARTTRADES");
                double lnEndTrades = (double)GrConOpWrBrok.GetCellValue(i, "NENDTRADES");
                double lnChargeinRS = (double)GrConOpWrBrok.GetCellValue(i, "NCHARGEINRS");
                lstgetBSETransDtls.Add(new getBSETransDtls() { CEXCHANGECODE = lcExchange, OOWNCODE = lcExchange, NSTARTTRADES = lnStartTrades, NENDTRADES = lnEndTrades, NCHARGEINRS = lnChargeinRS });
            }

            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBSETranBasicDtlsCrudCompleted += (src, s) =>
            {
                IsLoading = false;
                if (s.Error != null)
                {
                    MessageHelper.Show(s.Error);
                }
                else
                {
                    if (!string.IsNullOrWhiteSpace(s.Result))
                    {
                        // On success the saved exchange is reloaded by a "Search", so the screen
                        // shows what the service now holds. On failure the transaction is
                        // cancelled and the text after the first three characters is shown.
                        if (s.Result.Substring(0, 2) == "99")
                        {
                            MessageHelper.Show("Record " + CurrCRUDState + " Successfully", Convert.ToString(CurrCRUDState));
                            ClearControls();
                            FillRecords("Search", true, lcExchange);
                            EnableDisableControls(true);
                            myPager.IsEnabled = true;
                            ccboExchange.Focus();
                        }
                        else
                        {
                            crud.CancelTransaction();
                            MessageHelper.Show(s.Result.Substring(3));
                        }
                    }
                }
 
            };
            mClient.getBSETranBasicDtlsCrudAsync(lstgetBSETransDtls, CurrCRUDState.Substring(0, 1), lcExchange);


        }
       
        /// <summary>
        /// Opens the report option dialog limited to brokerage code ranges. The window is shown
        /// only once the brokerage codes load; if that call fails, the dialog never appears.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            bool llAlpha = true;
            bool llClient = false;

            usrReportOptionWriterBrokerage = new BillPrintOption(" ");
            usrReportOptionWriterBrokerage.Loaded += (Src, ex) =>
            {
                // The output list leaves out PDF export and email.
                usrReportOptionWriterBrokerage.ccboOutput.ItemsSource = (usrReportOptionWriterBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };
            usrReportOptionWriterBrokerage.OkClickEvent += new System.EventHandler(usrReportOptionWriterBrokerage_OkClickEvent);
            dxWindow = new BaseDXWindow() { Top = 0, Left = 0, KeepPosition = false, AnimationType = WindowAnimationType.Fade, Title = "Option Writer Brokerage Master Report", Content = usrReportOptionWriterBrokerage, _CurrActionControl = usrReportOptionWriterBrokerage.navPrintOk };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
        
            // Default output index and file name for the dialog.
            usrReportOptionWriterBrokerage.ccboOutput.SelectedIndex = 2;
            usrReportOptionWriterBrokerage.ctxtFilename.Text = "BSETCHGS";

            // Shows the brokerage A/B range and the "entire" check; the lines further down hide
            // the client, alpha, account, UDS and company selections.
            usrReportOptionWriterBrokerage.lytGrpClient.Visibility = System.Windows.Visibility.Visible;
            usrReportOptionWriterBrokerage.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
            usrReportOptionWriterBrokerage.lytItemEntAcc.Visibility = System.Windows.Visibility.Visible;
            usrReportOptionWriterBrokerage.lytItemEntAcc.Label = " Entire Exchange Code";
            usrReportOptionWriterBrokerage.lytitmBrokageA.Visibility = System.Windows.Visibility.Visible;
            usrReportOptionWriterBrokerage.lytitmBrokageB.Visibility = System.Windows.Visibility.Visible;
            usrReportOptionWriterBrokerage.cboBrokA.Visibility = System.Windows.Visibility.Visible;
            usrReportOptionWriterBrokerage.cboBrokB.Visibility = System.Windows.Visibility.Visible;


            usrReportOptionWriterBrokerage.lytItemClientAlpha.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAlphaFrom.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAlphaTo.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.layoutItem12.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytClientRange.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytClientUds.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.ctxtUdsSel.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAccountFrom.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytAccountTo.Visibility = System.Windows.Visibility.Collapsed;
            usrReportOptionWriterBrokerage.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetOptionWriterBrokerageViewCompleted += (src, ex) =>
            {
                List<ListContainer> validateDialCodeContainer = null;
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out validateDialCodeContainer))
                {
                   
                     // Each combo gets its own list from a separate Execute call on the same
                     // container. BROKCODE is both value and display, and both combos start at
                     // their first code.
                     usrReportOptionWriterBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetOptionWriterBrokerage>>(validateDialCodeContainer[0].ListItem);
                     usrReportOptionWriterBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetOptionWriterBrokerage>>(validateDialCodeContainer[0].ListItem);
                     usrReportOptionWriterBrokerage.cboBrokA.ValueMember = "BROKCODE";
                     usrReportOptionWriterBrokerage.cboBrokA.DisplayMember = "BROKCODE";
                     usrReportOptionWriterBrokerage.cboBrokB.ValueMember = "BROKCODE";
                     usrReportOptionWriterBrokerage.cboBrokB.DisplayMember = "BROKCODE";
                     usrReportOptionWriterBrokerage.cboBrokA.SelectedIndex = 0;
                     usrReportOptionWriterBrokerage.cboBrokB.SelectedIndex = 0;
                    dxWindow.ShowDialog();
                }
            };
            mClient.GetOptionWriterBrokerageViewAsync(null, llAlpha, llClient, "");
        }

        /// <summary>
        /// Focuses the output combo through DelayedExecute rather than at once.
        /// </summary>
        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrReportOptionWriterBrokerage.ccboOutput.Focus();
            });
        }

        /// <summary>
        /// Dropping the reference lets a later print build a new window.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// OK from the print dialog. With "entire" unchecked, both brokerage codes are required,
        /// and the dialog stays open if either is blank. Otherwise the dialog closes, OutputIndex
        /// becomes PrintOption and the report request is sent.
        /// </summary>
        private void usrReportOptionWriterBrokerage_OkClickEvent(object sender, EventArgs e)
        {
            string lcBrok = string.Empty;
            string lcOppBrok = string.Empty;
            string mcCriteria = string.Empty;  
            if (usrReportOptionWriterBrokerage.chkEntAcc.IsChecked == false)
            {
                if (usrReportOptionWriterBrokerage.cboBrokA.Text.Trim() == string.Empty || usrReportOptionWriterBrokerage.cboBrokB.Text.Trim() == string.Empty)
                {
                    MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
                    return;
                }
            }
            _PrintOptionsSC = (PrintOptionsSC)sender;

            // Content is cleared before Close, detaching the option control from the window; Close
            // then raises dxBillPrint_Closed, which sets dxWindow to null.
            dxWindow.Content = null;
            dxWindow.Close();
            // Mapping: 0 "Printer", 1 "File", 2 "Window Preview", 3 "Dos Preview", anything else
            // "". The string is passed as the request's user state and picks the completion
            // branch.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex
                == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview"
                : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

            if (_PrintOptionsSC.PrintOption != null)
            {
                Function_chkCriteria();
            }
            else
                MessageHelper.Show("Output Type not Selected");
        }

        /// <summary>
        /// Sends the report request. lcOption stays empty unless the options are not in alpha
        /// order, in which case it is "from|to" from the alpha selection.
        /// </summary>
        public void Function_chkCriteria()
        {
            IsLoading = true;
            string lcOption = string.Empty;

            if (!_PrintOptionsSC.IsReportOrderAlpha)
                lcOption = _PrintOptionsSC.AlphaSelFrom + "|" + _PrintOptionsSC.AlphaSelTo;
            


            // Copies apply only to Printer and File; e.g. OutputIndex 1 with NoofCopies "3" gives
            // 3, while index 2 or 3 gives 1.
            int Copies = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
         
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosOptionWriterBrokerageCompleted += new EventHandler<FenraTo.ReportDataProxy.GetDosOptionWriterBrokerageCompletedEventArgs>(mDos_GetDosOptionWriterBrokerageCompleted);
           
            
           // The last argument, PrintOption, comes back as e.UserState in the completion handler.
           mDos.GetDosOptionWriterBrokerageAsync(lcOption, _PrintOptionsSC.cFileName, Copies,
                _PrintOptionsSC.OutputIndex, "", "", _PrintOptionsSC.PrintOption);
        }

      
        /// <summary>
        /// Unsubscribes first so each result is handled once. "Window Preview" opens the named
        /// report in a preview with firm phone, financial year and filter parameters. "Dos
        /// Preview", "File" and "Printer" pass the returned zip to PrintFactory when there is no
        /// error.
        /// </summary>
        void mDos_GetDosOptionWriterBrokerageCompleted(object sender, FenraTo.ReportDataProxy.GetDosOptionWriterBrokerageCompletedEventArgs e)
        {
            mDos.GetDosOptionWriterBrokerageCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosOptionWriterBrokerageCompletedEventArgs>(mDos_GetDosOptionWriterBrokerageCompleted);
            IsLoading = false;
            if (e.UserState.Equals("Window Preview"))
            {
                string lccriteriastring = string.Empty;
                // The filter is empty when "entire" is checked; otherwise it is "A|B" from the two
                // brokerage combos, e.g. codes X1 and X9 give "X1|X9".
                if (usrReportOptionWriterBrokerage.chkEntAcc.IsChecked == false)
                {
                    lccriteriastring = usrReportOptionWriterBrokerage.cboBrokA.Text + "|" + usrReportOptionWriterBrokerage.cboBrokB.Text;
                }

                ReportPreviewModel model = new ReportPreviewModel()
                {
                    ReportName = "LDMain.Web.Reports.OptionWriterBrokerageReport",
                    ServiceClientFactory = ReportServiceFactory.Instance,
                };
                // Each parameter is filled and hidden, so the preview does not ask the user for
                // it.
                model.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                model.Parameters["pcTelnoFen"].Visible = false;
                model.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                model.Parameters["lcFinancialYear"].Visible = false;
                model.Parameters["lcFilterString"].Visible = false;
                model.Parameters["lcFilterString"].Value = lccriteriastring;
                ReportProgressBar.ShowReport(model, this);
            }
            else
            {
                if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        // File maps to destination 2, Printer to 1 and Dos Preview to 4.
                        int PrintDestination = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintDestination, null, true);//true - for BugId#24818
                    }
                }
            }
        }
     
        /// <summary>
        /// Builds the document from the model and shows it in a new tab.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            DocumentPreview rpt = new DocumentPreview();
            rpt.Model = model;
            model.CreateDocument();
            AddTabItem(rpt, string.Format("Option Writer Brokerage Master Report"));
        }

        /// <summary>
        /// Configures a fresh SearchBox with five columns. The arrays are parallel, so the i-th
        /// entry of each describes the same column. OOWNCODE is hidden but read by the double-click
        /// handler. The argument is not used.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            mSearchBox.SetTitle("Browse BSE Transaction Charges Master");
            mSearchBox.SetFieldHeader(new string[] { "Exchange", "Start Trades", "End Trades", "Charges in Rs.", "Oowncode" });
            mSearchBox.SetColumnWidth(new string[] { "80", "120", "120", "120", "180" });
            // Type codes per column, parallel to the headers above.
            mSearchBox.SetDataType(new string[] { "C", "N", "N", "N2", "C"});
            mSearchBox.SetFieldName(new string[] { "CEXCHANGECODE", "NSTARTTRADES", "NENDTRADES", "NCHARGEINRS", "OOWNCODE"});
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "N" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N" });
        }

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

      
                
        /// <summary>
        /// Starts the Excel path: a fresh SearchBox is opened and filled by BrowseRecords("Excel"),
        /// whose completion exports its grid. Errors go to the error log instead of a message.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new SearchBox();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open();
                    BrowseRecords("Excel");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// tcCalledFor is sent both as a parameter and as the user state, so the completion handler
        /// knows whether to show a tab or export.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBSETranBasicDtlsBrowseCompleted += new EventHandler<getBSETranBasicDtlsBrowseCompletedEventArgs>(mClient_getBSETranBasicDtlsBrowseCompleted);
                mClient.getBSETranBasicDtlsBrowseAsync("", "", tcCalledFor, "", tcCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the open SearchBox with browse rows. "Browse" makes its third column editable,
        /// sets a report code and adds the grid as a tab. "Excel" clears any filter and exports
        /// every row under a financial-year header. On error or an unreadable result nothing
        /// changes and IsLoading stays set.
        /// </summary>
        void mClient_getBSETranBasicDtlsBrowseCompleted(object sender, getBSETranBasicDtlsBrowseCompletedEventArgs e)
        {
            mClient.getBSETranBasicDtlsBrowseCompleted -= new EventHandler<getBSETranBasicDtlsBrowseCompletedEventArgs>(mClient_getBSETranBasicDtlsBrowseCompleted);

            List<ListContainer> validateVLFEKDUserControlContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out validateVLFEKDUserControlContainer))
            {
                List<getBSETransDtlsBrowse> lstgetBrowseDtls = DeCompressor.Execute<List<getBSETransDtlsBrowse>>(validateVLFEKDUserControlContainer[0].ListItem);
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = lstgetBrowseDtls;
                // Clears only the local reference; the grid keeps the list.
                lstgetBrowseDtls = null;
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    mSearchBox.GridView.ReportCode = "743";
                    // A tab with the same title is not added a second time.
                    if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                        AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.FilterString = string.Empty;
                    string tcHeaderString = "BSE Transaction Charges For F.Y." + CurrentCompany.FinancialYear;
                    string tcFontName = "CEXCHANGECODE|";
                    string tcFontColor = "Cyan|Yellow|";
                    // The returned text, when not blank, is shown as an Excel message.
                    string tcMsg = DE.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "BSETransactionCharges", "BSETransactionCharges", tcHeaderString, CurrentCompany.Telnofen, tcFontName, tcFontColor, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(tcMsg))
                        MessageHelper.Show(tcMsg, "Excel");
                }

            }
        }

        #endregion ToolBarnFunctionality

        #region OtherFunctionality

        /// <summary>
        /// Handles Tab in the slab grid during Add or Edit and does nothing while a cell has a
        /// validation error. Tab in the last cell of the last row appends a row unless that row
        /// already ends at MAXLIMITRS. Tab on any other row commits the end value and carries it
        /// into the next row's start.
        /// </summary>
        private void GrConOpWrBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;
            double lnStartSlab;
            double lnEndSlab;
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null)
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    lnStartSlab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES");
                    lnEndSlab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NENDTRADES");
                    // Example: a last row 101–500 and Tab in its last cell add a row starting at
                    // 501; a last row ending at 9999999999 adds nothing.
                    if (lnEndSlab != MAXLIMITRS)
                    {
                        CreateRow();
                        view.MoveLastRow();
                        grid.CurrentColumn = grid.Columns[0];
                    }
                }
            }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null)
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {

                    GrConOpWrBrok.View.CommitEditing();
                    lnStartSlab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES");
                    lnEndSlab = 0;
                    if (e.KeyEventArgs.Key == Key.Enter || e.KeyEventArgs.Key == Key.Tab)
                    {
                        lnEndSlab = Double.Parse(GrConOpWrBrok.GetFocusedRowCellValue("NENDTRADES").ToString());
                        // Entering MAXLIMITRS above the last row closes the list there, and every
                        // row after the focused one is removed. Example: rows 1–100, 101–500 and
                        // 501–900 with row 0's end changed to 9999999999 leave only that first
                        // row.
                        if (lnEndSlab == MAXLIMITRS)
                        {
                            GrConOpWrBrok.View.CommitEditing();
                            grVwOpWrBrok.MoveNextRow();
                            // Rows are collected first and removed afterwards, so removals do not
                            // shift the row handles being read.
                            ObservableCollection<getBSETransDtls> cc = new ObservableCollection<getBSETransDtls>();
                            int rowCount = GrConOpWrBrok.VisibleRowCount - 1;
                            for (int i = grVwOpWrBrok.FocusedRowHandle; i <= rowCount; i++)
                            {
                                cc.Add(GrConOpWrBrok.GetRow(i) as getBSETransDtls);
                            }
                            foreach (var item in cc)
                            {
                                bool test = loBrowse22.Remove(item);
                            }
                            GrConOpWrBrok.RefreshData();
                            grVwOpWrBrok.MoveFirstRow();
                        }
                        else
                        {
                            GrConOpWrBrok.View.CommitEditing();
                            grVwOpWrBrok.MoveNextRow();

                            // Otherwise the next row's start becomes end + 1; e.g. end 250 sets
                            // the next start to 251. Focus then returns to the edited row's next
                            // cell.
                            GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES", lnEndSlab + 1);
                            grVwOpWrBrok.MovePrevRow();
                            grVwOpWrBrok.MoveNextCell();
                        }
                    }

                }
            }
        }

        /// <summary>
        /// True for Tab on any row but the last, when the current column is visible.
        /// </summary>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {

            return view.FocusedRowHandle != grid.VisibleRowCount - 1
                && grid.CurrentColumn.Visible == true && e.Key == Key.Tab;
        }

        /// <summary>
        /// True only for Tab on the last row in the last visible column; false when no column is
        /// current.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {

            if (grid.CurrentColumn == null)
            {
                return false;
            }

            return view.FocusedRowHandle == grid.VisibleRowCount - 1
                && grid.CurrentColumn.Visible == true
                && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1
                && e.Key == Key.Tab ? true : false;
        }
        /// <summary>
        /// Appends a slab after the focused row when its end passes three checks: not zero, not
        /// below its start and not above MAXLIMITRS. The new row starts at the focused end + 1;
        /// e.g. 1–100 gives a row starting at 101 with end 0 and focus on its end.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double lnFocusedRowStartSlab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES");
                double lnFocusedRowEndSlab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NENDTRADES");
                if (lnFocusedRowEndSlab == 0)
                {
                    ErrorWindow.Result War = MessageHelper.Show("End Slab Rate Cannot be Zero", "End Slab Rate Problem");
                    // Focus is queued through the dispatcher, so it returns to the grid after the
                    // current handler finishes.
                    this.Dispatcher.BeginInvoke(new Action(() =>
                     {
                         GrConOpWrBrok.Focus();
                     }));
                    return;
                }
                if (lnFocusedRowEndSlab < lnFocusedRowStartSlab)
                {
                    ErrorWindow.Result War = MessageHelper.Show("End Trades Slab Rate Cannot be Less than Start Trades Slab Rate", "End Slab Rate Problem");
                    this.Dispatcher.BeginInvoke(new Action(() =>
                     {
                         GrConOpWrBrok.Focus();
                     }));
                    return;
                }
                if (lnFocusedRowEndSlab > MAXLIMITRS)
                {
                    ErrorWindow.Result War = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99", "End Slab Rate Problem");
                    this.Dispatcher.BeginInvoke(new Action(() =>
                       {
                           GrConOpWrBrok.Focus();
                       }));
                    return;
                }

                llNewRow = true;
                // New rows are added with start 1, then given their real start below once the row
                // is focused.
                loBrowse22.Add(new getBSETransDtls() { NSTARTTRADES = 1, NENDTRADES = 0, NCHARGEINRS = 0 });
                GrConOpWrBrok.ItemsSource = loBrowse22;
                GrConOpWrBrok.View.CommitEditing();
                grVwOpWrBrok.MoveLastRow();
                GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES", lnFocusedRowEndSlab + 1);
                GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];

            }
        }

        /// <summary>
        /// Commits the edit on validation, so values read by the other handlers are current.
        /// </summary>
        private void GridColumn_Validate(object sender, GridCellValidationEventArgs e)
        {

            GrConOpWrBrok.View.CommitEditing();

        }

        /// <summary>
        /// Closing the NENDTRADES editor commits the value, so handlers that read NENDTRADES
        /// through GetCellValue see the new number.
        /// </summary>
        private void grVwOpWrBrok_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName != "NENDTRADES")
                return;
            GrConOpWrBrok.View.CommitEditing();
        }

        /// <summary>
        /// Start values cannot be typed on data rows; code fills them in from the previous end + 1.
        /// Negative row handles are left alone.
        /// </summary>
        private void grVwOpWrBrok_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0)
                return;
            if (e.Column.FieldName == "NSTARTTRADES")
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Right-click delete in Add or Edit; the row at handle 0 cannot be removed, so the row
        /// that opens the list stays.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {

            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwOpWrBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                    return;
                }
                grVwOpWrBrok.DeleteRow(grVwOpWrBrok.FocusedRowHandle);
            }
        }

        /// <summary>
        /// Right-click add in Add or Edit. It checks the focused row as CreateRow does and refuses
        /// when the last row already ends at MAXLIMITRS. Otherwise it appends a row starting one
        /// past the last row's end, not the focused row's; e.g. a last row 501–900 gives a new row
        /// starting at 901.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double lnFocusRowStartSLab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES");
                double lnFocusRowEndSLab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NENDTRADES");

                double lnLastRowStartSLab = (double)GrConOpWrBrok.GetCellValue(GrConOpWrBrok.VisibleRowCount - 1, "NSTARTTRADES");
                double lnLastRowEndSLab = (double)GrConOpWrBrok.GetCellValue(GrConOpWrBrok.VisibleRowCount - 1, "NENDTRADES");

                if (lnFocusRowEndSLab == 0)
                {
                    MessageHelper.Show("End Trades Slab Rate Cannot be Zero");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                }
                else if (lnFocusRowEndSLab < lnFocusRowStartSLab)
                {
                    MessageHelper.Show("End Trades Slab Rate Cannot be Less than Start Slab Rate");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                }
                else if (lnFocusRowEndSLab > MAXLIMITRS)
                {
                    MessageHelper.Show("End Trades Slab Rate Cannot be Greater than 9999999.99");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                }
                else if (lnLastRowEndSLab == MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate of Rs 9999999999 is already entered");
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                }
                else
                {
                    loBrowse22.Add(new getBSETransDtls() { NSTARTTRADES = 1, NENDTRADES = 0, NCHARGEINRS = 0 });
                    GrConOpWrBrok.ItemsSource = loBrowse22;
                    GrConOpWrBrok.View.CommitEditing();
                    grVwOpWrBrok.MoveLastRow();

                    GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES", lnLastRowEndSLab + 1);
                    GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                }
            }
        }



        /// <summary>
        /// Reacts only to edits in the "Opposrs" column during Add or Edit. After the same three
        /// end checks as CreateRow, it appends a row starting at the focused end + 1 unless that
        /// end is MAXLIMITRS.
        /// </summary>
        private void grVwOpWrBrok_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            string FieldName = e.Column.FieldName;
            if (FieldName == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double lnFocusedRowStartSlab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES");
                    double lnFocusedRowEndSlab = (double)GrConOpWrBrok.GetCellValue(grVwOpWrBrok.FocusedRowHandle, "NENDTRADES");
                    if (lnFocusedRowEndSlab == 0)
                    {
                        MessageHelper.Show("End Trades Slab Rate Cannot be Zero");
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                        return;
                    }
                    if (lnFocusedRowEndSlab < lnFocusedRowStartSlab)
                    {
                        MessageHelper.Show("End Trades Slab Rate Cannot be Less than Start Slab Rate");
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                        return;
                    }
                    if (lnFocusedRowEndSlab > MAXLIMITRS)
                    {
                        MessageHelper.Show("End Trades Slab Rate Cannot be Greater than 9999999.99");
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                        return;
                    }
                    if (lnFocusedRowEndSlab != MAXLIMITRS)
                    {
                        loBrowse22.Add(new getBSETransDtls() { NSTARTTRADES = 1, NENDTRADES = 0, NCHARGEINRS = 0 });
                        GrConOpWrBrok.ItemsSource = loBrowse22;
                        GrConOpWrBrok.View.CommitEditing();
                        grVwOpWrBrok.MoveLastRow();
                        GrConOpWrBrok.SetCellValue(grVwOpWrBrok.FocusedRowHandle, "NSTARTTRADES", lnFocusedRowEndSlab + 1);
                        GrConOpWrBrok.CurrentColumn = GrConOpWrBrok.Columns["NENDTRADES"];
                    }

                }
            }
        }

        /// <summary>
        /// The mode goes to the service as the user state: "Normal" for the first record, "Search"
        /// for one code, "Browse" or "Excel" for lists. For Browse or Excel, a cached loBSETranChgs
        /// with more than one item goes straight into the SearchBox with no request. llFind is true
        /// for "Search", and for "Browse" or "Excel" when a request is made.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode)
        {
            try
            {
                string lcSearchExpression = string.Empty;
                bool llFind = false;

                // Returns to browse mode before any request.
                EnableDisableControls(true);

                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    if (loBSETranChgs.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loBSETranChgs;
                        return;
                    }
                    else
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        llFind = true;
                    }
                }
                else if ((cCalledFor == "Search") || (cCalledFor == "Browse") || (cCalledFor == "Excel"))
                {
                    llFind = true;
                }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBSETranBasicDtlsViewCompleted += new EventHandler<getBSETranBasicDtlsViewCompletedEventArgs>(mClient_getBSETranBasicDtlsViewCompleted);
                if (SearchRecord)
                    mClient.getBSETranBasicDtlsViewAsync(null, llFind, SearchRecord, lcOowncode, cCalledFor);
                else
                    mClient.getBSETranBasicDtlsViewAsync(null, llFind, SearchRecord, lcOowncode, cCalledFor);
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles view requests from FillRecords and FetchingRecord and applies role buttons
        /// first. For modes other than "Search", a non-empty result updates the record count, and
        /// "Normal" re-initialises the pager. Browse and Excel fill the SearchBox. The other modes
        /// put header row 0 in the DataContext and the second container's rows in the grid.
        /// </summary>
        void mClient_getBSETranBasicDtlsViewCompleted(object sender, getBSETranBasicDtlsViewCompletedEventArgs e)
        {
            mClient.getBSETranBasicDtlsViewCompleted -= new EventHandler<getBSETranBasicDtlsViewCompletedEventArgs>(mClient_getBSETranBasicDtlsViewCompleted);
        
            List<ListContainer> validateVLFEKDUserControlContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out validateVLFEKDUserControlContainer))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);

                loBSETranChgs = DeCompressor.Execute<List<getBSETransDtls>>(validateVLFEKDUserControlContainer[0].ListItem);
                if (!e.UserState.Equals("Search"))
                {
                    if (loBSETranChgs.Count  > 0)
                        ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal"))
                        myPager.InitializePager(ln_MaxRecNo);
                }

                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loBSETranChgs;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loBSETranChgs;
                }
                else
                {
                    if (e.UserState.Equals("Search"))
                    {
                        if (loBSETranChgs.Count > 0)
                        {
                            LayoutRoot.DataContext = loBSETranChgs[0];

                            List<getBSETransDtls> loList = DeCompressor.Execute<List<getBSETransDtls>>(validateVLFEKDUserControlContainer[1].ListItem);
                            ObservableCollection<getBSETransDtls> loObservList = new ObservableCollection<getBSETransDtls>(loList);
                            loBrowse22 = loObservList;
                            GrConOpWrBrok.ItemsSource = loBrowse22;
                        }
                        else
                        {
                            // Only a search with no match clears the grid; the other modes keep
                            // the old rows.
                            GrConOpWrBrok.ItemsSource = null;
                            MessageHelper.Show("No Detail Found.", "No Data");
                        }
                    }
                    else
                    {
                        if (loBSETranChgs.Count > 0)
                        {
                            LayoutRoot.DataContext = loBSETranChgs[0];

                            List<getBSETransDtls> loList = DeCompressor.Execute<List<getBSETransDtls>>(validateVLFEKDUserControlContainer[1].ListItem);
                            ObservableCollection<getBSETransDtls> loObservList = new ObservableCollection<getBSETransDtls>(loList);
                            loBrowse22 = loObservList;
                            GrConOpWrBrok.ItemsSource = loBrowse22;
                        }
                        else
                        {
                            MessageHelper.Show("No Detail Found.", "No Data");
                        }
                    }
                }


            }
            // IsLoading and the loading panel are reset even when the call failed.
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Loads the record at the given pager position in "Fetching" mode. Its completion takes
        /// the non-search branch above, so header and slab rows are replaced and the count
        /// refreshed, but the pager is not re-initialised.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBSETranBasicDtlsViewCompleted += new EventHandler<getBSETranBasicDtlsViewCompletedEventArgs>(mClient_getBSETranBasicDtlsViewCompleted);
                mClient.getBSETranBasicDtlsViewAsync(nRecordNo, false, false, "", "Fetching");
            }

            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// tcEnable true means browse mode: the exchange combo is read-only and End Trades and
        /// Charges cannot be edited; false is the edit mode used by Add and Edit, where they can.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {

            ccboExchange.IsReadOnly = tcEnable;

            if (!tcEnable)
            {
                GrConOpWrBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConOpWrBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConOpWrBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            }
            else
            {
                GrConOpWrBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConOpWrBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConOpWrBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;


            }
            // Returns null in every case; the callers shown use it only for its effect.
            return null;
        }

        /// <summary>
        /// Collects every problem into one message: no exchange chosen, no rows, or a last row not
        /// ending at MAXLIMITRS. On any problem it cancels the crud transaction, shows the lines
        /// together and returns false.
        /// </summary>
        public bool ValidateControls()
        {
            bool lnValidationOk = false;
            string lcMsg = "";
            lnValidationOk = true;

            if (ccboExchange.Text.Trim() == string.Empty)
            {
                lcMsg = "No Exchange Selected" + Environment.NewLine;
            }
            if (GrConOpWrBrok.VisibleRowCount == 0)
            {
                lcMsg = lcMsg + "No Transaction Charges details Added" + Environment.NewLine;
            }
            double lnEndSlab = 0;
            // Only the last row's end survives the loop, so the check below concerns the final
            // slab. Rows ending 100, 500 and 9999999999 pass; rows ending 100 and 500 fail. Column
            // 1 is read as the end column. With no rows lnEndSlab stays 0 and fails.
            for (int i = 0; i <= GrConOpWrBrok.VisibleRowCount - 1; i++)
            {
                lnEndSlab = (double)GrConOpWrBrok.GetCellValue(i, GrConOpWrBrok.Columns[1]);
            }

            if (lnEndSlab != MAXLIMITRS)
            {
                lcMsg = lcMsg + "End Slab Rate of Rs 9999999999 not entered" + Environment.NewLine;
            }
            if (lcMsg != "")
            {
                crud.CancelTransaction();
                MessageHelper.Show(lcMsg);
                lnValidationOk = false;
            }
            else
            {
                lnValidationOk = true;
            }
            return lnValidationOk;
        }


        #endregion OtherFunctionality

        #region ComboBoxEvents


        /// <summary>
        /// A read-only combo closes its popup at once; otherwise the popup stays open.
        /// </summary>
        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboExchange.IsReadOnly) ccboExchange.IsPopupOpen = false;
            else ccboExchange.IsPopupOpen = true;
        }

        /// <summary>
        /// In Find mode, closing the popup locks the combo and searches for the chosen exchange; in
        /// other modes nothing happens.
        /// </summary>
        private void ccboExchange_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState == "Find")
            {
                string tcCode = ccboExchange.Text;
                ccboExchange.IsReadOnly = true;
                FillRecords("Search", true, tcCode);
            }
        }


        /// <summary>
        /// Space opens and Enter closes the popup while the combo is editable.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (!ccboExchange.IsReadOnly)
            {
                if (e.Key == Key.Space) ccboExchange.ShowPopup();
                if (e.Key == Key.Enter) ccboExchange.ClosePopup();
            }
        }

        #endregion ComboBoxEvents

        #region DynamicOperations

        /// <summary>
        /// Each page change loads that record number.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }

        #endregion DynamicOperations


        #region IBaseControl

        public string GetTitle()
        {
            return "BSE Transaction Charges";
        }

        public Control DefaultFocusableControl
        {
            get { return ccboExchange; }
        }

        /// <summary>
        /// Aborts open service clients, detaches event handlers and then clears fields so the
        /// control and its data can be released. Detaching comes before clearing, because it needs
        /// the objects the fields still hold.
        /// </summary>
        public void Dispose()
        {

            if (mClient != null)
            {
                mClient.Abort();
                mClient.getBSETranBasicDtlsViewCompleted -= new EventHandler<getBSETranBasicDtlsViewCompletedEventArgs>(mClient_getBSETranBasicDtlsViewCompleted);
                mClient.getBSETranBasicDtlsCompleted -= new EventHandler<getBSETranBasicDtlsCompletedEventArgs>(mClient_getBSETranBasicDtlsCompleted);
                mClient.getBSETranBasicDtlsBrowseCompleted -= new EventHandler<getBSETranBasicDtlsBrowseCompletedEventArgs>(mClient_getBSETranBasicDtlsBrowseCompleted);
                mClient.getBSETranBasicDtlsCrudCompleted -= (src, s) =>
                {
                };
              
            }

            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            }

            if (usrReportOptionWriterBrokerage != null)
            {
                usrReportOptionWriterBrokerage.OkClickEvent -= new System.EventHandler(usrReportOptionWriterBrokerage_OkClickEvent);
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosOptionWriterBrokerageCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosOptionWriterBrokerageCompletedEventArgs>(mDos_GetDosOptionWriterBrokerageCompleted);
            }
            ccboExchange.PopupOpened -= new RoutedEventHandler(ccboExchange_PopupOpened);
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            ccboExchange.PopupClosed -= new ClosePopupEventHandler(ccboExchange_PopupClosed);
            
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
           
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            grVwOpWrBrok.HiddenEditor -= new DevExpress.Xpf.Grid.EditorEventHandler(grVwOpWrBrok_HiddenEditor);
            grVwOpWrBrok.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grVwOpWrBrok_ShowingEditor);
            grVwOpWrBrok.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwOpWrBrok_CellValueChanged);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);

            dxWindow = null;
            _PrintOptionsSC = null;
            loBrowse22 = null;
            mSearchBox = null;
            usrReportOptionWriterBrokerage = null;
            MAXLIMITRS = 0;
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            lcFirmumber = lcFinancialYear = lcBrokdetail = lcBrokCode = CurrCRUDState = null;
            lnMaxBrokAllowed = 0;
            llNewRow = false;
            loBSETranChgs = null;
            mClient = null; mDos = null;
            addRowItem = null; deleteRowItem = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion BSe master
        #endregion BSetransactionchgs

        /// <summary>
        /// Fills the shortcut grid behind InfoClick with each toolbar action's key and description.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstShortCutKey = new List<tbllds>();
            lstShortCutKey.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = " BSETRANSCHARGE" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = " BSETRANSCHARGE" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = " BSETRANSCHARGE" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortCutKey.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortCutKey);
        }
    }
}
