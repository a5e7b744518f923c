/*
 * Handles the financial-year picker, toggling one expanded row in the client control grid,
 * keyboard shortcuts, and teardown of the screen. Picking a year copies that year's start and end
 * dates into the date editors. The key handler reads the focused and selected grid rows, then
 * opens the finance screen, the Ultimate Delivery Status tab, or runs a refresh. GridExpander
 * keeps at most one row's GridExpand flag set and rebinds the grid so the change shows. Dispose
 * aborts the service proxies, unhooks event handlers while the controls are still referenced, and
 * then clears fields and bindings.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.IO.Compression;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using Model;
using AppControls;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using System.Reflection;
using System.Windows.Interop;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting.Native;
using DevExpress.Xpf.Printing.Native;
using DevExpress.Utils;


using System.ComponentModel;

using DevExpress.Data;
using MainReportProxy = FenraTo.MainReportProxy;
using DevExpress.Xpf.NavBar;
using DevExpress.Data.Browsing;



namespace FenraTo.QueryData.ClientwiseDetails
{
    public partial class ControlStatement : IBaseControl
    {
        #region cboFinYear
        
        /// <summary>
        /// Runs when the financial-year combo changes and fills the date range from the matching
        /// setup entry in listFinyear.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // An empty combo text leaves the dates and PreFinancialYear as they were.
            if (!string.IsNullOrEmpty(cboFinyear.Text))
            {
              
                // The match is an exact comparison of CFaYear with the combo text, and only the
                // first match is used, so the text must equal one of the loaded CFaYear values.
                List<GetSetupParameters> getparameters = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();

                PreFinancialYear = cboFinyear.Text;
                ddpStartDate.EditValue = getparameters[0].DFinancialStartDate;
                ddpEndDate.EditValue = getparameters[0].DFinancialEndDate;
                // Stores the start date as text with a two-digit day and month and a four-digit
                // year, separated by slashes, alongside the DateTime set on the editor.
                DfinancialStartdate = getparameters[0].DFinancialStartDate.ToString("dd/MM/yyyy");

            }

        }
        #endregion
        #region GridExpander
        /// <summary>
        /// Toggles the expander on the selected client row: selecting the row that is already
        /// expanded collapses it, and selecting any other row expands it and collapses the old one.
        /// </summary>
        private void GridExpander()
        {
            // With no selection nothing changes, not even the focused row.
            if (grConClientControl.SelectedItem != null)
            {
                // RowId counts items from 1 as the list is walked, and CurrentPos keeps the
                // zero-based index of the matching row.
                int RowId = 0;
                int CurrentPos = 0;
                // Get Previous Expanded record
                ClientControl LastSelected = (from x in _lstClientControl where x.GridExpand select x).ToList().Select(y => y).SingleOrDefault();
                //Collapsing Existing Expanded Row
                _lstClientControl.ForEach(y => y.GridExpand = false);
                //Set the current Selected Row expander to true
                _lstClientControl.ForEach(x =>
                {
                    // The counter advances before the comparison, so the third item gives RowId 3
                    // and CurrentPos 2.
                    RowId++;
                    // Rows are matched on ClientCode with surrounding spaces trimmed on both
                    // sides.
                    if (x.ClientCode.Trim() == (grConClientControl.SelectedItem as ClientControl).ClientCode.Trim())
                    {

                        x.GridExpand = true;

                        if (LastSelected != null)
                        {
                            // If this row was the one expanded before the call, it is left
                            // collapsed, which turns a second selection into a collapse.
                            if (LastSelected.ClientCode.Trim() == x.ClientCode.Trim()) x.GridExpand = false;
                        }
                        CurrentPos = RowId - 1;

                    }
                });
                //Reload the Source
                grConClientControl.ItemsSource = null; ;
                // Clearing ItemsSource first makes the grid take the same list instance again, so
                // the changed GridExpand flags are redrawn.
                grConClientControl.ItemsSource = _lstClientControl;
                // The list index is used directly as the row handle to refocus the row that was
                // just toggled.
                grConClientControl.View.FocusedRowHandle = CurrentPos;
            }
        }
        #endregion
        #region F1 Key
        
        /// <summary>
        /// Returns the fixed caption for this screen, grouped under the F1 key region.
        /// </summary>
        public string GetTitle()
        {
            return "Control Statement";
        }
        #endregion

        #region  Other local function
        /// <summary>
        /// Only raises the flag that shows the shortcut key panel, and the panel content comes from
        /// ShortCutBind.
        /// </summary>
        void InfoWindow_Click()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the help rows for the shortcut panel: the action name, the key text shown to the
        /// user, and the form or result it leads to.
        /// </summary>
        private void ShortCutBind()
        {
           List<tbllds> lstShortCut = new List<tbllds>();
            lstShortCut.Add(new tbllds { STr1 = "Financial Statement", STr2 = "F2", STr3 = "Finance Screen Form" });
           lstShortCut.Add(new tbllds { STr1 = "Span Margin", STr2 = "Alt + W", STr3 = "Span Margin Form" });
            lstShortCut.Add(new tbllds { STr1 = "Ultimate Delivery Status", STr2 = "Alt + U", STr3 = "Ultimate Delivery Status Form" });
            lstShortCut.Add(new tbllds { STr1 = "Refresh", STr2 = "F8", STr3 = "Refresh Data" });
            lstShortCut.Add(new tbllds { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Excel File" });
            lstShortCut.Add(new tbllds { STr1 = "Print File", STr2 = "Alt + P", STr3 = "Print Data" });
            
            // The second argument to FillGrid is passed as true for this list.
            ShortcutKeyInfo.FillGrid(lstShortCut, true);
        }

        /// <summary>
        /// Moves focus to the output selection combo after the print window opens.
        /// </summary>
        private void PrintWindow_Opened(object sender, EventArgs e)
        {
            // Focus is deferred through DelayedExecute so it runs after the window has finished
            // opening rather than during the Opened event.
            this.DelayedExecute(() =>
            {
                cboSlctOtput.Focus();
            });
        }
        #endregion

        #region Form Key Press
        /// <summary>
        /// Dispatches screen shortcuts, and the full set applies only when a row is focused and
        /// grid data is loaded.
        /// </summary>
        private void Form_Keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            
            // Any exception is written to the error log with its message, stack trace and method
            // name, and is not rethrown.
            try
            {
                // If data is loaded but no row is focused (negative handle), neither branch runs
                // and the key is ignored.
                if (grVwClientControl.FocusedRowHandle >= 0 && grConClientControl.ItemsSource != null)
                {
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                    {
                        // _Shift is only ever set to true here, and the only place it goes back to
                        // false is Dispose.
                        _Shift = true;
                    }

                    ClientControl _CliCont = new ClientControl();
                    _CliCont = grVwClientControl.FocusedRowData.Row as ClientControl;
                    // The focused column's field name is passed to the finance screen with F2, so
                    // the view it opens depends on the column the cursor is in.
                    string _ColumnName = grConClientControl.CurrentColumn.FieldName;

                    if (grConClientControl.SelectedItem != null)
                    {
                        // Account name and code are refreshed from the selected row on every key
                        // press, before the switch, so F2 and Alt+W act on the current selection.
                        AccountName = (grConClientControl.SelectedItem as ClientControl).ClientName;
                        AccountCode = (grConClientControl.SelectedItem as ClientControl).ClientCode;
                    }
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                    {
                        _Shift = true;
                    }

                    // While Alt is held, WPF reports the key as Key.System and gives the real key
                    // in SystemKey, so the Alt shortcuts are read from there.
                    switch (e.Key == Key.System ? e.SystemKey : e.Key)
                    {
                        case Key.F2:
                            FinancialScreenClick(AccountCode, AccountName, _ColumnName); break;
                        case Key.F8:
                            BasicButtons_RefreshClick(); break;
                        // Key.W and Key.U act only with Alt held, matching the Alt shortcuts
                        // listed in ShortCutBind.
                        case Key.W:
                            if (!Keyboard.Modifiers.HasFlag(ModifierKeys.Alt)) break;
                            // Alt+W reuses the finance screen and passes the fixed value "SpanReq"
                            // where F2 passes the column name.
                            FinancialScreenClick(AccountCode, AccountName, "SpanReq"); break;
                        case Key.U:
                            if (!Keyboard.Modifiers.HasFlag(ModifierKeys.Alt)) break;
                            // The POA date editor supplies the date for the delivery status query.
                            DateTime Date = ddpPOADate.DateTime;
                            string POAcBr = string.Empty;
                            if (grConClientControl.SelectedItem != null)
                            {
                                AccountCode = (grConClientControl.SelectedItem as ClientControl).ClientCode;
                                AccountName = (grConClientControl.SelectedItem as ClientControl).ClientName;
                                // The branch code is read only here, and it stays empty when
                                // nothing is selected.
                                POAcBr = (grConClientControl.SelectedItem as ClientControl).BrCode;
                            }
                            // Commas in the firm filter become semicolons before it goes to the
                            // delivery status form, so "1,2" is passed as "1;2".
                            UltimateDeliveryStatus udsWindow = new UltimateDeliveryStatus(FormTypeName.UltimateDelivery, lcFirmFilter.Replace(",", ";"), Date, AccountCode, AccountName,POAcBr," ");
                            AddTabItem(udsWindow, "Ultimate Delivery Status (Client Wise)");
                            break;
                    }

                }
                else if (grVwClientControl.FocusedRowHandle <= 0 && grConClientControl.ItemsSource == null)
                {

                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                    {
                        _Shift = true;
                    }
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                    {
                        _Shift = true;
                    }

                    // With no data bound, only F8 is handled, so the user can load data with a
                    // refresh.
                    switch (e.Key)
                    {
                        case Key.F8:
                            BasicButtons_RefreshClick(); break;
                    }

                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion



        #region Iden i/f members
        /// <summary>
        /// Returns null, so no control is named as this screen's default focus target.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion

        #region Dispose
        /// <summary>
        /// Releases the screen: it aborts the open service calls, removes handlers, and clears
        /// references so controls and data can be collected.
        /// </summary>
        public void Dispose()
        {
            // Each proxy is aborted before its completion handler is removed and the field is
            // cleared.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.ClientControlCompleted -= new EventHandler<FenraTo.QueryDataProxy.ClientControlCompletedEventArgs>(loWebSrv1_ClientControlCompleted);
                mClient = null;
            }
            if (mDos != null)
            {
                mDos.Abort();
                // Both completion handlers are removed from mDos, the one for screen loading and
                // the one for printing, since either may have been attached.
                mDos.GetDosClientControlCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosClientControlCompletedEventArgs>(mDos_GetDosClientControlCompleted);
                mDos.GetDosClientControlCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosClientControlCompletedEventArgs>(mdosPrint_GetDosClientControlCompleted);
                mDos = null;
            }

            _CurrActionControl = null;
            _ZonalMaster = null;
            _Familycode = null;
            _SubFamilycode = null;
            _TeamLeadercode = null;
            _Introducercode = null;
            _Relationshipcode = null;
            _Dealercode = null;

            lcDataFile = null;
            _Shift = false;
            lnEntireZone = 0;
            lcZoneFilter = null;
            lnIgnoreFirmNumber = 0;
            lcFirmFilter = null;
            lnEntireRegion = 0;
            lcRegionFilter = null;
            lnEntireBranch = 0;
            lcBranchFilter = null;
            lcReportFile = null;
            lcFirstexchange = null;
            lcSecondexchange = null;
            lcThirdexchange = null;
            lcFourthexchange = null;
            lcFifthexchange = null;
            lcSixthexchange = null;
            lo_ColCntr = 0;
            lo_SlctClmn = null;
            // Control events are unhooked here, before the same fields are set to null further
            // down, because nothing could reach the controls to unhook them afterwards.
            leStartCode.PopupClosed -= new ClosePopupEventHandler(leStartCode_PopupClosed);
            leRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);
            leEndCode.PopupClosed -= new ClosePopupEventHandler(leEndCode_PopupClosed);
            leBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            cbcZone.PopupClosed -= new ClosePopupEventHandler(cbcZone_PopupClosed);
            cbcZone.KeyDown -= new KeyEventHandler(cbcZone_KeyDown);
            cbcFirm.KeyDown -= new KeyEventHandler(cbcFirm_KeyDown);
            cboSubQueryCriteria.KeyDown -= new KeyEventHandler(cboSubQueryCriteria_KeyDown);
            cboSubQueryCriteria.SelectedIndexChanged -= new RoutedEventHandler(cboSubQueryCriteria_SelectedIndexChanged);
            grVwClientControl.ShowGridMenu -= new DevExpress.Xpf.Grid.GridMenuEventHandler(grVwClientControl_ShowGridMenu);
            grVwClientControl.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(dgvShortageDelivery_RowDoubleClick);
            grVwClientControl.PreviewKeyDownView -= new PreviewKeyDownEventHandlerView(gridShortageDelivery_PreviewKeyDown);
            grConClientControl = null;
            grVwClientControl = null;
            lcOtherexchange = null;
            navAdvnCrud = null;
            navCrud = null;
            navPrntCrud = null;
            prgrBar = null;
            sRepWndFinScr = null;
            SubQueryPanel = null;
            // Each collection is checked for null, and the handler is removed from its last item
            // only.
            if (_Branchcode != null) _Branchcode.Last().PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(_Branchcode_PropertyChanged);
            if (_Regioncode != null) _Regioncode.Last().PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(RegionMaster_PropertyChanged); ;

            _Branchcode = null;
            _Regioncode = null;

            mZipFile = null;
            _lstClientControl = null;
            _Shift = false;
            myFlipper = null;
            // Removing the key handler stops Form_Keydown from running against the fields that
            // were cleared above.
            this.KeyDown -= new System.Windows.Input.KeyEventHandler(Form_Keydown);
            AccountName = null;
            AccountCode = null;

            // Clearing both data contexts removes the bindings from this screen's elements.
            LayoutRoot.DataContext = null;
            this.DataContext = null;

            
            // The print option window handlers are removed only when that window exists.
            if (wndPrintOption != null)
            {
                wndPrintOption.GotFocus -= new RoutedEventHandler(wndPrintOption_GotFocus);
                wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
                wndPrintOption = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            WndAdvSelection = null;
            WndAdvSelection1 = null;

            // The criteria combo's ItemsSource is cleared here because the field itself is set to
            // null a few lines below.
            cboSubQueryCriteria.ItemsSource = null;



            wndQueryFilter = null;
            mClientControl = null;
            grConClientControl = null;
            layoutFlip = null;
            cbcFirm = null;
            cbcZone = null;
            cboOrderDataBy = null;
            cboSlctOtput = null;
            cboStatusSelection = null;
            cboSubQueryCriteria = null;
            leStartCode = leRegion = leEndCode = leBranch = null;
            lygrpBranch = null;
            lytNosCopy = null;
            lytQueryFilter = null;
            lytRepSlctn = null;
            lytZone = null;
            lblRegion = null;
            lcFileName = null;
            cboSelectionCriteria = null;
            chkAscendingOrder = null;
            chkDetailedReport = null;
            ddpEndDate = null;
            ddpMarketDate = null;
            ddpPOADate = null;
            ddpSPANDate = null;
            ddpStartDate = null;
            lcLayout = null;
            lytctrl = null;
            SelCri = null;
            spnCopies = null;
            gcSMS = null;
            wndPrintOption1 = null;

            // Setting Content to null detaches the visual tree from this control.
            this.Content = null;

            // The year combo's bindings are cleared only when the field is still set.
            if (cboFinyear != null)
            {
                cboFinyear.DataContext = null;
                cboFinyear.ItemsSource = null;
                cboFinyear.DisplayMember = null;
                cboFinyear.ValueMember = null;
            }

            cboFinyear = null;
            DfinancialStartdate = null;
            layoutItemfinyear.Label = null;
            layoutItemfinyear.Content = null;
            layoutItemfinyear = null;
            // The year list is emptied before the reference is dropped.
            if (listFinyear != null)
                listFinyear.Clear();
            listFinyear = null;
            PreFinancialYear = string.Empty;
            // mclient is a separate proxy from mClient and has its own
            // getPreFinancialYearCompleted handler to remove before the abort.
            if (mclient != null)
            {
                mclient.getPreFinancialYearCompleted -= mClient_getPreFinancialYearCompleted;
                mclient.Abort();
                mclient = null;
            }
            // LayoutRoot is cleared last because its DataContext is reset earlier in this method.
            LayoutRoot = null;
        }
        #endregion
    }
}
