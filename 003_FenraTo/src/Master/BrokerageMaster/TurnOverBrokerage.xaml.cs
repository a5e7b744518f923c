/*
 * Runs a WPF screen for maintaining turnover brokerage codes: a header record (code, description,
 * default flag, charges, intervals, scheme type) plus a grid of brokerage slabs whose start and
 * end amounts chain together. All data goes through asynchronous service calls (view, update,
 * browse and report requests), whose completed handlers read lists from a decompressed result and
 * push them into the form, the grid, the lookup, the search box or a report. The crud toolbar
 * drives the flow: each of its callbacks records the current action in CurrCRUDState, then calls
 * the matching button handler. Save requires ValidateControls to run first, because it builds the
 * slab string that Assign sends. Grid key handling and the context menu keep each new slab
 * starting 0.01 above the previous slab's end, up to a fixed top limit.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Input;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using Model;
using FenraTo.LDErrorWriter; 
using System.Collections.ObjectModel;
using System.ServiceModel;
using DevExpress.XtraPrinting;
using TalteTra;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using FenraTo.CustomControl;
using MyLocal = System.Windows.Controls;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using System.ComponentModel;
using DevExpress.Xpf.Editors;
using DevExpress.Data;
using DevExpress.Data.Utils;
using DevExpress.Data.Linq;
using DevExpress.Data.Helpers;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Internal;
using DevExpress.Xpf.Core.Native;
using FenraTo.Web.Reports;

namespace FenraTo.Master.BrokerageMaster
{
    public partial class TurnOverBrokerage : BaseControl, IBaseControl
    {
        #region Variables
        /// <summary>
        /// Window that hosts the report options dialog; it is set back to null when that window
        /// closes.
        /// </summary>
        private BaseDXWindow dxWindow = null;
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Slab rows bound to the detail grid; it is replaced with the server's detail list
        /// whenever a record loads, and reseeded with one blank slab by ClearControls.
        /// </summary>
        ObservableCollection<GetTurnOverBrokerageDetails> loBrowse22 = new ObservableCollection<GetTurnOverBrokerageDetails>();
        /// <summary>
        /// Browse and Excel popup; btnBrws_Click and GenerateExcelFile replace it with a new
        /// instance, and the view and browse handlers write their results into its grid.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();
        private BillPrintOption usrReporTurnOverBrokerage = null;
        /// <summary>
        /// Top end amount for a slab; the last slab must end exactly at this value, and no slab end
        /// may exceed it.
        /// </summary>
        double MAXLIMITRS = 9999999999999.99;
        /// <summary>
        /// Pager position for the header record being shown; it is reset to 1 on cancel and set
        /// from the pager, the search box or the lookup selection.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Row number reported by the server for the record loaded through search, copied into the
        /// pager's text box and current record.
        /// </summary>
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last non-search view response; the pager is sized from it
        /// for "Normal" loads.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Firm number and financial year are captured in UserControl_Loaded and sent by Assign
        /// with every update request.
        /// </summary>
        string lcFirmumber = string.Empty;
        string lcFinancialYear = "";
        /// <summary>
        /// Slab rows serialized by ValidateControls as '~'-separated fields with a "~|" row
        /// terminator; Assign sends it to the server.
        /// </summary>
        string lcBrokdetail = string.Empty;
        /// <summary>
        /// Maximum slab rate from the view response; a value of zero switches off the zero-rate and
        /// upper-limit checks in ValidateControls.
        /// </summary>
        double lnMaxBrokAllowed = 0;
        /// <summary>
        /// Set to 1 when the search lookup opens and to 2 when a code is picked from it; the
        /// "Search" response loads slab details only when it is 2.
        /// </summary>
        int lnPopUpClosed = 1;
        string lcBrokCode = string.Empty;
        bool llNewRow = false;
        /// <summary>
        /// Header rows from the last view response; index 0 is bound to the form, and Browse/Excel
        /// reuse the list when it has more than one entry.
        /// </summary>
        public List<GetTurnOverBrokerage> loTurnOverBrok = null;
        List<Model.tblld> loSubscriptionInterval = new List<Model.tblld>();
        List<Model.tblld> loTurnOverCalculation = new List<Model.tblld>();
        List<Model.tblld> loTurnOverInterval = new List<Model.tblld>();

        
        /// <summary>
        /// Current crud action: "Inserted", "Updated", "Deleted" or "Print". Grid editing runs only
        /// for the first two, and its first letter becomes the user action in Assign.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Service client for the current request; every call creates a new one and stores it here,
        /// so Dispose only aborts the most recent client.
        /// </summary>
        MasterServiceClient mClient = null;
        MyServiceClient mDos = null;
        #endregion

        #region RowMenuCustomisation_Variable
            /// <summary>
            /// Context menu items added to the slab grid while adding or editing and removed again
            /// on cancel or after a successful save.
            /// </summary>
            private BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
            private BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem"};
        #endregion
        /// <summary>
        /// Role names returned with each view response; Helper.RoleButton uses them to set which
        /// crud buttons are available.
        /// </summary>
        List<string> RolesDet = new List<string>();
        /// <summary>
        /// Option type passed unchanged to every view, update, browse and report call made from
        /// this screen.
        /// </summary>
        private string tcOptionType = "NORMAL";

        /// <summary>
        /// Sets up the screen in this order: bind the crud control to the code box, register
        /// shortcuts, fill the combos and seed the grid, then request the first record with
        /// "Normal", which also sizes the pager.
        /// </summary>
        public TurnOverBrokerage()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            crud.control = ctxtBrokCode;
            ShortCutBind();
            PageLoad();
            FillRecords("Normal", false, "", "");
        }

        /// <summary>
        /// Fills the four header combos from fixed lists in which each item's single property
        /// serves as both value and display member. It then clears the form, seeding one blank
        /// slab, and wires the crud callbacks.
        /// </summary>
        private void PageLoad()
        {
            List<GetSubscriptionInterval> subscriptioninterval = new List<GetSubscriptionInterval>();
            subscriptioninterval.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Monthly" });
            subscriptioninterval.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Quaterly" });
            subscriptioninterval.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Half-Yearly" });
            subscriptioninterval.Add(new GetSubscriptionInterval() { CHARGESINTERVAL = "Yearly" });

            cbSubscriptionInterval.ItemsSource = subscriptioninterval;
            cbSubscriptionInterval.ValueMember = "CHARGESINTERVAL";
            cbSubscriptionInterval.DisplayMember = "CHARGESINTERVAL";

            List<GetTurnOverCalculation> turnovercalculation = new List<GetTurnOverCalculation>();
            turnovercalculation.Add(new GetTurnOverCalculation() { TURNSCHEMETYPE = "Actual Turnover" });
            turnovercalculation.Add(new GetTurnOverCalculation() { TURNSCHEMETYPE = "Incremental Turnover" });
            turnovercalculation.Add(new GetTurnOverCalculation() { TURNSCHEMETYPE = "Value Based" });
            // The "Plan Based" scheme type is offered only when the application's lcLicVal equals
            // one of the three listed values; otherwise the list goes straight from "Value Based"
            // to "Coupon Based".
            if (((App)App.Current).lcLicVal == "UPS-000001" || ((App)App.Current).lcLicVal == "MAG-000001" || ((App)App.Current).lcLicVal == "FIN-000001")
                turnovercalculation.Add(new GetTurnOverCalculation() { TURNSCHEMETYPE = "Plan Based" });
            
            turnovercalculation.Add(new GetTurnOverCalculation() { TURNSCHEMETYPE = "Coupon Based" });

            cbTurnOverCalculation.ItemsSource = turnovercalculation;
            cbTurnOverCalculation.ValueMember = "TURNSCHEMETYPE";
            cbTurnOverCalculation.DisplayMember = "TURNSCHEMETYPE";

            List<GetTurnOverInterval> turnoverinterval = new List<GetTurnOverInterval>();
            turnoverinterval.Add(new GetTurnOverInterval() { TURNINTERVAL = "Daily" });
            turnoverinterval.Add(new GetTurnOverInterval() { TURNINTERVAL = "Monthly" });
            turnoverinterval.Add(new GetTurnOverInterval() { TURNINTERVAL = "Quaterly" });
            turnoverinterval.Add(new GetTurnOverInterval() { TURNINTERVAL = "Half-Yearly" });
            turnoverinterval.Add(new GetTurnOverInterval() { TURNINTERVAL = "Yearly" });

            cbTurnOverInterval.ItemsSource = turnoverinterval;
            cbTurnOverInterval.ValueMember = "TURNINTERVAL";
            cbTurnOverInterval.DisplayMember = "TURNINTERVAL";

            List<GetMinimumOnBothSide> minimumonbothside = new List<GetMinimumOnBothSide>();
            // Only "Y" and "N" are offered; btnAdd_Click selects index 1, so new records default
            // to "N".
            minimumonbothside.Add(new GetMinimumOnBothSide() { MINIMUMONBOTHSIDE="Y" });
            minimumonbothside.Add(new GetMinimumOnBothSide() { MINIMUMONBOTHSIDE = "N" });

            cbBothSide.ItemsSource = minimumonbothside;
            cbBothSide.ValueMember= "MINIMUMONBOTHSIDE";
            cbBothSide.DisplayMember = "MINIMUMONBOTHSIDE";

            // ClearControls needs the grid columns to exist and CrudAction replaces the crud
            // delegates, so both run after InitializeComponent.
            ClearControls();
            CrudAction();

        }
        /// <summary>
        /// Opens the screen directly on one brokerage code by requesting it as a "Search" with
        /// SearchRecord true. The pager is disabled and collapsed because this instance shows that
        /// single record.
        /// </summary>
        public TurnOverBrokerage(string SubBrokCode)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            PageLoad();
            FillRecords("Normal", true, SubBrokCode, "");
            myPager.IsEnabled = false;
            myPager.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Connects each crud toolbar action to its handler. Add, Edit, Delete and Print first
        /// store their action name in CurrCRUDState, because the grid handlers, ValidateControls
        /// and Assign branch on it. Each delegate returns true, and ValidateFunc returns the result
        /// of ValidateControls.
        /// </summary>
        void CrudAction()
        {
            _CurrCRUDControl = crud;

            this.crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            this.crud.EditFunc = () =>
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
            crud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                btnPrnt_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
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
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel removes the row menu items, reloads the first record in read-only mode and
            // resets the pager to record 1. Focus moves through the dispatcher so it happens after
            // the reload has been queued.
            crud.CancelFunc = () =>
            {
                grVwTOBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwTOBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal", false, "", "");
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                
                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtBrokCode.Focus();
                });
                return true;
            };

        }
        
        
        #region Base Override Methods

        /// <summary>
        /// Sets the base flag that shows the shortcut key list filled by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        #endregion


        #region UI Events

        
        #region FooterButton
        
        private void LayoutRoot_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            
        }

        /// <summary>
        /// Handles a double-click in the browse popup. It reads BROKCODE and CDEVICE from the
        /// chosen row and requests that record with the "Search" state. The inline completed
        /// handler loads the header, the default checkbox, the pager position and the slabs. No
        /// request is sent when the code cell is empty.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            var SelectRecord = 0;
            TabControl.SelectedIndex = 0;
            SelectRecord = 0;

            String lcBrokCode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE"));
            string lcDevice = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CDEVICE"));
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetTurnoverBrokerageViewCompleted += (src, ex) => {
                
                List<ListContainer> lo_result;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                // Result lists are positional: index 0 holds the header rows, index 1 the slab
                // details and index 2 the maximum brokerage value.
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out lo_result, true))
                {
                    List<GetTurnOverMaxBrokAllowed> loMaxBrokAllowed = DeCompressor.Execute<List<GetTurnOverMaxBrokAllowed>>(lo_result[2].ListItem);

                    loTurnOverBrok = DeCompressor.Execute<List<GetTurnOverBrokerage>>(lo_result[0].ListItem);

                    if (ex.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loTurnOverBrok[0];

                        if (loTurnOverBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }

                        // The server's NROWNUMBER becomes both the pager position and ln_RecNo, so
                        // paging continues from the chosen record.
                        SelectRecord = loTurnOverBrok[0].NROWNUMBER;
                        CurrentRecordNumber = loTurnOverBrok[0].NROWNUMBER;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        myPager._CurrRec = CurrentRecordNumber.Value;
                      
                        var Detail = DeCompressor.Execute<List<GetTurnOverBrokerageDetails>>(lo_result[1].ListItem);
                        var MasterVariable = new ObservableCollection<GetTurnOverBrokerageDetails>(Detail);
                        loBrowse22 = MasterVariable;
                        GrConTOBrok.ItemsSource = loBrowse22;

                        ln_RecNo = SelectRecord;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokCode.Focus();
                        });
                    }
                }

                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            if (lcBrokCode != string.Empty)
            {
                mClient.GetTurnoverBrokerageViewAsync(0, false, true, lcBrokCode, lcDevice, tcOptionType, "Search");
            }
        }

        #endregion

        #region General
        /// <summary>
        /// Captures firm and year from the current company when the control loads; Assign sends
        /// these values, so saving depends on this having run.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }
        #endregion

        #region Button
        #region Clear/Default

        /// <summary>
        /// Resets the form to an empty record with one starting slab: start 0.01, end 0, zero
        /// rates, and "Rs." for every unit. Columns 3, 5, 7 and 9 get a combo editor limited to "%"
        /// and "Rs.". Any exception is shown in a message rather than rethrown.
        /// </summary>
        public void ClearControls()
        {
            try
            { 
                LayoutRoot.DataContext = null;
                GrConTOBrok.ItemsSource = null;
                // Clears and reuses the same collection instead of replacing it, so the grid and
                // the row handlers keep working on one instance.
                loBrowse22.Clear();
                loBrowse22.Add(new GetTurnOverBrokerageDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs.", DBROKRATE = 0.00, DBROKRS = "Rs.", JOBBINGSHAREPER = 0.00, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0.00, DELRSORPER = "Rs."});

                DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings cmbSettings = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();

                List<GetNormalBrokRs> normalbrokrs = new List<GetNormalBrokRs>();
                normalbrokrs.Add(new GetNormalBrokRs() { STR1 = "%" });
                normalbrokrs.Add(new GetNormalBrokRs() { STR1 = "Rs." });

                cmbSettings.ItemsSource = normalbrokrs;
                cmbSettings.DisplayMember = "STR1";
                cmbSettings.ValueMember = "STR1";
                cmbSettings.ImmediatePopup = true;
                cmbSettings.AutoComplete = true;

                GrConTOBrok.Columns[3].EditSettings = cmbSettings;
                GrConTOBrok.Columns[5].EditSettings = cmbSettings;
                GrConTOBrok.Columns[7].EditSettings = cmbSettings;
                GrConTOBrok.Columns[9].EditSettings = cmbSettings;

                GrConTOBrok.ItemsSource = loBrowse22;
                GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
              
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

         
        #region Operations

        //Formtool Add button Click
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
            ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;

            // Detaches the menu handlers before attaching them, so repeated Add or Edit clicks
            // leave exactly one subscription each.
            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            addRowItem.ItemClick += addRowItem_ItemClick;
            deleteRowItem.ItemClick += deleteRowItem_ItemClick;
            grVwTOBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwTOBrok.RowCellMenuCustomizations.Add(deleteRowItem);

            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);

            ntxtSubscriptionCharges.Text = "0";
            ntxtFreeIntraDayTurnOver.Text = "0";
            ntxtFreeDeliveryTurnOver.Text = "0";
            ntxtMinBrokerage.Text = "0";
            ntxtCrossBrokApply.Text = "0";
            cbBothSide.SelectedIndex = 1;

            MyControlManager.SetIsRequired(ctxtBrokCode, true);
            MyControlManager.SetIsRequired(cbSubscriptionInterval, true);
            MyControlManager.SetIsRequired(cbTurnOverInterval, true);
            MyControlManager.SetIsRequired(cbTurnOverCalculation, true);
            ctxtBrokCode.Focus(); 
        }

        /// <summary>
        /// Edit needs a loaded record; with none it shows a message, commits the crud transaction
        /// to leave edit mode and returns. Otherwise it unlocks the editors but keeps the code
        /// read-only, since the code identifies the record being updated.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lo_Result = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;

                addRowItem.ItemClick -= addRowItem_ItemClick;
                deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
                addRowItem.ItemClick += addRowItem_ItemClick;
                deleteRowItem.ItemClick += deleteRowItem_ItemClick;
                grVwTOBrok.RowCellMenuCustomizations.Add(addRowItem);
                grVwTOBrok.RowCellMenuCustomizations.Add(deleteRowItem);

                // Replaces the unit combo editor on columns 3, 5, 7 and 9 with a fresh "%" / "Rs."
                // list for editing.
                DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings cmbSettings = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();

                List<GetTurnOverBrokRs> turnoverbrokrs = new List<GetTurnOverBrokRs>();
                turnoverbrokrs.Add(new GetTurnOverBrokRs() { STR1 = "%" });
                turnoverbrokrs.Add(new GetTurnOverBrokRs() { STR1 = "Rs." });

                
                cmbSettings.ImmediatePopup = true;
                cmbSettings.AutoComplete = true;
                cmbSettings.ItemsSource = turnoverbrokrs;
                cmbSettings.DisplayMember = "STR1";
                cmbSettings.ValueMember = "STR1";

                GrConTOBrok.Columns[3].EditSettings = cmbSettings;
                GrConTOBrok.Columns[5].EditSettings = cmbSettings;
                GrConTOBrok.Columns[7].EditSettings = cmbSettings;
                GrConTOBrok.Columns[9].EditSettings = cmbSettings;

                myPager.IsEnabled = false;
                EnableDisableControls(false);
                ctxtBrokCode.IsReadOnly = true;
                ctxtBrokDescription.Focus();
            }
        }

        /// <summary>
        /// Deletion sends the same update call as Save, using the record built by Assign and the
        /// action "Deleted". ValidateControls is not called here, so lcBrokdetail holds whatever it
        /// last built.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lo_Result = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTurnOverBrokerageUpdateCompleted += new EventHandler<GetTurnOverBrokerageUpdateCompletedEventArgs>(mClient_GetTurnOverBrokerageUpdateCompleted);
                mClient.GetTurnOverBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), tcOptionType, null);
            }
        }

        /// <summary>
        /// Switches to lookup mode: the lookup replaces the code box, gets the current code as its
        /// text, and a "Search" request with no code (All = true) fills its list. lnPopUpClosed = 1
        /// makes the response focus the lookup instead of loading slabs.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lo_Result = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                lnPopUpClosed = 1;
                EnableDisableControls(true);
                ctxtBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                lkpBrokCode.Visibility = System.Windows.Visibility.Visible;
                lkpBrokCode.Text = ctxtBrokCode.Text;
                FillRecords("Search", false, "", "");
            }
        }

        /// <summary>
        /// Opens the browse popup with its loading panel showing and requests all records for it
        /// with the "Browse" state. It requires a loaded record first, like Edit and Delete.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lo_Result = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
            }
            else
            {
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                GenerateBrowseWindow("Browse");
                mSearchBox.Open(true);

                mSearchBox.GridControl.ShowLoadingPanel = true;
                BrowseRecords("Browse");
            }
        }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, "", "");
        }

        /// <summary>
        /// Saves only after ValidateControls succeeds, because that call builds the slab string
        /// used by Assign. A failed validation has already cancelled the crud transaction, so only
        /// focus is restored.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            if (ValidateControls() == true)
            {
                mClient = ServiceFactory.CreateMasterClient();
                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtBrokCode.Focus();
                });
                mClient.GetTurnOverBrokerageUpdateCompleted += new EventHandler<GetTurnOverBrokerageUpdateCompletedEventArgs>(mClient_GetTurnOverBrokerageUpdateCompleted);
                mClient.GetTurnOverBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), tcOptionType, null);
            }
            else
            {
                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtBrokCode.Focus();
                });
            }
        }

        /// <summary>
        /// Handles the result of insert, update and delete. On error the pager is re-enabled and
        /// the transaction cancelled. On success the confirmation message must return Yes before
        /// any follow-up runs. Delete reloads the first record. Insert clears the form and leaves
        /// it open for the next entry. Update re-locks the form and commits.
        /// </summary>
        void mClient_GetTurnOverBrokerageUpdateCompleted(object sender, GetTurnOverBrokerageUpdateCompletedEventArgs e)
        {
            mClient.GetTurnOverBrokerageUpdateCompleted -= new EventHandler<GetTurnOverBrokerageUpdateCompletedEventArgs>(mClient_GetTurnOverBrokerageUpdateCompleted);

            IsLoading = false;
            if (e.Error != null)
            {
                myPager.IsEnabled = true;
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
            else
            {
                ErrorWindow.Result lo_Result = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (lo_Result == ErrorWindow.Result.Yes)
                {
                    grVwTOBrok.RowCellMenuCustomizations.Remove(addRowItem);
                    grVwTOBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal", false, "", "");
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokCode.Focus();
                        });
                        Helper.RoleButton(crud, RolesDet);
                        crud.CancelTransaction();
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the row menu is removed and attached again, so the
                        // cleared form accepts another new record straight away.
                        addRowItem.ItemClick -= addRowItem_ItemClick;
                        deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
                        addRowItem.ItemClick += addRowItem_ItemClick;
                        deleteRowItem.ItemClick += deleteRowItem_ItemClick;
                        grVwTOBrok.RowCellMenuCustomizations.Add(addRowItem);
                        grVwTOBrok.RowCellMenuCustomizations.Add(deleteRowItem);
                        ClearControls();
                        myPager.IsEnabled = false;
                        EnableDisableControls(false);
                        crud.CancelTransaction();
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokCode.Focus();
                        });
                    }
                    else
                    {
                        myPager.IsEnabled = true;
                        EnableDisableControls(true);
                        crud.CommitTransaction();
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokCode.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Prepares the report options dialog: PDF and Email outputs are filtered out, Window
        /// Preview (index 2) is the default, "TURNBROK" is the file name, and only the brokerage
        /// code range controls are visible. The dialog opens only after the code list arrives and
        /// loads without error.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            var MastType = true;
            var BrokType = false;

            usrReporTurnOverBrokerage = new BillPrintOption(" ");

            usrReporTurnOverBrokerage.Loaded += (Src, ex) =>
            {
                // The output list is filtered inside Loaded because the "ComboFill" resource is
                // read from the dialog's Resources there.
                usrReporTurnOverBrokerage.ccboOutput.ItemsSource = ((usrReporTurnOverBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC).Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };

            usrReporTurnOverBrokerage.OkClickEvent += usrReportTurnOverBrokerage_OkClickEvent;
            dxWindow = new BaseDXWindow() { Top = 0, Left=0, KeepPosition = false, AnimationType = WindowAnimationType.Slide, Title = "TurnOver Brokerage Master Report", Content = usrReporTurnOverBrokerage, _CurrActionControl = usrReporTurnOverBrokerage.navPrintOk };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            usrReporTurnOverBrokerage.ccboOutput.SelectedIndex = 2;
            usrReporTurnOverBrokerage.ctxtFilename.Text = "TURNBROK";
            usrReporTurnOverBrokerage.lytGrpClient.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.GroupBox;
            usrReporTurnOverBrokerage.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReporTurnOverBrokerage.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.cboBrokA.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.cboBrokB.Visibility = Visibility.Visible;
            usrReporTurnOverBrokerage.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.layoutItem12.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytClientRange.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytClientUds.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.ctxtUdsSel.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytAccountTo.Visibility = Visibility.Collapsed;
            usrReporTurnOverBrokerage.lytGrpCompany.Visibility = Visibility.Collapsed;


            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetTurnoverBrokerageViewCompleted += (src, ex) =>
            {
                List<ListContainer> lo_result;
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out lo_result, true))
                {
                    usrReporTurnOverBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetTurnOverBrokerage>>(lo_result[0].ListItem);
                    usrReporTurnOverBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetTurnOverBrokerage>>(lo_result[0].ListItem);

                    usrReporTurnOverBrokerage.cboBrokA.ValueMember = "BROKCODE";
                    usrReporTurnOverBrokerage.cboBrokA.DisplayMember = "BROKCODE";
                    usrReporTurnOverBrokerage.cboBrokB.ValueMember = "BROKCODE";
                    usrReporTurnOverBrokerage.cboBrokB.DisplayMember = "BROKCODE";

                    // Both range combos start at the first code, so an immediate OK prints a range
                    // that starts and ends on that code.
                    usrReporTurnOverBrokerage.cboBrokA.SelectedIndex = 0;
                    usrReporTurnOverBrokerage.cboBrokB.SelectedIndex = 0;
                    dxWindow.ShowDialog();
                }
            };

            // A null record number with MastType true and BrokType false asks the view service for
            // the code list used by the range combos.
            mClient.GetTurnoverBrokerageViewAsync(null, MastType, BrokType, "", "", tcOptionType, null);
        }

        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                usrReporTurnOverBrokerage.ccboOutput.Focus();
            });
        }

        /// <summary>
        /// Clears the window reference so a later print builds a new dialog.
        /// </summary>
        private void dxBillPrint_Closed(object sender, System.EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Validates the dialog and maps OutputIndex to a print option name: 0 → "Printer", 1 →
        /// "File", 2 → "Window Preview", 3 → "Dos Preview", anything else → an empty string. The
        /// window is closed before the report request starts.
        /// </summary>
        private void usrReportTurnOverBrokerage_OkClickEvent(object sender, System.EventArgs e)
        {
            string lcBroker = string.Empty;
            string cRange = string.Empty;
            string Order = string.Empty;

            // The dialog passes its option object as the sender, so the print settings are read
            // from it rather than from the dialog controls.
            _PrintOptionsSC = (PrintOptionsSC)sender;

            // Validate for From Code and To Code - it cannot be empty when checkbox value is false

            if ((usrReporTurnOverBrokerage.chkEntAcc.IsChecked == false) && (usrReporTurnOverBrokerage.cboBrokA.Text.Trim() == string.Empty || usrReporTurnOverBrokerage.cboBrokB.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
            }
            else
            {
                dxWindow.Content = null;
                dxWindow.Close();
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                if (_PrintOptionsSC.PrintOption != null)
                {
                    Function_chkCriteria();
                }
                else
                    MessageHelper.Show("Output Type not Selected");
            }
        }

        /// <summary>
        /// Builds the report request. The code range is sent as "From|To", for example "A01|B05",
        /// when the entire-code box is unchecked, and as empty otherwise. The copy count is used
        /// only for printer or file output; previews get 1. Order is "Alphabetical" when rdAlpha is
        /// checked, else "CodeWise". The print option name goes as the call's user state.
        /// </summary>
        public void Function_chkCriteria()
        {
            IsLoading = true;

            string lcBroker = string.Empty;
            int lnReportCopies;
            string cRange;

            if (usrReporTurnOverBrokerage.chkEntAcc.IsChecked == false &&
                !String.IsNullOrWhiteSpace(usrReporTurnOverBrokerage.cboBrokA.Text.Trim()) &&
                !String.IsNullOrWhiteSpace(usrReporTurnOverBrokerage.cboBrokA.Text.Trim()))
            {
                lcBroker = usrReporTurnOverBrokerage.cboBrokA.Text + "|" +
                           usrReporTurnOverBrokerage.cboBrokB.Text;
            }
            
            lnReportCopies = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;

            cRange = usrReporTurnOverBrokerage.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosTurnOverBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosTurnOverBrokerageCompletedEventArgs>(mDos_GetDosTurnOverBrokerageCompleted);
            mDos.GetDosTurnOverBrokerageAsync(lcBroker, _PrintOptionsSC.cFileName, lnReportCopies, _PrintOptionsSC.OutputIndex, cRange, "", tcOptionType, _PrintOptionsSC.PrintOption);
        }

        /// <summary>
        /// Routes the report result by the user state set in Function_chkCriteria. "Window Preview"
        /// unzips the XML and fills the report parameters for an on-screen report. "Dos Preview",
        /// "File" and "Printer" pass the zip to PrintFactory.
        /// </summary>
        void mDos_GetDosTurnOverBrokerageCompleted(object sender, ReportDataProxy.GetDosTurnOverBrokerageCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.GetDosTurnOverBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosTurnOverBrokerageCompletedEventArgs>(mDos_GetDosTurnOverBrokerageCompleted);

            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error) == true)
            {
                string lcBroker = string.Empty;

                if (usrReporTurnOverBrokerage.chkEntAcc.IsChecked == false &&
                usrReporTurnOverBrokerage.cboBrokA.Text.Trim() != string.Empty &&
                usrReporTurnOverBrokerage.cboBrokB.Text.Trim() != string.Empty)
                {
                    // Rebuilds the same "From|To" filter text as the request, so the preview shows
                    // the range that was printed.
                    lcBroker = usrReporTurnOverBrokerage.cboBrokA.Text + "|" +
                               usrReporTurnOverBrokerage.cboBrokB.Text;
                }

                DeCompressor.UnZipFile(e.Result, ".xml");

                TurnOverBrokerageReport xr1 = new FenraTo.Web.Reports.TurnOverBrokerageReport();

                xr1.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                xr1.Parameters["pcTelnoFen"].Visible = false;
                xr1.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                xr1.Parameters["pcCompanyAdd"].Visible = false;
                xr1.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                xr1.Parameters["pcCompanyAdd1"].Visible = false;

                xr1.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                xr1.Parameters["lcFinancialYear"].Visible = false;

                xr1.Parameters["lcFilterString"].Visible = false;
                xr1.Parameters["lcFilterString"].Value = lcBroker;

                xr1.Parameters["pcOrderBy"].Value = usrReporTurnOverBrokerage.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";

                // The report's XML parameter is the zip name with ".zip" removed; for example
                // "TB123.zip" becomes "TB123".
                xr1.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(xr1, this, null, true);
            }

            if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
            {
                //Used in Dos XtraReport and Interface for DirectPrint/File/Dos Preview 
                if (DeCompressor.ErrorHandle(e.Error) == true)
                {
                    // Print type codes: "File" → 2, "Printer" → 1, and "Dos Preview" → 4.
                    int printtype = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, printtype, null, true);
                }
            }
        }
        /// <summary>
        /// Creates the preview document from the model and shows it in a new tab titled for this
        /// report.
        /// </summary>
        void PrintReport(ReportPreviewModel model)
        {
            DocumentPreview preview = new DocumentPreview();
            preview.Model = model;
            model.CreateDocument();
            base.AddTabItem(preview, String.Format("TurnOver Brokerage Master Report"));
        }

        #region Generate Method

        /// <summary>
        /// Sets up the 14 search box columns; headers, widths, data types and field names are
        /// matched by position. "Browse" and "Excel" differ only in column 3 (NBROKDEFAULT with
        /// type "K" versus BROKDEFAULT with "C") and in the type codes used for the start and end
        /// columns.
        /// </summary>
        void GenerateBrowseWindow(string lcBrExcel)
        {
            mSearchBox.SetTitle("Browse TurnOver Brokerage Master");
            mSearchBox.SetFieldHeader("Code", "Description", "Default", "M.Brokerage", "Start", "End", "Jobbing Brokerage", "Rs. / %", "Delivery Brokerage", "Rs. / %", "Jobbing-Futures Sharing", "Rs. / %", "Delivery-Options Sharinge", "Rs. / %");

            mSearchBox.SetColumnWidth("80", "170", "60", "120", "120", "120", "140", "70", "140", "70", "140", "70", "140", "70");
            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType("C", "C", "K", "N", "N", "N", "N4", "C", "N4", "C", "N4", "C", "N4", "C");
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "NBROKDEFAULT", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS", "JOBBINGSHAREPER", "JOBRSORPER", "DELIVERYSHAREPER", "DELRSORPER");    
            }
            else
            {
                mSearchBox.SetDataType("C", "C", "C", "N", "N2", "N2", "N4", "C", "N4", "C", "N4", "C", "N4", "C");    
                mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "BROKDEFAULT", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS", "JOBBINGSHAREPER", "JOBRSORPER", "DELIVERYSHAREPER", "DELRSORPER");    
            }
            
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");                                       
        }

        #endregion
        #endregion
        #endregion

        #region Excel

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// Exports all records to Excel through a hidden search box. The grid is filled by
        /// BrowseRecords("Excel"), and the browse handler runs the export once the data arrives.
        /// Errors are written to the error log rather than shown.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new SearchBox();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open(true);
                    BrowseRecords("Excel");
                }
                
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        #endregion

        #region Browse
        /// <summary>
        /// Requests browse rows from the server. tcCalledFor is sent both as a parameter and as the
        /// user state, so the completed handler knows whether to show the grid or export it.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTurnOverBrokerageBrowseCompleted += new EventHandler<GetTurnOverBrokerageBrowseCompletedEventArgs>(mClient_GetTurnOverBrokerageBrowseCompleted);
                mClient.GetTurnOverBrokerageBrowseAsync("","",tcOptionType,tcCalledFor,"", tcCalledFor);
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Fills the search box with the browse rows, then either opens it as a tab (the "Browse
        /// Window" tab is added only if it is not already open) or exports it to Excel. In both
        /// cases it detaches itself first.
        /// </summary>
        void mClient_GetTurnOverBrokerageBrowseCompleted(object sender, GetTurnOverBrokerageBrowseCompletedEventArgs e)
        {
            mClient.GetTurnOverBrokerageBrowseCompleted -= new EventHandler<GetTurnOverBrokerageBrowseCompletedEventArgs>(mClient_GetTurnOverBrokerageBrowseCompleted);

            List<ListContainer> lo_result;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lo_result, true))
            {
                List<GetTurnOverBrokerageBrowse> loBrowse = DeCompressor.Execute<List<GetTurnOverBrokerageBrowse>>(lo_result[0].ListItem);

                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loBrowse;


                if (e.UserState.Equals("Browse"))
                {
                    // Column 2 is made read-only so the default flag cannot be edited in the
                    // browse grid.
                    mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    mSearchBox.GridView.ReportCode = "370";
                    if (ContainsTab(string.Format("{0}-Browse Window", TitleHint)) == false)
                        base.AddTabItem(mSearchBox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                }
                else if(e.UserState.Equals("Excel"))
                {
                    // The filter is cleared before export so every row goes into the workbook;
                    // BROKNAME and BROKDEFAULT are sent as group columns with "Cyan|Yellow|" band
                    // colours, and a non-blank return text is shown to the user.
                    mSearchBox.GridControl.FilterString = string.Empty;
                    String lcTitle = "TurnOver Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    string groupcolumns = "BROKNAME|BROKDEFAULT|";
                    string bandcolor = "Cyan|Yellow|";
                    string lcws = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "TurnOverBrokerage", "TurnOverBrokerage", lcTitle, CurrentCompany.Telnofen, groupcolumns, bandcolor, AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(lcws))
                        MessageHelper.Show(lcws, "Excel");

                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtBrokCode.Focus();
                    });
                }
            }
        }
        #endregion

        #region Value/Data Control Related
        /// <summary>
        /// When a code is picked in the lookup, the screen loads that code and device with a
        /// "Search" request. lnPopUpClosed = 2 makes the response bind the slabs, and the pager is
        /// moved to the picked row's NROWNUMBER. Closing without a selection does nothing.
        /// </summary>
        private void lkpTurnOvrBrokCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (lkpBrokCode.SelectedItem == null)
                {
                    return;
                }
                else
                {
                    lnPopUpClosed = 2;
                    string lcBrokCode = (lkpBrokCode.SelectedItem as GetTurnOverBrokerage).BROKCODE;
                    string lcDevice = (lkpBrokCode.SelectedItem as GetTurnOverBrokerage).CDEVICE;
                    FillRecords("Search", true, lcBrokCode, lcDevice);
                    lkpBrokCode.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;
                    int lnSelectedIndex= lkpBrokCode.SelectedIndex;
                    ln_RecNo = lnSelectedIndex;
                    
                    CurrentRecordNumber = (lkpBrokCode.SelectedItem as GetTurnOverBrokerage).NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    myPager._CurrRec = CurrentRecordNumber.Value;

                    DevExpress.Xpf.Editors.ComboBoxEdit ComboEditItem = new DevExpress.Xpf.Editors.ComboBoxEdit();
                    
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtBrokCode.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        #endregion

        #region Grid Related

        /// <summary>
        /// Runs the grid's Tab key handling in Insert or Update mode when the view has no
        /// validation error. Tab on the last column of the last row adds a slab, unless that row
        /// already ends at MAXLIMITRS. Tab on any row but the last re-chains the next row's start
        /// from this row's end. dEndRS is read on entry, before the edit is committed below, and is
        /// written back when the new end is rejected.
        /// </summary>
        private void GrConTOBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;
            double dEndRS = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs))
            {
                if (view.ValidationError == null)
                {
                    if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                    {
                        double dStart = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                        double dEnd = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");

                        if (dEnd != MAXLIMITRS)
                        {
                            // After CreateRow the focus goes to the new last row's first column,
                            // ready to edit the next slab.
                            CreateRow();
                            view.MoveLastRow();
                            grid.CurrentColumn = grid.Columns[0];
                        }
                    }
                }
            }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs))
            {
                if (view.ValidationError == null)
                {
                    if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                    {
                        GrConTOBrok.View.CommitEditing();

                        double dStart = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                        
                        double dNewEnd = 0;

                        if (e.KeyEventArgs.Key == System.Windows.Input.Key.Enter || e.KeyEventArgs.Key == System.Windows.Input.Key.Tab)
                        {
                            // The end value is read again after CommitEditing so the check sees
                            // the value just typed.
                            dNewEnd = double.Parse((GrConTOBrok.GetFocusedRowCellValue("ENDRS")).ToString());

                            // An end equal to MAXLIMITRS closes the slab table: every row after
                            // the current one is removed. For example, with four rows and row 1
                            // set to the limit, rows 2 and 3 are collected and removed from
                            // loBrowse22.
                            if (dNewEnd == MAXLIMITRS)
                            {
                                GrConTOBrok.View.CommitEditing();
                                grVwTOBrok.MoveNextRow();
                               
                                // Rows are collected into a separate list first and removed
                                // afterwards, because removing while walking by row handle would
                                // shift the handles still to be read.
                                ObservableCollection<GetTurnOverBrokerageDetails> loCollecttion = new ObservableCollection<GetTurnOverBrokerageDetails>();
                                int lnLastRow = GrConTOBrok.VisibleRowCount - 1;
                                for (int lnRow = grVwTOBrok.FocusedRowHandle; lnRow <= lnLastRow; lnRow++)
                                {
                                    loCollecttion.Add(GrConTOBrok.GetRow(lnRow) as GetTurnOverBrokerageDetails);
                                }
                                foreach (GetTurnOverBrokerageDetails item in loCollecttion)
                                {
                                    bool Success = loBrowse22.Remove(item);
                                }
                                GrConTOBrok.RefreshData();
                                grVwTOBrok.MoveFirstRow();
                            }
                            else
                            {
                                if(dNewEnd < dStart)
                                {
                                    MessageHelper.Show("End Slab Rate cannot be Zero & and Should be Greater than Start Slab Rate", "Error", grVwTOBrok);
                                    GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS", dEndRS);
                                }
                                else
                                {
                                    // Sets the next row's start to this end plus 0.01, then
                                    // returns to the edited row and moves to its next cell. For
                                    // example, an end of 50000 gives the next row a start of
                                    // 50000.01.
                                    GrConTOBrok.View.CommitEditing();
                                    grVwTOBrok.MoveNextRow();
                                    GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", dNewEnd + 0.01);
                                    grVwTOBrok.MovePrevRow();
                                    grVwTOBrok.MoveNextCell();
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// True when Tab is pressed in a visible column on any row except the last visible one.
        /// </summary>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 &&
                grid.CurrentColumn.Visible &&
                e.Key == System.Windows.Input.Key.Tab;
        }

        /// <summary>
        /// True only for Tab in the last visible column of the last visible row, which is the point
        /// where a new slab is appended. It returns false when no column is current.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
            {
                return false;
            }

            return view.FocusedRowHandle == grid.VisibleRowCount - 1 &&
                grid.CurrentColumn.Visible &&
                grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 &&
                e.Key == System.Windows.Input.Key.Tab;
        }

        /// <summary>
        /// Validates the focused slab and appends a blank one after it. The end must be non-zero,
        /// not below its start and not above MAXLIMITRS, and both rates must be non-zero. Each
        /// failure shows a message, returns focus to the grid and adds nothing. On success the new
        /// row's start is the focused end plus 0.01.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double dStart = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                double dEnd = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
                double dBrok = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRATE");
                string tcBrok = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRS");
                double dDBrok = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRATE");
                string tcDBrok = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRS");

                if (dEnd == 0)
                {
                    ErrorWindow.Result lo_Result = MessageHelper.Show("End Slab Rate Cannot be Zero", "End Slab Rate Problem", MsgBoxBtnType.Ok);
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        GrConTOBrok.Focus();
                    });
                    return;
                }
                else if (dEnd < dStart)
                {
                    ErrorWindow.Result lo_Result = MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "End Slab Rate Problem", MsgBoxBtnType.Ok);
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        GrConTOBrok.Focus();
                    });
                    return;
                }
                else if (dEnd > MAXLIMITRS)
                {
                    ErrorWindow.Result lo_Result = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999999.99", "End Slab Rate Problem", MsgBoxBtnType.Ok);
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        GrConTOBrok.Focus();
                    });
                    return;
                }
                else if (dBrok == 0)
                {
                    ErrorWindow.Result lo_Result = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Brokerage Slab Rate Problem", MsgBoxBtnType.Ok);
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        GrConTOBrok.Focus();
                    });
                    return;
                }
                else if (dDBrok == 0)
                {
                    ErrorWindow.Result lo_Result = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Brokerage Slab Rate Problem", MsgBoxBtnType.Ok);
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        GrConTOBrok.Focus();
                    });
                    return;
                }
                else
                {
                    // Raised only here; it marks that a slab row was added through key handling.
                    llNewRow = true;
                    loBrowse22.Add(new GetTurnOverBrokerageDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs.", DBROKRATE = 0.00, DBROKRS = "Rs.", JOBBINGSHAREPER = 0.00, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0.00, DELRSORPER = "Rs." });
                    // ItemsSource is assigned again and editing committed before moving to the
                    // last row, so the new slab's start is written to that row.
                    GrConTOBrok.ItemsSource = loBrowse22;
                    GrConTOBrok.View.CommitEditing();
                    grVwTOBrok.MoveLastRow();
                    GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", dEnd + 0.01);
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["ENDRS"];
                }
            }

        }

        private void GridColumn_Validate(object sender, GridCellValidationEventArgs e)
        {

        }

        private void GridColumn_Validate1(object sender, GridCellValidationEventArgs e)
        {

        }

        #endregion

        /// <summary>
        /// Commits as soon as the ENDRS editor closes, so handlers that read ENDRS through
        /// GetCellValue see the new value.
        /// </summary>
        private void grVwTO_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName != "ENDRS") return;
            GrConTOBrok.View.CommitEditing();
        }

        /// <summary>
        /// Start amounts are never edited by hand; they are always derived from the previous slab's
        /// end.
        /// </summary>
        private void grVwTO_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Deletes the focused slab in Insert or Update mode. Row 0 is protected, so the table
        /// always keeps its first slab.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwTOBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                    return;
                }
                else
                {
                    grVwTOBrok.DeleteRow(grVwTOBrok.FocusedRowHandle);
                }
            }
        }

        /// <summary>
        /// Menu version of CreateRow with the same checks in the same order. On failure it moves
        /// the current column back to the end column instead of returning focus to the grid. On
        /// success it appends a slab starting 0.01 above the focused end.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double dStart = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                double dEnd = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
                double dBrok = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRATE");
                string tcBrok = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRS");
                double dDBrok = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRATE");
                string tcDBrok = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DBROKRS");

                if (dEnd == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                }
                else if (dEnd < dStart)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                }
                else if (dEnd > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999999.99");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                }
                else if (dBrok == 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                }
                else if (dDBrok == 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                }
                else
                {
                    loBrowse22.Add(new GetTurnOverBrokerageDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs.", DBROKRATE = 0.00, DBROKRS = "Rs.", JOBBINGSHAREPER = 0.00, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0.00, DELRSORPER = "Rs." });
                    GrConTOBrok.ItemsSource = loBrowse22;
                    GrConTOBrok.View.CommitEditing();
                    grVwTOBrok.MoveLastRow();
                    GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", dEnd + 0.01);
                    GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["ENDRS"];
                }
            }
        }

        private void grVwTOBrok_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            
        }

        /// <summary>
        /// Reacts only to changes in the "Opposrs" column in Insert or Update mode. It runs the
        /// same slab checks as CreateRow, reading the delivery values from DSQUARE and DSQRS, and
        /// appends a new slab only when the end is below MAXLIMITRS.
        /// </summary>
        private void grVwTO_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            string lcColName = e.Column.FieldName;
            if (lcColName == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double dStart = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS");
                    double dEnd = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "ENDRS");
                    double dBrok = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRATE");
                    string tcBrok = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "BROKRS");
                    double dDBrok = (double)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DSQUARE");
                    string tcDBrok = (string)GrConTOBrok.GetCellValue(grVwTOBrok.FocusedRowHandle, "DSQRS");

                    if (dEnd == 0)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                        return;
                    }
                    else if (dEnd < dStart)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                        return;
                    }
                    else if (dEnd > MAXLIMITRS)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999999.99");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Endrs"];
                        return;
                    }
                    else if (dBrok == 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Brokrate"];
                        return;
                    }
                    else if (dDBrok == 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["Brokrate"];
                        return;
                    }
                    else if (dEnd != MAXLIMITRS)
                    {
                        loBrowse22.Add(new GetTurnOverBrokerageDetails() { STARTS = 0.01, ENDRS = 0.00, BROKRATE = 0.00, BROKRS = "Rs.", DBROKRATE = 0.00, DBROKRS = "Rs.", JOBBINGSHAREPER = 0.00, JOBRSORPER = "Rs.", DELIVERYSHAREPER = 0.00, DELRSORPER = "Rs." });
                        GrConTOBrok.ItemsSource = loBrowse22;
                        GrConTOBrok.View.CommitEditing();
                        grVwTOBrok.MoveLastRow();
                        GrConTOBrok.SetCellValue(grVwTOBrok.FocusedRowHandle, "STARTS", dEnd + 0.01);
                        GrConTOBrok.CurrentColumn = GrConTOBrok.Columns["ENDRS"];
                    }
                }
            }
        }

        #region FillRecords
        /// <summary>
        /// Starts a view request. cCalledFor selects how the response is used and is also the user
        /// state: "Normal", "Search", "Browse", "Excel" or "Fetching". Browse/Excel reuse the
        /// cached header list when it holds more than one row. A search with no code, or a
        /// Browse/Excel without a cached list, asks for all codes. SearchRecord sends record number
        /// 0; otherwise the number is null.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode, string lcDevice)
        {
            try
            {
                string tcOption = string.Empty;
                Boolean All = false;
                // The form is made read-only before every load, so loaded data cannot be edited
                // until Add or Edit unlocks it.
                EnableDisableControls(true);
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {

                    if (loTurnOverBrok.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loTurnOverBrok;
                        return;
                    }
                    else
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        All = true;

                    }
                }
                else if (cCalledFor == "Search")
                {
                    if (string.IsNullOrEmpty(lcOowncode))
                    {
                        All = true;

                    }
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTurnoverBrokerageViewCompleted += new EventHandler<GetTurnoverBrokerageViewCompletedEventArgs>(mClient_GetTurnoverBrokerageViewCompleted);

                if (SearchRecord)
                {
                    mClient.GetTurnoverBrokerageViewAsync(0, All, SearchRecord, lcOowncode, lcDevice, tcOptionType, cCalledFor);
                }
                else
                {
                    mClient.GetTurnoverBrokerageViewAsync(null, All, SearchRecord, lcOowncode, lcDevice, tcOptionType, cCalledFor);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Common handler for view responses. It stores the role buttons, maximum brokerage and
        /// header list. For non-search states it updates the record count, and it re-initializes
        /// the pager only for "Normal". It then routes by user state: browse/excel grid, lookup
        /// list, or binding the form and slabs for "Normal" and "Fetching". The loading flags are
        /// cleared even when the response failed.
        /// </summary>
        void mClient_GetTurnoverBrokerageViewCompleted(object sender, GetTurnoverBrokerageViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetTurnoverBrokerageViewCompleted -= new EventHandler<GetTurnoverBrokerageViewCompletedEventArgs>(mClient_GetTurnoverBrokerageViewCompleted);

            List<ListContainer> lo_result;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lo_result, true))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);

                List<GetTurnOverMaxBrokAllowed> loMaxBrokAllowed = DeCompressor.Execute<List<GetTurnOverMaxBrokAllowed>>(lo_result[2].ListItem);

                loTurnOverBrok = DeCompressor.Execute<List<GetTurnOverBrokerage>>(lo_result[0].ListItem);

                // Search results are a lookup list rather than the full record set, so they leave
                // the pager count unchanged.
                if (e.UserState.Equals("Search") == false)
                {
                    if (loTurnOverBrok.Count > 0)
                        ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal"))
                        myPager.InitializePager(ln_MaxRecNo);
                }

                // A missing or empty list leaves the previous lnMaxBrokAllowed in place.
                if (loMaxBrokAllowed != null && loMaxBrokAllowed.Count > 0)
                    lnMaxBrokAllowed = Convert.ToDouble(loMaxBrokAllowed[0].MAXBROKALLOWED);

                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loTurnOverBrok;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loTurnOverBrok;
                }
                else if (e.UserState.Equals("Search"))
                {
                    lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetTurnOverBrokerage>>(lo_result[0].ListItem);
                    lkpBrokCode.PopupWidth = 360;
                    lkpBrokCode.PopupHeight = 440;

                    if (loTurnOverBrok.Count > 0)
                        LayoutRoot.DataContext = loTurnOverBrok[0];

                    // With lnPopUpClosed = 1 (search just opened) only the lookup is filled and
                    // focused. With 2 (a code was picked) the slab grid is bound to that code's
                    // details.
                    if (lnPopUpClosed == 2)
                    {
                        loBrowse22 = new ObservableCollection<GetTurnOverBrokerageDetails>(DeCompressor.Execute<List<GetTurnOverBrokerageDetails>>(lo_result[1].ListItem));
                        GrConTOBrok.ItemsSource = loBrowse22;
                        ctxtBrokCode.Visibility = System.Windows.Visibility.Visible;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokCode.Focus();
                        });
                    }
                    else
                    {
                        lkpBrokCode.Focus();
                    }
                }
                else
                {
                    // "Normal" and "Fetching" arrive here. The first header row fills the form,
                    // BROKDEFAULT "Y" ticks the default box, and the detail list becomes the new
                    // slab collection. An empty header list shows a message instead.
                    if (loTurnOverBrok.Count > 0)
                    {
                        IsLoading = false;

                        LayoutRoot.DataContext = loTurnOverBrok[0];

                        if (loTurnOverBrok[0].BROKDEFAULT == "Y")
                        {
                            chkSetDefault.IsChecked = true;
                        }
                        else
                        {
                            chkSetDefault.IsChecked = false;
                        }

                        var Detail = DeCompressor.Execute<List<GetTurnOverBrokerageDetails>>(lo_result[1].ListItem);
                        var MasterVariable = new ObservableCollection<GetTurnOverBrokerageDetails>(Detail);
                        loBrowse22 = MasterVariable;
                        GrConTOBrok.ItemsSource = loBrowse22;

                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokCode.Focus();
                        });
                    }
                    else
                    {
                        MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                    }

                    IsLoading = false;
                }
            }
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Loads the record at the given pager position with the "Fetching" state, so the shared
        /// completed handler binds it like a normal load without resizing the pager.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTurnoverBrokerageViewCompleted += new EventHandler<GetTurnoverBrokerageViewCompletedEventArgs>(mClient_GetTurnoverBrokerageViewCompleted);
                mClient.GetTurnoverBrokerageViewAsync(nRecordNo, false, false, "", "", tcOptionType, "Fetching");
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region  Enable/Disable control
        /// <summary>
        /// true makes every header editor read-only and locks all ten grid columns; false unlocks
        /// the editors and columns 1 to 9, while column 0 always stays locked. It always returns
        /// null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtBrokCode.IsReadOnly = tcEnable;
            ctxtBrokDescription.IsReadOnly = tcEnable;
            chkSetDefault.IsReadOnly = tcEnable;
            ntxtSubscriptionCharges.IsReadOnly = tcEnable;
            cbSubscriptionInterval.IsReadOnly = tcEnable;
            
            ntxtFreeIntraDayTurnOver.IsReadOnly = tcEnable;
            ntxtFreeDeliveryTurnOver.IsReadOnly = tcEnable;
            cbTurnOverCalculation.IsReadOnly = tcEnable;
            ntxtCrossBrokApply.IsReadOnly = tcEnable;
            cbTurnOverInterval.IsReadOnly = tcEnable;
            cbBothSide.IsReadOnly = tcEnable;
            ntxtMinBrokerage.IsReadOnly = tcEnable;

            if (tcEnable == true)
            {
                GrConTOBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;                
                GrConTOBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConTOBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTOBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTOBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }

            return null;
        }


        /// <summary>
        /// Checks the record before save and, on success, serializes the slabs into lcBrokdetail.
        /// Every failure cancels the crud transaction, shows a message against the offending
        /// control and returns false. In order: code and description must be non-blank, the minimum
        /// brokerage not negative (blank counts as 0), and at least one slab row must exist.
        /// </summary>
        public bool ValidateControls()
        {
            if (ctxtBrokCode.Text.Trim() == "")
            {
                crud.CancelTransaction();
                MessageHelper.Show("Brokerage Code Cannot be Left Empty", "Message", ctxtBrokCode);
                return false;
            }
            else if (ctxtBrokDescription.Text.Trim() == "")
            {
                crud.CancelTransaction();
                MessageHelper.Show("Brokerage Description Cannot be Left Empty", "Message", ctxtBrokDescription);
                return false;
            }
            else if (Convert.ToDouble(ntxtMinBrokerage.Text.ToString() == "" ? "0" : ntxtMinBrokerage.Text) < 0)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Minimum Daily Brokerage cannot be Less than Zero", "Message", ntxtMinBrokerage);
                return false;
            }
            else if (GrConTOBrok.VisibleRowCount == 0)
            {
                crud.CancelTransaction();
                MessageHelper.Show("No Brokerage Slab Details Has been Added", "Message", grVwTOBrok);
                return false;
            }
            else
            {
                string cBrokStartRsY = GrConTOBrok.GetCellValue(0, GrConTOBrok.Columns[1]).ToString().Trim();

                // A single row whose column 1 value equals MAXLIMITRS skips the per-row rate
                // checks and the final end check.
                if (GrConTOBrok.VisibleRowCount == 1 && Convert.ToDouble(cBrokStartRsY) == MAXLIMITRS)
                {
                    string cBrokAlr = GrConTOBrok.GetCellValue(0, GrConTOBrok.Columns[2]).ToString().Trim();
                    string cBrokRow = GrConTOBrok.GetCellValue(0, GrConTOBrok.Columns[3]).ToString().Trim();
                    
                }
                else
                {
                    double dEndRS = 0;
                    int iLok = 0;
                    bool bFlag = false;

                    // Walks every slab. When lnMaxBrokAllowed is non-zero, a zero rate stops with
                    // code 1 and a rate above the allowed maximum stops with code 2. The unit test
                    // accepts only "%" or "Rs.". After the loop, dEndRS holds the last row's
                    // column 1 value.
                    for (int li_Row = 0; li_Row <= GrConTOBrok.VisibleRowCount - 1; li_Row++)
                    {
                        dEndRS = (double)GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[1]);

                        double dBrokRate = (double)GrConTOBrok.GetCellValue(li_Row, "BROKRATE");
                        string lcBrokRs = (string)GrConTOBrok.GetCellValue(li_Row, "BROKRS");

                        double dDBrokRate = (double)GrConTOBrok.GetCellValue(li_Row, "DBROKRATE");
                        string lcDBrokRs = (string)GrConTOBrok.GetCellValue(li_Row, "DBROKRS");

                        double dJobBrokPer = (double)GrConTOBrok.GetCellValue(li_Row, "JOBBINGSHAREPER");
                        string lcJobRsPerCol = (string)GrConTOBrok.GetCellValue(li_Row, "JOBRSORPER");

                        double dDelBrokPer = (double)GrConTOBrok.GetCellValue(li_Row, "DELIVERYSHAREPER");
                        string lcDelRsPerCol = (string)GrConTOBrok.GetCellValue(li_Row, "DELRSORPER");


                        if (lnMaxBrokAllowed!=0 && dBrokRate == 0 && (lcBrokRs == "%" || lcBrokRs == "Rs.") ||
                            lnMaxBrokAllowed != 0 && dDBrokRate == 0 && (lcBrokRs == "%" || lcBrokRs == "Rs."))
                        {
                            iLok = 1;
                            bFlag = true;
                            break;
                        }
                        else if (lnMaxBrokAllowed != 0 && dBrokRate > lnMaxBrokAllowed && (lcBrokRs == "%" || lcBrokRs == "Rs.") ||
                            lnMaxBrokAllowed != 0 && dDBrokRate > lnMaxBrokAllowed && (lcBrokRs == "%" || lcBrokRs == "Rs."))
                        {
                            iLok = 2;
                            bFlag = true;
                            break;
                        }
                    }

                    if (bFlag)
                    {
                        crud.CancelTransaction();
                        if (iLok == 1)
                        {
                            MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Message", grVwTOBrok);
                        }
                        else if (iLok == 2)
                        {
                            MessageHelper.Show("Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel", "Message", grVwTOBrok);
                        }
                        return false;
                    }


                    else if (dEndRS != MAXLIMITRS)
                    {
                        crud.CancelTransaction();
                        MessageHelper.Show("End Slab Rate of Rs 9999999999999.99 not Entered", "Message", grVwTOBrok);
                        return false;
                    }
                }

                string lcUserAction = string.Empty;
                lcBrokdetail = string.Empty;

                // Joins each row's ten column values, plus a user action, with '~' and ends the
                // row with "~|". For example, a row with an empty action gives "v0~v1~...~v9~~|".
                // Rows are concatenated in grid order.
                for (int li_Row = 0; li_Row <= GrConTOBrok.VisibleRowCount - 1; li_Row++)
                {
                    string cBrokCode = string.Empty;
                    string cBrokStartRs = string.Empty;
                    string cBrokEndRs = string.Empty;
                    string cBrokAlrRs = string.Empty;
                    string cBrokAlrRsTag = string.Empty;
                    string cBrokRowRs = string.Empty;
                    string cBrokRowRsTag = string.Empty;
                    string cJobBrokAlrRs = string.Empty;
                    string cJobBrokRowRs = string.Empty;
                    string cDliveryBrokAlrRs = string.Empty;


                    cBrokCode = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[0]).ToString().Trim();
                    cBrokStartRs = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[1]).ToString().Trim();
                    cBrokEndRs = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[2]).ToString().Trim();
                    cBrokAlrRs = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[3]).ToString().Trim();
                    cBrokAlrRsTag = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[4]).ToString().Trim();
                    cBrokRowRs = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[5]).ToString().Trim();
                    cBrokRowRsTag = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[6]).ToString().Trim();
                    cJobBrokAlrRs = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[7]).ToString().Trim();
                    cJobBrokRowRs = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[8]).ToString().Trim();
                    cDliveryBrokAlrRs = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[9]).ToString().Trim();

                    // Column 10 supplies the action only when CurrCRUDState equals "Update";
                    // otherwise an empty action is written.
                    if (CurrCRUDState.ToString() == "Update")
                    {
                        lcUserAction = GrConTOBrok.GetCellValue(li_Row, GrConTOBrok.Columns[10]).ToString().Trim();
                    }
                    else
                    {
                        lcUserAction = "";
                    }

                    lcBrokdetail += cBrokCode + "~" + cBrokStartRs + "~" + cBrokEndRs + "~" + cBrokAlrRs + "~" + cBrokAlrRsTag + "~" + cBrokRowRs + "~" + cBrokRowRsTag + "~" + cJobBrokAlrRs + "~" + cJobBrokRowRs + "~" + cDliveryBrokAlrRs + "~" + lcUserAction + "~|";
                }

                return true;
            }
        }

        /// <summary>
        /// Builds the update request from the header controls, treating blank numeric fields as 0.
        /// The user action is the first letter of CurrCRUDState: "Inserted" → "I", "Updated" → "U",
        /// "Deleted" → "D". CurrCRUDState must therefore be non-empty, and the crud callbacks set
        /// it before save or delete. The slab data is lcBrokdetail as last built by
        /// ValidateControls.
        /// </summary>
        private TurnOverBrokerageMasterParam Assign()
        {
            string lcBrokCode = ctxtBrokCode.Text;
            string lcBrokDecription = ctxtBrokDescription.Text;
            string lcChkSetDefault = chkSetDefault.IsChecked == true ? "Y" : "N";

            double lnMinBrokRs = Convert.ToDouble(ntxtMinBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMinBrokerage.Text);
            double lnInitChargeRs = Convert.ToDouble(ntxtSubscriptionCharges.Text.Trim() == string.Empty ? "0" : ntxtSubscriptionCharges.Text);
            string lcInitIntervalStr = cbSubscriptionInterval.Text;
            double lnFreeIntradayVol = Convert.ToDouble(ntxtFreeIntraDayTurnOver.Text.Trim() == string.Empty ? "0" : ntxtFreeIntraDayTurnOver.Text);
            double lnFreeDeliveryVol = Convert.ToDouble(ntxtFreeDeliveryTurnOver.Text.Trim() == string.Empty ? "0" : ntxtFreeDeliveryTurnOver.Text);
            string lcTOverChrgStr = cbTurnOverCalculation.Text;
            string lcTOverIntervalStr = cbTurnOverInterval.Text;
            string lcMinTOverBothSideStr = cbBothSide.Text;
            double lnCrossBrokRs = Convert.ToDouble(ntxtCrossBrokApply.Text.Trim() == string.Empty ? "0" : ntxtCrossBrokApply.Text);
            
            TurnOverBrokerageMasterParam Pass = new TurnOverBrokerageMasterParam
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState.ToString()).Substring(0, 1),
                icbrokcode = lcBrokCode,
                icbrokname = lcBrokDecription,
                icbrokdefault = lcChkSetDefault,
                inmonthlycharges = lnInitChargeRs,
                icchargesinterval = lcInitIntervalStr,
                infreeintradayvolume = lnFreeIntradayVol,
                infreedeliveryvolume = lnFreeDeliveryVol,
                incontractbrok = lnMinBrokRs,
                icturnschemetype = lcTOverChrgStr,
                icturninterval = lcTOverIntervalStr,
                icbrokdetail = lcBrokdetail,
                icminimumonbothside = lcMinTOverBothSideStr,
                incrossbrokapply = lnCrossBrokRs
            };
            return Pass;
        }

        #endregion
        #endregion

         #region Global Events and Methods

        #region KeyDown Events

        /// <summary>
        /// Space opens the combo's popup; the four combos share this pattern.
        /// </summary>
        private void cbSubscriptionInterval_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }

        /// <summary>
        /// Keeps the popup shut while the form is read-only, so the value cannot be changed from
        /// the list.
        /// </summary>
        private void cbSubscriptionInterval_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbSubscriptionInterval.IsReadOnly == true)
            {
                cbSubscriptionInterval.IsPopupOpen = false;
            }
            else
            {
                cbSubscriptionInterval.IsPopupOpen = true;
            }
        }

        private void cbTurnOverCalculation_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void cbTurnOverCalculation_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbTurnOverCalculation.IsReadOnly == true)
            {
                cbTurnOverCalculation.IsPopupOpen = false;
            }
            else
            {
                cbTurnOverCalculation.IsPopupOpen = true;
            }
        }

        private void cbTurnOverInterval_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }

        /// <summary>
        /// The popup is allowed or blocked based on cbTurnOverCalculation's read-only state.
        /// EnableDisableControls sets both combos together, so they normally match.
        /// </summary>
        private void cbTurnOverInterval_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbTurnOverCalculation.IsReadOnly == true)
            {
                cbTurnOverInterval.IsPopupOpen = false;
            }
            else
            {
                cbTurnOverInterval.IsPopupOpen = true;
            }
        }

        private void cbBothSide_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void cbBothSide_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbBothSide.IsReadOnly == true)
            {
                cbBothSide.IsPopupOpen = false;
            }
            else
            {
                cbBothSide.IsPopupOpen = true;
            }
        }

        #endregion

        #region Pagination
        /// <summary>
        /// Each page change loads the record at that position through FetchingRecord.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }
        #endregion
        #endregion

        #region FormBase Related

        public string GetTitle()
        {
            return "Turnover Brokerage";
        }
        /// <summary>
        /// The code box receives focus by default when the screen is shown.
        /// </summary>
        public MyLocal.Control DefaultFocusableControl
        {
            get
            {
                return ctxtBrokCode;
            }
        }
        #endregion

        #region Dispose and Static Clear

        /// <summary>
        /// Releases the screen. It aborts the last service client, detaches every handler wired in
        /// code or markup, and sets the fields, menu items and layout root to null. Nothing on the
        /// control works after this, including MAXLIMITRS, which is reset to 0.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetTurnOverBrokerageUpdateCompleted -= new EventHandler<GetTurnOverBrokerageUpdateCompletedEventArgs>(mClient_GetTurnOverBrokerageUpdateCompleted);
                mClient.GetTurnoverBrokerageViewCompleted -= new EventHandler<GetTurnoverBrokerageViewCompletedEventArgs>(mClient_GetTurnoverBrokerageViewCompleted);
                mClient.GetTurnOverBrokerageBrowseCompleted -= new EventHandler<GetTurnOverBrokerageBrowseCompletedEventArgs>(mClient_GetTurnOverBrokerageBrowseCompleted);
            }

            #region SearchBox/XtraGrid/General

            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            }

            #endregion

            #region ReportRelated
            if (mClient != null)
            {
                mClient.GetTurnOverBrokerageUpdateCompleted -= new EventHandler<GetTurnOverBrokerageUpdateCompletedEventArgs>(mClient_GetTurnOverBrokerageUpdateCompleted);
            }

            if (usrReporTurnOverBrokerage != null)
            {
                usrReporTurnOverBrokerage.OkClickEvent -= new EventHandler(usrReportTurnOverBrokerage_OkClickEvent);
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new System.EventHandler(dxBillPrint_Closed);
            }
            if (mDos != null)
            {
                mDos.GetDosTurnOverBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosTurnOverBrokerageCompletedEventArgs>(mDos_GetDosTurnOverBrokerageCompleted);
            }
            #endregion

            #region RowMenuCustomisation_UnloadEvent
            addRowItem.ItemClick -= addRowItem_ItemClick;
            deleteRowItem.ItemClick -= deleteRowItem_ItemClick;
            #endregion

            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpBrokCode.PopupClosed -= new ClosePopupEventHandler(lkpTurnOvrBrokCode_PopupClosed);
            this.cbSubscriptionInterval.KeyDown -= new KeyEventHandler(cbSubscriptionInterval_KeyDown);
            this.cbSubscriptionInterval.PopupOpened -= new RoutedEventHandler(cbSubscriptionInterval_PopupOpened);
            this.cbBothSide.KeyDown -= new KeyEventHandler(cbBothSide_KeyDown);
            this.cbBothSide.PopupOpened -= new RoutedEventHandler(cbBothSide_PopupOpened);
            this.cbTurnOverCalculation.KeyDown -= new KeyEventHandler(cbTurnOverCalculation_KeyDown);
            this.cbTurnOverCalculation.PopupOpened -= new RoutedEventHandler(cbTurnOverCalculation_PopupOpened);
            this.cbTurnOverInterval.KeyDown -= new KeyEventHandler(cbTurnOverInterval_KeyDown);
            this.cbTurnOverInterval.PopupOpened -= new RoutedEventHandler(cbTurnOverInterval_PopupOpened);
            this.grVwTOBrok.HiddenEditor -= new EditorEventHandler(grVwTO_HiddenEditor);
            this.grVwTOBrok.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(grVwTOBrok_FocusedColumnChanged);
            this.grVwTOBrok.ShowingEditor -= new ShowingEditorEventHandler(grVwTO_ShowingEditor);
            this.grVwTOBrok.CellValueChanged -= new CellValueChangedEventHandler(grVwTO_CellValueChanged);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            #region Variable_Unload
            // Nulling the collections and clients breaks the references held by this control.
            dxWindow = null; _PrintOptionsSC = null; loBrowse22 = null; mSearchBox = null; usrReporTurnOverBrokerage = null; MAXLIMITRS = 0; CurrentRecordNumber = ln_RecNo = ln_MaxRecNo = 0; lcFinancialYear = lcFirmumber = lcBrokdetail = null; lnMaxBrokAllowed = 0; lnPopUpClosed = 0; lcBrokCode = null; llNewRow = false;
            loTurnOverBrok = null; loSubscriptionInterval = null; loTurnOverCalculation = null; loTurnOverInterval = null; CurrCRUDState = null; mClient = null; mDos = null; 
            #endregion

            #region RowMenuCustomisation Unload
            addRowItem = null;
            deleteRowItem = null;
            #endregion
            _CurrCRUDControl = null;
            LayoutRoot = null;

            this.DataContext = null;
            this.Content = null;
        }
        #endregion

        #region Shortcut

        /// <summary>
        /// Lists the shortcut keys shown by InfoClick. Only Add, Edit and Delete carry a fourth
        /// value.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> loShortCut = new List<tbllds>();
            loShortCut.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TURNOVERADD" });
            loShortCut.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TURNEDIT" });
            loShortCut.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TURNDEL" });
            loShortCut.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            loShortCut.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            loShortCut.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            loShortCut.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            loShortCut.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            loShortCut.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(loShortCut, true);
        }
        #endregion Shortcut

        #region Combo Data Classes

        /// <summary>
        /// Single-property item types for the header combos; PageLoad uses each property as both
        /// value and display member.
        /// </summary>
        public class GetSubscriptionInterval
        {
            public string CHARGESINTERVAL { get; set; }
        }

        public class GetTurnOverCalculation
        {
            public string TURNSCHEMETYPE { get; set; }
        }

        public class GetTurnOverInterval
        {
            public string TURNINTERVAL { get; set; }
        }

        public class GetMinimumOnBothSide
        {
            public string MINIMUMONBOTHSIDE { get; set; }
        }

        #endregion
    }
}
