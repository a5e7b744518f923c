/*
 * Runs a screen that imports a depository or exchange demat file, checks its rows against client
 * master data, and saves the corrected rows back to the server. Its OptionName picks one of two
 * modes: "brImpindfile2535" (Demat Details Upload) or any other value (Direct Demat Payout).
 * Import uploads the chosen file, and Ok sends the selected settlements and criteria to
 * PayoutuploadAsync or DirectPayoutuploadAsync. The results fill grExch for Receipt or grTranDet
 * for Payout. Users then fix client codes, split or mark rows, and Save compresses the rows,
 * uploads them and calls SavePayoutuploadAsync. Every service call attaches a one-shot completed
 * handler that detaches itself, and Dispose detaches all of them.
 */
#pragma warning disable 1591

namespace FenraTo.SystemSupport.ImportDataFile
{
    #region Using Directives

    using System;
    using AppControls;
    using Model;
    using System.ServiceModel;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Data;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    using System.Linq;
    using System.Reflection;
    using System.IO;
    using Microsoft.Win32;
    using System.ServiceModel.Channels;
    using System.ServiceModel.Configuration;
    using MainReportProxy;
    using SystemSupportProxy;
    using QueryDataProxy;
    using DevExpress.Xpf.Bars;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.Settings;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.LayoutControl;
    using FenraTo.AddonProxy;
    using FenraTo.LDErrorWriter;
    using System.Windows.Threading;
    using DevExpress.Xpf.Controls;
    using DevExpress.XtraPrinting;

    #endregion 

    /// <summary>
    /// Import File Class
    /// </summary>
    public partial class DematDetails : BaseControl, IBaseControl
    {
        #region Services...

        private MainReportsServiceClient _MainReportProxy = null;
        /// <summary>
        /// Created once in Pageload and shared by every server call on this screen; each call
        /// attaches its own completed handler just before the call, and that handler removes itself
        /// when it runs.
        /// </summary>
        private SystemSupportServiceClient _SystemSupportProxy = null;
        private QuanevoDataServiceClient _QueryDataProxy = null;
        /// <summary>
        /// Replaced by a new client on every Import and sample-file request; only the latest
        /// instance is aborted in Dispose.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        #endregion Services

        #region Variable...
        /// <summary>
        /// Last transaction date for which the settlement master was reloaded; dtpTranDt_LostFocus
        /// compares its date part so that leaving the field with the same day does not trigger
        /// another load.
        /// </summary>
        DateTime DateCheck = DateTime.Now;
        DateTime DateCheckNext = DateTime.Now;
        /// <summary>
        /// A single search window reused for every client search; its SearchDone and
        /// RadioButtonChecked subscriptions are reset in mSearchBox_Closed, CommanSearch and
        /// mSearchBox_SearchDone so they do not pile up across openings.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// File name (not the full path) returned by UploadFile once an upload has started;
        /// CommandOk refuses to run while this is blank, and Payoutupload passes it to the server.
        /// </summary>
        string lcVarFile = string.Empty;
        /// <summary>
        /// Uploader for the compressed grid rows sent by CommandSave; its completion handler
        /// continues the save with SavePayoutuploadAsync.
        /// </summary>
        Uploader objUploader = null;
        /// <summary>
        /// Selection criteria offered in cboSelectionCriteria; the order set in Pageload fixes the
        /// indexes used elsewhere: 0 Auto Mark Deliveries, 2 Next Settlement Sales Delivery First,
        /// and in brImpindfile2535 mode 6 Exchange Wise, 7 Only Settlement, 9 Multi DP.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = null;
        /// <summary>
        /// Collection currently bound to the main result grid; it is replaced on each load and on
        /// each row delete, and it is read by the split window and the client lookup to refresh the
        /// success and pending counters.
        /// </summary>
        ObservableCollection<ModDematDetails> ObseDematDet = null;
        /// <summary>
        /// Grid inside the split window; it is rebuilt by each SplitData call and read by
        /// loView_CellValueChanged and by the lookup with ZoomData.
        /// </summary>
        GridControl loGrid = null;
        /// <summary>
        /// Quantity of the row being split; the pickups of all split rows together may not exceed
        /// it.
        /// </summary>
        double TotalStock = 0;
        /// <summary>
        /// Remaining quantity last given to an appended split row; when an edit pushes the total
        /// over TotalStock, the edited cell is reset to this value.
        /// </summary>
        double LastEnterQry = 0;
        /// <summary>
        /// Row handle refreshed when the client-detail lookup returns, because the lookup is
        /// asynchronous and focus may have moved by then.
        /// </summary>
        int FocustRowNo = 0;
        /// <summary>
        /// "brImpindfile2535" selects the Demat Details Upload layout, criteria and service call;
        /// any other value selects Direct Demat Payout.
        /// </summary>
        string OptionName = string.Empty;
        bool Pageloaded = false;
        DXWindow loDxWin = null;
        EvraNex loView = null;
        /// <summary>
        /// Rows shown in the shortcut-key info panel, filled by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Upload control for the imported file; a new one is created by each CommandImport call,
        /// so handlers attached in UploadFile do not pile up.
        /// </summary>
        private UploadControl UploadVar2 = null;
        /// <summary>
        /// Full local path of the imported file; it is sent to the server together with the bare
        /// file name in lcVarFile.
        /// </summary>
        private string tcMainFilename = "";
        /// <summary>
        /// Default receipt and payout file paths taken from the first settlement master row; they
        /// are reset to empty when the path does not exist on disk.
        /// </summary>
        string lcPayinFile = "";
        string lcPayoutFile = "";
        
        #endregion

        /// <summary>
        /// Constructor
        /// </summary>
        public DematDetails(string OptionName)
        {
            // InitializeComponent must run first because Pageload touches the XAML controls, and
            // OptionName must be set before Pageload because Pageload branches on it.
            InitializeComponent();
            this.OptionName = OptionName;
            Pageload();
        }

        /// <summary>
        /// To Change Grid Based on Dropdown Value
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboDwnTyp_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Switching Grid based on Download Type
            if (cboDwnTyp.Text == "Payout")
            {
                // Payout shows the transaction-detail grid set and hides the receipt grids;
                // Receipt does the reverse.
                layPayGrid.Visibility = System.Windows.Visibility.Visible;
                layRecGrid.Visibility = System.Windows.Visibility.Collapsed;

                // Column Generation
                GridColumnGenerator(grTranDet, "");
                // Passing a grid builds columns on that grid only, and grExch is not cleared; an
                // empty option gives the main transaction-detail layout in brImpindfile2535 Payout
                // mode.
                GridColumnGenerator(grMissDP, "MissDP");
                GridColumnGenerator(grBenToPool, "BenToPool");
                GridColumnGenerator(grOtherSett, "OtherSett");
                GridColumnGenerator(grMissIsin, "MissISIN");
                GridColumnGenerator(grMissBook, "MissBook");
                GridColumnGenerator(grParsed, "Parsed");
            }
            else
            {
                layPayGrid.Visibility = System.Windows.Visibility.Collapsed;
                layRecGrid.Visibility = System.Windows.Visibility.Visible;
            }

            // When a usable default file path exists for the newly chosen download type, the
            // import starts at once without a file dialog.
            if (DefaultFileExists)
                CommandImport();
        }

        /// <summary>
        /// Page Load Method
        /// </summary>
        private void Pageload()
        {
            // The Crud callbacks must be wired before anything can trigger them.
            CrudAction();       // Crud Actions based on Requirement
            // With no grid given, grExch is cleared and rebuilt for the current OptionName and
            // download type.
            GridColumnGenerator();   // Grid Column Generation
            
            // Initializing Variables
            dtpTranDt.DateTime = dtpPOADt.DateTime = dtpPayoutExcDt.DateTime = dtpNextSettDt.DateTime = dtpHoldUpDt.DateTime = dtpDoExcDt.DateTime = dtpShortSettDt.DateTime = DateTime.Now;

            // Events..
            cboExchBooktype.PopupClosed += cboExchBooktype_PopupClosed;
            // Validate is used as a lost-focus hook; the handler checks UpdateSource so that only
            // leaving the field reloads the settlement list.
            dtpTranDt.Validate += dtpTranDt_LostFocus;
            grvwExch.CellValueChanged += grvwExch_CellValueChanged;
            grvwTranDet.CellValueChanged += grvwTranDet_CellValueChanged;
            mSearchBox.Closed += mSearchBox_Closed;
            mSearchBox.SearchDone += mSearchBox_SearchDone;
            grvwExch.RowDoubleClick += grvwExch_RowDoubleClick;

            // Fills the shortcut list once per page.
            ShortCutBind();

            // The order of these Add calls defines the SelCri indexes relied on below and in
            // cboSelectionCriteria_PopupClosed.
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Auto Mark Deliveries" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Gross Delivery Pay-In" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Next Settlement Sales Delivery First" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Till Date Beneficiary Holding" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "DP57 CDSL Enabled" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Hold Always Clear Client" });

            // Special Row for Demat Payout
            if (OptionName == "brImpindfile2535")
            {
                // Demat Details mode shows the POA date row and moves the Crud bar and timer to
                // fit it.
                lyPOADt.Visibility = System.Windows.Visibility.Visible;
                lygCrud.Margin = new Thickness(-80, 0, 0, 0);
                Crud.Margin = new Thickness(10, 0, 0, 0);
                lyTimer.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;

                // Extra criteria exist only in this mode; they take indexes 6 to 11 in SelCri.
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Settlementtype - Exchange Wise" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Settlementtype - Only Settlement" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Settlementtype - Nse Type" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Multi DP" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Adjust Pledge Qty" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Mark Block Record" });
            }
            else
            {
                // For Direct Payout
                grvwExch.ReportCode = "547";
            }

            // Display and value are both the criteria text, and the code elsewhere tests
            // cboSelectionCriteria.Text with Contains, so a criterion counts as selected when its
            // label appears in the combined text.
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = SelCri;
            // Default selection: Auto Mark Deliveries and Next Settlement Sales Delivery First.
            cboSelectionCriteria.SelectedItems.Add(SelCri[0]);
            cboSelectionCriteria.SelectedItems.Add(SelCri[2]);

            // Special Criteria Selection for Demat Payout
            if (OptionName == "brImpindfile2535")
            {
                // Adds Settlementtype - Exchange Wise (index 6) and Multi DP (index 9) to the
                // default selection.
                cboSelectionCriteria.SelectedItems.Add(SelCri[6]);
                cboSelectionCriteria.SelectedItems.Add(SelCri[9]);
            }
            // Attached after the default selection, so setting the defaults does not run the
            // checks in the popup handler.
            cboSelectionCriteria.PopupClosed += cboSelectionCriteria_PopupClosed;
            cboFileSrc.SelectedIndexChanged += cboFileSrc_SelectedIndexChanged;

            // Loading Settlement master
            _SystemSupportProxy = ServiceFactory.CreateSystemSupportClient();
            _SystemSupportProxy.getSettlementmasterCompleted += new EventHandler<FenraTo.SystemSupportProxy.getSettlementmasterCompletedEventArgs>(_SystemSupportProxy_getSettlementmasterCompleted);
            // The trailing true arrives as e.UserState in the completed handler; for this first
            // load a failure makes the handler return before DeCompressor.ErrorHandle is called.
            _SystemSupportProxy.getSettlementmasterAsync(0, 98, string.Empty, string.Empty, 0, dtpTranDt.DateTime, "DEMATDETAILS", true);
            // Cleared by _SystemSupportProxy_getSettlementmasterCompleted.
            IsLoading = true;
        }

        /// <summary>
        /// Choosing the DP 89 source forces the second download-type entry.
        /// </summary>
        private void cboFileSrc_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // If DP 89 then change Download Type
            if (cboFileSrc.Text == "DP 89")
                cboDwnTyp.SelectedIndex = 1;
        }

        /// <summary>
        /// For Splitting Dematdetail Entries
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grvwExch_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // Only a row that is a ModDematDetails opens the split window.
            ModDematDetails obj = grExch.SelectedItem as ModDematDetails;

            if (obj != null)
            {
                SplitData(obj);
            }
        }

        /// <summary>
        /// Splitting DematDetail Entries
        /// </summary>
        /// <param name="obj"></param>
        void SplitData(ModDematDetails obj)
        {
            // A new window, grid and view are made for every split; loGrid and loView are
            // overwritten so the cell handler and the lookup work on the split that is currently
            // open.
            loDxWin = new DXWindow();
            // The original pickup becomes the upper bound for the sum of all split rows.
            TotalStock = obj.NSTKPICKUP;
            loGrid = new GridControl();
            loView = new EvraNex();

            loView.CellValueChanged += loView_CellValueChanged;
            loGrid.View = loView;

            // The split grid gets the same column layout as the main grid without clearing grExch.
            GridColumnGenerator(loGrid);

            ObservableCollection<ModDematDetails> ObseSplitDematDet = new ObservableCollection<ModDematDetails>();
            // Works on a copy, so edits in the split window do not touch the original row unless
            // the user confirms on close.
            ObseSplitDematDet.Add(ListHelper.copyListObject(obj));
            // The copy takes the highest RowId in the main grid; the client lookup later sends it
            // negated, for example 7 becomes -7, to tell the completed handler to search loGrid.
            ObseSplitDematDet[0].RowId = (grExch.ItemsSource as ObservableCollection<ModDematDetails>).Max(x => x.RowId);
            loGrid.ItemsSource = ObseSplitDematDet;

            loDxWin.Content = loGrid;
            loDxWin.Left = 0;

            loDxWin.Top = 200;
            loDxWin.Height = 300;

            // Editable Client Code
            loGrid.Columns["CCLIENTCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            // Client Code mask for legal length
            TextEditSettings editClient = new TextEditSettings();
            // MaxLength matches the {1,10} limit in the mask.
            editClient.MaxLength = 10;
            // Regex mask: one to ten characters from uppercase letters, digits and the listed
            // symbols.
            editClient.Mask = "[A-Z0-9~!@#$^*()+={}:;./\\-?]{1,10}";
            editClient.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
            // The mask also formats the value when the cell is not being edited.
            editClient.MaskUseAsDisplayFormat = true;
            loGrid.Columns["CCLIENTCODE"].EditSettings = editClient;

            // Editable Quantity with Number Format Restriction
            loGrid.Columns["NSTKPICKUP"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            TextEditSettings editPickup = new TextEditSettings();
            // Numeric mask with grouped digits and three decimals; the n3 display format shows the
            // same precision.
            editPickup.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
            editPickup.Mask = "#,##,##,##,##0.000;";
            editPickup.DisplayFormat = "n3";
            loGrid.Columns["NSTKPICKUP"].EditSettings = editPickup;

            // Window Closing Action
            loDxWin.Closing += (s, e) =>
                {
                    // Before closing, the pickups of all split rows are summed; for example, with
                    // TotalStock 100 and rows 60 and 50 the sum is 110, so closing is stopped.
                    double NSTKPickup = (loGrid.ItemsSource as ObservableCollection<ModDematDetails>).Sum(x => x.NSTKPICKUP);
                    if (NSTKPickup > TotalStock)
                    {
                        ErrorWindow.Result Rslt = MessageHelper.Show("Entered Quantity cannot be greater than Actual Quantity");
                        if (Rslt == ErrorWindow.Result.PositiveResult)
                        {
                            // Cancelling only when the message returns a positive result; any
                            // other result lets the window close with the excess quantity.
                            e.Cancel = true;
                            // Focus is moved after the message and the cancelled close have
                            // finished, so the quantity column is focused again.
                            this.Dispatcher.BeginInvoke(() =>
                                {
                                    loGrid.Focus();
                                    loGrid.CurrentColumn = loGrid.Columns["NSTKPICKUP"];
                                });
                        }
                    }
                };

            // Window Closed Action
            loDxWin.Closed += (s, e) =>
                {
                    // Runs after every close; the split rows replace the original only if the user
                    // confirms.
                    ErrorWindow.Result result = MessageHelper.Show("Would you like to Update the Split Quantity", "Update Confirm", AppControls.MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.PositiveResult)
                    {
                        // Nothing is applied when no result list has been loaded.
                        if (ObseDematDet == null)
                            return;

                        // Removes the original row object and appends every split row at the end
                        // of the collection.
                        ObseDematDet.Remove(obj);
                        foreach (ModDematDetails objSplit in loGrid.ItemsSource as ObservableCollection<ModDematDetails>)
                            ObseDematDet.Add(objSplit);
                        // Renumbers RowId from 0 in collection order, because split rows carry
                        // copied or adjacent ids; ToList gives a snapshot whose items are the same
                        // objects, so the changes reach the grid.
                        int RowCnt = 0;
                        ObseDematDet.ToList().ForEach(x => x.RowId = RowCnt++);
                        // Rebinds the grid and recounts rows with and without a client name.
                        grExch.ItemsSource = ObseDematDet;
                        txtSuccessRecord.Content = ObseDematDet.Where(x => !string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
                        txtPendingRecord.Content = ObseDematDet.Where(x => string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
                    }
                };
            // Modal; the Closing and Closed lambdas above do the validation and the merge.
            loDxWin.ShowDialog();
        }

        /// <summary>
        /// Getting Client Details for Split
        /// </summary>
        /// <param name="e"></param>
        void loView_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // A changed client code in the split grid starts a lookup in split mode (ZoomData
                // true).
                if ((e.Column).FieldName == "CCLIENTCODE")
                {
                    getClientMasterDetail(true);
                }
                else if ((e.Column).FieldName == "NSTKPICKUP")
                {
                    // If Qty Entered change only Perform this..
                    if (e.OldValue.ToString() != e.Value.ToString())
                    {
                        // The edited row is taken from the split grid's selection.
                        ModDematDetails obj = loGrid.SelectedItem as ModDematDetails;
                        // Sum over all split rows after the edit, compared with the original
                        // quantity.
                        double NSTKPickup = (loGrid.ItemsSource as ObservableCollection<ModDematDetails>).Sum(x => x.NSTKPICKUP);
                        if (NSTKPickup > TotalStock)
                        {
                            // Over the limit: the edited row is reset to LastEnterQry, which is 0
                            // until a remainder row has been appended.
                            obj.NSTKPICKUP = LastEnterQry;
                            loGrid.SetCellValue(e.RowHandle, loGrid.Columns["NSTKPICKUP"], LastEnterQry);
                            ErrorWindow.Result Rslt = MessageHelper.Show("Entered Quantity cannot be greater than Actual Quantity");
                            if (Rslt == ErrorWindow.Result.PositiveResult)
                            {
                                // Focus returns to the edited quantity cell after the message
                                // closes.
                                this.Dispatcher.BeginInvoke(() =>
                                    {
                                        loGrid.Focus();
                                        loGrid.View.FocusedRowHandle = e.RowHandle;
                                        loGrid.CurrentColumn = loGrid.Columns["NSTKPICKUP"];
                                    });
                            }
                        }
                        else
                        {
                            // Within the limit, a copy of the edited row is appended holding the
                            // remainder. For example, TotalStock 100 with one row edited to 40
                            // gives a new row of 60; editing that row to 50 gives a third row of
                            // 10. A row is appended even when the remainder is 0.
                            ObservableCollection<ModDematDetails> listObj = loGrid.ItemsSource as ObservableCollection<ModDematDetails>;
                            listObj.Add(ListHelper.copyListObject(obj));
                            LastEnterQry = TotalStock - NSTKPickup;
                            listObj[listObj.Count - 1].NSTKPICKUP = LastEnterQry;
                            // The new row's id is the edited row's id plus one, so later lookups
                            // can match it by RowId.
                            listObj[listObj.Count - 1].RowId = obj.RowId + 1;
                            // Setting the source to null and back makes the grid show the added
                            // row.
                            loGrid.ItemsSource = null;
                            loGrid.ItemsSource = listObj;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are only logged; the user sees no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When Combo Change
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Demat Details mode only: when both Exchange Wise and Only Settlement are ticked,
            // SelCri[7] (Only Settlement) is removed.
            if (cboSelectionCriteria.Text.Contains("Settlementtype - Exchange Wise") && cboSelectionCriteria.Text.Contains("Settlementtype - Only Settlement"))
            {
                MessageHelper.Show("You cannot select more then one Settlementtype");
                cboSelectionCriteria.SelectedItems.Remove(SelCri[7]);
            }

            // Auto Mark Deliveries is always put back if the user clears it.
            if (!cboSelectionCriteria.Text.Contains("Auto Mark Deliveries"))
            {
                MessageHelper.Show("You cannot uncheck the Auto Mark Deliveries");
                cboSelectionCriteria.SelectedItems.Add(SelCri[0]);
            }
            // The next-settlement date can be edited only while its criterion is ticked.
            dtpNextSettDt.IsEnabled = cboSelectionCriteria.Text.Contains("Next Settlement Sales Delivery First");
        }

        /// <summary>
        /// When Search Window Closed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            // Removing and then adding SearchDone leaves exactly one subscription;
            // RadioButtonChecked is removed so the next CommanSearch can add it again without
            // doubling.
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Search Box Column Generation
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                // Old columns are cleared because the window is shared between searches.
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Client Search";

                //// Search Box Consditions setting
                string HeaderName = "Client Code|Client Name|Branch|Terminal Code|Sub Family|Family|Dealer|Sub Code";
                string FieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                string Visible = "Y|Y|Y|Y|Y|Y|Y|Y";
                string Length = "100|250|60|80|80|80|80|80";
                string FieldType = "C|C|C|C|C|C|C|C";
                string Sorting = "N|N|N|N|N|N|N|N";

                // SearchBox.Generate creates the columns on the search window's own grid.
                SearchBox newSearch = new SearchBox();
                newSearch.Generate(HeaderName, FieldName, Visible, Length, FieldType, Sorting, mSearchBox.GridControl);
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }
        }

        /// <summary>
        /// Selection Criteria for Search box
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            // Holds the filter text appended to the server's client list query.
            string lcCondition = string.Empty;
            // Removing and adding inside the handler keeps a single subscription.
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Title = "Account Search";
            SearchColumnGenerator();

            // The sender's content is the label of the radio button clicked; Refresh and Confirm
            // start no query here.
            string lcChoice = ((ContentControl)sender).Content.ToString();
            if (lcChoice != "Refresh" && lcChoice != "Confirm")
            {
                // All keeps only the code prefix filter (In or Br); 0-9 selects names whose first
                // character is outside ASCII 65 to 90 (A to Z); any other label selects names
                // starting with that label.
                if (lcChoice == "All")
                    lcCondition = "  and (Ldfibs.code like 'In%' or Ldfibs.code like 'Br%') ";
                else if (lcChoice == "0-9")
                    lcCondition = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) and (Ldfibs.code like 'In%' or Ldfibs.code like 'Br%') ";
                else
                    lcCondition = "and Fibsacct like '" + lcChoice + "%' and (Ldfibs.code like 'In%' or Ldfibs.code like 'Br%') ";

                // One-shot subscription; the completed handler removes it.
                _SystemSupportProxy.getClientlisttableCompleted += new EventHandler<SystemSupportProxy.getClientlisttableCompletedEventArgs>(_SystemSupportProxy_getClientlisttableCompleted);
                _SystemSupportProxy.getClientlisttableAsync(lcCondition);
                // Cleared by the completed handler whether or not the call succeeded.
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }

        /// <summary>
        /// Getting Client Details for Search
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _SystemSupportProxy_getClientlisttableCompleted(object sender, SystemSupportProxy.getClientlisttableCompletedEventArgs e)
        {
            mSearchBox.GridControl.ShowLoadingPanel = false;
            // Removed first, so a later radio click attaches a fresh handler.
            _SystemSupportProxy.getClientlisttableCompleted -= new EventHandler<SystemSupportProxy.getClientlisttableCompletedEventArgs>(_SystemSupportProxy_getClientlisttableCompleted);
            List<GetClientMaster> lst;

            // The list is bound only when there was no error and the result decompresses.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetClientMaster>>(e.Result, out lst))
            {
                // Columns are rebuilt before binding the new list.
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                SearchColumnGenerator();
                // An empty result shows a message but is still bound, which clears the previous
                // list.
                if (lst.Count == 0)
                    MessageHelper.Show("No Data Found", "Data");
                mSearchBox.ItemsSource = lst;
            }
        }

        /// <summary>
        /// On Value Selected for Text
        /// </summary>
        /// <param name="completedWork"></param>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            // When the search is not completed, the row and the window are left as they are.
            if (completedWork)
            {
                GetClientMaster obj = mSearchBox.GridControl.SelectedItem as GetClientMaster;
                if (obj != null)
                {
                    // Receipt rows live in grExch and Payout rows in grTranDet; the chosen
                    // client's code, name and branch go into the current row of that grid.
                    if (cboDwnTyp.Text == "Receipt")
                    {
                        (grExch.CurrentItem as ModDematDetails).CCLIENTCODE = obj.OOWNCODE;
                        (grExch.CurrentItem as ModDematDetails).CCLIENTNAME = obj.FIBSACCT;
                        (grExch.CurrentItem as ModDematDetails).CBRANCHCODE = obj.BRCODE;
                        grExch.RefreshRow(grvwExch.FocusedRowHandle);
                    }
                    else
                    {
                        (grTranDet.CurrentItem as ModDematDetails).CCLIENTCODE = obj.OOWNCODE;
                        (grTranDet.CurrentItem as ModDematDetails).CCLIENTNAME = obj.FIBSACCT;
                        (grTranDet.CurrentItem as ModDematDetails).CBRANCHCODE = obj.BRCODE;
                        grTranDet.RefreshRow(grvwTranDet.FocusedRowHandle);
                    }

                    // Fetches the rest of the client's details for the code just set.
                    getClientMasterDetail();
                }

                // The radio handler is removed before hiding so the next CommanSearch adds exactly
                // one.
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mSearchBox.Hide();
            }
        }

        /// <summary>
        /// Getting Client Details Based on Entered ClientCode
        /// </summary>
        private void getClientMasterDetail(bool ZoomData = false)
        {
            // The first ticked exchange/booktype row supplies the exchange; when none is ticked,
            // no lookup runs.
            ModSettleExchMast objSett = ((List<ModSettleExchMast>)cboExchBooktype.ItemsSource).Where(x => x.NSelect == true).FirstOrDefault();
            if (objSett == null)
                return;
            // The row comes from the split grid when ZoomData is set, otherwise from the grid that
            // matches the download type.
            ModDematDetails obj = (ZoomData) ?
                loGrid.CurrentItem as ModDematDetails :
                (cboDwnTyp.Text == "Receipt") ? grExch.CurrentItem as ModDematDetails : grTranDet.CurrentItem as ModDematDetails;

            FocustRowNo = (cboDwnTyp.Text == "Receipt") ? grExch.View.FocusedRowHandle : grTranDet.View.FocusedRowHandle;
            int RowId = obj.RowId;
            // In split mode the row handle is taken from loGrid and the RowId is negated, so the
            // completed handler knows to update loGrid.
            if (ZoomData)
            {
                FocustRowNo = loGrid.View.FocusedRowHandle;
                RowId = obj.RowId * -1;
            }

            _SystemSupportProxy.getClientmasterdetailsCompleted += new EventHandler<getClientmasterdetailsCompletedEventArgs>(_SystemSupportProxy_getClientmasterdetailsCompleted);
            // The last argument comes back as e.UserState; the depository and product code of the
            // current row are sent with the new client code.
            _SystemSupportProxy.getClientmasterdetailsAsync(objSett.CEXCHANGE, obj.CCLIENTCODE, Convert.ToInt32(obj.NPRODUCTCODE), obj.CCLIENTGIVDEPOSITORY, dtpHoldUpDt.DateTime, RowId);
            // Cleared when the completed handler runs.
            IsLoading = true;
        }

        /// <summary>
        /// Getting Client Details for Entered Client Code
        /// </summary>
        /// <param name="e"></param>
        private void grvwTranDet_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Only edits to the client code column trigger a lookup.
            if (e.Column.FieldName == "CCLIENTCODE")
            {
                getClientMasterDetail();
            }
        }

        /// <summary>
        /// Getting Client Details for Entered Client Code
        /// </summary>
        /// <param name="e"></param>
        void grvwExch_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Same as the Payout grid handler, for the Receipt grid.
            if (e.Column.FieldName == "CCLIENTCODE")
            {
                getClientMasterDetail();
            }
        }

        /// <summary>
        /// Called when Client Details loaded
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _SystemSupportProxy_getClientmasterdetailsCompleted(object sender, getClientmasterdetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // Removed at once, so every lookup needs its own subscription.
            _SystemSupportProxy.getClientmasterdetailsCompleted -= new EventHandler<getClientmasterdetailsCompletedEventArgs>(_SystemSupportProxy_getClientmasterdetailsCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The RowId sent with the request; a negative value means the request came from
                // the split window.
                int NRowId = Convert.ToInt32(e.UserState);
                bool SplitData = false;

                if (NRowId < 0)
                {
                    SplitData = true;
                    NRowId = NRowId * -1;
                }

                List<ModDematDetails> lst;
                // Every row with that RowId in the chosen collection is updated, which can be more
                // than one row after a split.
                lst = (SplitData) ?
                    (loGrid.ItemsSource as ObservableCollection<ModDematDetails>).Where(x => x.RowId == NRowId).ToList<ModDematDetails>() :
                    (cboDwnTyp.Text == "Receipt") ? (grExch.ItemsSource as ObservableCollection<ModDematDetails>).Where(x => x.RowId == NRowId).ToList<ModDematDetails>() : (grTranDet.ItemsSource as ObservableCollection<ModDematDetails>).Where(x => x.RowId == NRowId).ToList<ModDematDetails>();

                foreach (ModDematDetails objUpdate in lst)
                {
                    // Copies the client, branch, grade, balance, payout status, POA and depository
                    // fields from the result.
                    objUpdate.CCLIENTNAME = e.Result.CCLIENTNAME;
                    objUpdate.CBRANCHCODE = e.Result.CBRANCHCODE;
                    objUpdate.CDEMATGRADE = e.Result.CDEMATGRADE;
                    objUpdate.FINBALANCE = e.Result.FINBALANCE;
                    objUpdate.CPAYOUTSTATUS = e.Result.CPAYOUTSTATUS;
                    objUpdate.CPOAACCOUNT = e.Result.CPOAACCOUNT;
                    objUpdate.CBENDPCODE = e.Result.CBENDPCODE;
                    objUpdate.CBENDPID = e.Result.CBENDPID;
                    objUpdate.CGIVDEPOSITORY = e.Result.CGIVDEPOSITORY;
                    objUpdate.CCLIENTDPCODE = e.Result.CCLIENTDPCODE;
                    objUpdate.CCLIENTDPID = e.Result.CCLIENTDPID;
                    objUpdate.CCLIENTGIVDEPOSITORY = e.Result.CCLIENTGIVDEPOSITORY;
                    objUpdate.NPRODUCTCODE = e.Result.NPRODUCTCODE;

                    if (SplitData)
                    {
                        // In split mode only the client code column is focused; the split grid is
                        // not refreshed.
                        loGrid.CurrentColumn = loGrid.Columns["CCLIENTCODE"];
                    }
                    else  if (cboDwnTyp.Text == "Receipt")
                    {
                        // The row recorded at request time is refreshed and its client code editor
                        // is reopened.
                        grExch.RefreshRow(FocustRowNo);
                        grExch.CurrentColumn = grExch.Columns["CCLIENTCODE"];
                        grExch.View.ShowEditor();    
                    }
                    else if (cboDwnTyp.Text == "Payout")
                    {
                        grTranDet.RefreshRow(FocustRowNo);
                        grTranDet.CurrentColumn = grTranDet.Columns["CCLIENTCODE"];
                        grTranDet.View.ShowEditor();    
                    }
                }

                // Counters are always taken from ObseDematDet, also after a lookup from the split
                // window.
                txtSuccessRecord.Content = ObseDematDet.Where(x => !string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
                txtPendingRecord.Content = ObseDematDet.Where(x => string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
            }
        }

        /// <summary>
        /// Called when Crud Actions
        /// </summary>      
        private void CrudAction()
        {
            // Registers Crud as this page's action bar with the base control and maps each button
            // to a command method.
            _CurrActionControl1 = Crud;
            Crud.ImportFunc = CommandImport;
            Crud.InfoFunc = CommandInfo;
            Crud.OkFunc = CommandOk;
            Crud.SaveFunc = CommandSave;
            Crud.SearchFunc = CommanSearch;
            Crud.SampleFileFunc = CommandSampleFile;
            // Info, Ok and Save start disabled; the Payoutupload completion handlers enable Ok and
            // Save again.
            Crud.EnableButton(ButtonType.InfoButton | ButtonType.OkButton | ButtonType.SaveButton, false);
        }

        /// <summary>
        /// To Get Sample File
        /// </summary>
        /// <returns></returns>
        private bool CommandSampleFile()
        {
            // Requests sample files for this screen and the current file source, passing this page
            // as the third argument.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync("DematDetails", cboFileSrc.Text, this);
            return true;
        }

        /// <summary>
        /// Command Search ( Search ClientCode)
        /// </summary>
        /// <returns></returns>
        private bool CommanSearch()
        {
            // Prepares an empty search window; the server query starts only when a radio option is
            // clicked.
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            // Removed again in mSearchBox_SearchDone and mSearchBox_Closed.
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();

            return true;
        }

        /// <summary>
        /// Save method for Demat details
        /// </summary>
        /// <returns></returns>
        private bool CommandSave()
        {
            // Counts rows without a client name in the grid for the current download type.
            int RecEntered = 0;

            // Payout validates grTranDet, otherwise grExch; with no source bound, the count stays
            // 0.
            if (cboDwnTyp.Text == "Payout" && grTranDet.ItemsSource != null)
            {
                List<ModDematDetails> lstNoClient = (grTranDet.ItemsSource as ObservableCollection<ModDematDetails>).ToList<ModDematDetails>().Where(x => string.IsNullOrWhiteSpace(x.CCLIENTNAME)).ToList<ModDematDetails>();
                if (lstNoClient != null)
                    RecEntered = lstNoClient.Count;
            }
            else if (grExch.ItemsSource != null)
            {
                List<ModDematDetails> lstNoClient = (grExch.ItemsSource as ObservableCollection<ModDematDetails>).ToList<ModDematDetails>().Where(x => string.IsNullOrWhiteSpace(x.CCLIENTNAME)).ToList<ModDematDetails>();
                if (lstNoClient != null)
                    RecEntered = lstNoClient.Count;
            }

            // Any row without a client name blocks the save.
            if (RecEntered > 0)
            {
                MessageHelper.Show("Client Details cannot be left empty");
                return false;
            }

            ErrorWindow.Result Rslt = MessageHelper.Show("Do you want to Save ?", "Save", AppControls.MsgBoxBtnType.YesNo);
            if (Rslt == ErrorWindow.Result.PositiveResult)
            {
                IsLoading = true;

                // The whole row list of the active grid is compressed to bytes and uploaded as a
                // file instead of being sent in the service call.
                byte[] upstr = null;
                if (cboDwnTyp.Text == "Payout")
                    upstr = DeCompressor.ExecuteCompressInByte<List<ModDematDetails>>(((ObservableCollection<ModDematDetails>)grTranDet.ItemsSource).ToList<ModDematDetails>());
                else
                    upstr = DeCompressor.ExecuteCompressInByte<List<ModDematDetails>>(((ObservableCollection<ModDematDetails>)grExch.ItemsSource).ToList<ModDematDetails>());
                // A new GUID each time gives every saved upload its own file name.
                string lcFileName = "PayUp_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(lcFileName, upstr);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // The save continues in objUploader_FileUploadCompleted once the upload finishes.
                objUploader.StartUpload();

                // Ok and Save stay disabled until a later load enables them again.
                Crud.EnableButton(ButtonType.OkButton | ButtonType.SaveButton, false);
            }
            // Returns true even when the user declines the save.
            return true;
        }

        /// <summary>
        ///  When File Uploaded
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // The completion handler removes itself so a later save can attach a new one.
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);

            try
            {
                // Only the state name "Uploaded" continues; any other state ends the save with a
                // message.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    string ClientCode = string.Empty;
                    string lcSessionId = string.Empty;
                    int NEntryNo = 0;

                    string lcFileSrc = cboFileSrc.Text;
                    string lcDelPrefix = cboDelPre.Text;
                    // Criteria and file source are sent as 1/0 flags; lnDematCase is 1 for an NSDL
                    // Block source or when Mark Block Record is ticked.
                    int lnHoldClear = cboSelectionCriteria.Text.Contains("Hold Always Clear Client") ? 1 : 0;
                    int lnDematCase = cboFileSrc.Text.Contains("NSDL Block") ? 1 : (cboSelectionCriteria.Text.Contains("Mark Block Record") ? 1 : 0);
                    // The first ticked settlement row supplies exchange, booktype and settlement
                    // number; ClientCode holds the exchange code. With no ticked row the defaults
                    // (empty strings, 0) are sent.
                    ModSettleExchMast objSett = ((List<ModSettleExchMast>)cboExchBooktype.ItemsSource).Where(x => x.NSelect == true).FirstOrDefault();
                    if (objSett != null)
                    {
                        ClientCode = objSett.CEXCHANGE;
                        lcSessionId = objSett.CBOOKTYPECODE;
                        NEntryNo = objSett.NSETTLEMENTNO;
                    }

                    string lcDownType = cboDwnTyp.Text;
                    // Payout-wise calculation is requested only in Direct Demat Payout mode.
                    bool lcCalPayOutWise = (OptionName == "brImpindfile2535") ? false : true;

                    // The hold date is the transaction date in Demat Details mode and the payout
                    // exchange date otherwise.
                    DateTime dtpHold = (OptionName == "brImpindfile2535") ? dtpTranDt.DateTime : dtpPayoutExcDt.DateTime;

                    DateTime dtpPayOutdate = dtpDoExcDt.DateTime;
                    _SystemSupportProxy.SavePayoutuploadCompleted += new EventHandler<SavePayoutuploadCompletedEventArgs>(_SystemSupportProxy_SavePayoutuploadCompleted);
                    // e.ItemInfo.Name is the uploaded file name the server reads the rows from.
                    _SystemSupportProxy.SavePayoutuploadAsync(lcFileSrc, ClientCode, lcSessionId, NEntryNo, lcDelPrefix, dtpHold, e.ItemInfo.Name, lnHoldClear, dtpPayoutExcDt.DateTime, lcDownType, dtpPayOutdate, lcCalPayOutWise, lnDematCase);
                }
                else
                {
                    IsLoading = false;
                    MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Save Completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _SystemSupportProxy_SavePayoutuploadCompleted(object sender, SavePayoutuploadCompletedEventArgs e)
        {
            // The handler detaches itself; a success message appears only when ErrorHandle accepts
            // the result.
            IsLoading = false;
            _SystemSupportProxy.SavePayoutuploadCompleted -= new EventHandler<SavePayoutuploadCompletedEventArgs>(_SystemSupportProxy_SavePayoutuploadCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Payout file saved Successfully");
            }
        }

        /// <summary>
        /// On Upload Error
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Clears loading and shows the uploader's message; the handler detaches itself.
            IsLoading = false;
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Ok Button Event
        /// </summary>
        /// <returns></returns>
        private bool CommandOk()
        {
            // Joins the distinct operation codes of the ticked rows and adds a trailing comma; for
            // example, N and B give "N,B,", and with nothing ticked the result is "," with length
            // 1.
            String strExchCodes = string.Join(",", ((List<ModSettleExchMast>)cboExchBooktype.ItemsSource).Where(x => x.NSelect == true).Select(y => y.COPERATION).Distinct().ToArray()) + ",";

            if (strExchCodes.Length == 1)
            {
                MessageHelper.Show("Exchange had not been selected");
                return false;
            }

            else if (cboFileSrc.Text == "DPD4" && !strExchCodes.Contains("N") && !strExchCodes.Contains("MS") && !strExchCodes.Contains("SX"))
            {
                // Reached for a DPD4 source when no selected operation code contains N, MS or SX;
                // Contains is a substring test on the joined string.
                MessageHelper.Show("DPD4 file comes for National Stock Exchange and National Spot Exchange");
                return false;
            }
            else if (cboFileSrc.Text == "DP 75" && !strExchCodes.Contains("B"))
            {
                // Reached for a DP 75 source when no selected operation code contains B.
                MessageHelper.Show("DPD4 file comes for National Stock Exchange and National Spot Exchange");
                return false;
            }
            else if (cboFileSrc.Text == "DP 89" && !strExchCodes.Contains("B") && !strExchCodes.Contains("N") && !strExchCodes.Contains("MS") && !strExchCodes.Contains("SX"))
            {
                // Reached for a DP 89 source when no selected code contains B, N, MS or SX.
                MessageHelper.Show("DPD4 file comes for National Stock Exchange and National Spot Exchange");
                return false;
            }
            else if (cboFileSrc.Text == "DPD6" && (!strExchCodes.Contains("N") && !strExchCodes.Contains("B") && !strExchCodes.Contains("SX")))
            {
                // Reached for a DPD6 source when no selected code contains N, B or SX.
                MessageHelper.Show("DPD4 file comes for National Stock Exchange and National Spot Exchange");
                return false;
            }
            else if (cboFileSrc.Text == "DP 89" && !cboSelectionCriteria.Text.Contains("Gross Delivery Pay-In") && strExchCodes.Contains("B"))
            {
                // A DP 89 import that includes a code containing B requires the Gross Delivery
                // Pay-In criterion.
                MessageHelper.Show("DP 89 Import Should always be on Gross basis");
                return false;
            }
            else if (cboFileSrc.Text == "DPD6" && !cboSelectionCriteria.Text.Contains("Gross Delivery Pay-In"))
            {
                // A DPD6 import always requires Gross Delivery Pay-In.
                MessageHelper.Show("DPD6 Import Should always be on Gross basis");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(lcVarFile))
            {
                // lcVarFile is set as soon as the upload starts, so this checks that an import was
                // started, not that it finished.
                MessageHelper.Show("File has not been selected for Import");
                return false;
            }
            else
            {
                if ((cboFileSrc.Text == "DP 89" || cboFileSrc.Text == "NSDL Block") && cboDwnTyp.Text == "Payout")
                {
                    // Only DP 89 or NSDL Block files in Payout mode ask whether to delete existing
                    // records; the answer is passed to Payoutupload as DeleteDP89.
                    ErrorWindow.Result result = MessageHelper.Show("Do you want to Delete the " + cboFileSrc.Text + " records if any?", cboFileSrc.Text + " Delete", AppControls.MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.PositiveResult)
                        Payoutupload(true);
                    else
                        Payoutupload(false);
                }
                else
                    Payoutupload(false);
                return true;
            }
        }

        /// <summary>
        /// Grid Column Generation
        /// </summary>
        /// <param name="_loGrid"></param>
        /// <param name="OptionSele"></param>
        private void GridColumnGenerator(GridControl _loGrid = null , string OptionSele = "")
        {
            // Fills six parallel pipe-separated strings (header, field, width, type, visibility,
            // sorting) and hands them to SearchBox.Generate, which creates one column per
            // position.
            try
            {
                string HeaderName = string.Empty;
                string FieldName = string.Empty;
                string Length = string.Empty;
                string FieldType = string.Empty;
                string Visible = string.Empty;
                string Sorting = string.Empty;

                // Only the main grid is cleared and stripped of summaries; a grid passed in is
                // used as it is.
                if (_loGrid == null)
                {
                    grExch.Columns.Clear();
                    grExch.TotalSummary.Clear();
                    grExch.GroupSummary.Clear();
                }

                SearchBox newSearch = new SearchBox();

                // Demat Details Payout: OptionSele picks the side-grid layout, and an empty or
                // unknown value gives the main transaction-detail layout.
                if (OptionName == "brImpindfile2535" && cboDwnTyp.Text == "Payout")
                {
                    if (OptionSele == "MissDP")
                    {
                        // All six strings must have the same number of entries; this layout has 13
                        // columns.
                        HeaderName = "Exch|Booktype|Settlement|Scrip Code|Scrip Name|ISIN Code|Stock Pickup|Client DP Code|Client DP ID|CDSL Client ID|Tran. No|Tran. Date|Receive Depository";
                        FieldName = "CEXCHANGECODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CISINCODE|NDELQTY|CCLIENTDPCODE|CCLIENTDPID|CGIVDEPOSITORY|NTRANSACTIONNO|DTRANSACTIONDATE|CRECDEPOSITORY";
                        Length = "50|120|80|90|150|100|90|90|90|120|90|90|90";
                        FieldType = "C|C|C|C|C|C|N3|C|C|C|N|D|C";
                        Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        Sorting = "N|N|N|N|N|N|Y|N|N|N|N|N|N";
                    }
                    else if (OptionSele == "BenToPool")
                    {
                        HeaderName = "Exch|Booktype|Settlement|DP Code|DP ID|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Stock Pickup|Entry Type|Stock Available|Shortage";
                        FieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CBENDPCODE|CBENDPID|CISINCODE|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NTOBEGIVEN|NINTERRETENTION|NBENACCT|NFROMEXCHANGE";
                        Length = "50|120|90|90|90|90|90|150|90|150|90|90|90|90";
                        FieldType = "C|C|C|C|C|C|C|C|C|C|N3|N3|N3|N3";
                        Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        Sorting = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    }
                    else if (OptionSele == "MissISIN")
                    {
                        // Single-column layout listing the ISIN codes that were not found.
                        HeaderName = "ISIN Code";
                        FieldName = "CISINCODE";
                        Length = "150";
                        FieldType = "C";
                        Visible = "Y";
                        Sorting = "N";
                    }
                    else if (OptionSele == "MissBook")
                    {
                        // Lists transaction number, exchange and booktype for the missing-booktype
                        // grid.
                        HeaderName = "Transaction No|Exchange|Booktype";
                        FieldName = "NTRANSACTIONNO|CEXCHCODE|CBOOKTYPECODE";
                        Length = "150|75|200";
                        FieldType = "N|C|C";
                        Visible = "Y|Y|Y";
                        Sorting = "N|N|N";
                    }
                    else if (OptionSele == "Parsed")
                    {
                        HeaderName = "Firmnumber|Exchange|Book Type|Settlement|Scrip Code|Scrip Name|ISIN Code|Client DP Code|Client DP ID|CDSL Client ID|Transaction Date|DrCr|Quantity|Transaction No|Transaction Type|Early Payin";
                        FieldName = "CFIRMNUMBER|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTDPCODE|CCLIENTDPID|CCDSLCLIENTID|DTRANSACTIONDATE|CDRCR|NDELQTY|NTRANSACTIONNO|NTRANSACTIONTTYPE|nEarlyPayin";
                        Length = "100|70|120|90|100|150|100|90|90|90|100|70|90|90|90|80";
                        FieldType = "C|C|C|N|C|C|C|C|C|C|D|C|N3|N|N|C";
                        Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        Sorting = "N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
                    }
                    else if (OptionSele == "OtherSett")
                    {
                        HeaderName = "Exch|Booktype|Settlement|ISIN Code|Scrip Code|Scrip Name|Stock Pickup|Client DP Code|Client DP ID|CDSL Client ID|Tran. No|Tran. Date|Receive Depository";
                        FieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CISINCODE|CSCRIPCODE|CSCRIPNAME|NTOBEGIVEN|CCLIENTDPCODE|CCLIENTDPID|CDEMATGRADE|NTRANSACTIONNO|DTRANSACTIONDATE|CRECDEPOSITORY";
                        Length = "50|120|90|90|90|150|90|90|90|90|90|90|90";
                        FieldType = "C|C|C|C|C|C|N3|C|C|C|N|D|C";
                        Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        Sorting = "N|N|N|N|N|N|Y|N|N|N|N|N|N";
                    }
                    else
                    {
                        // Main Payout layout; many columns are hidden (Visible N) but still bound,
                        // so their values stay on each row for saving.
                        HeaderName = "Exch.|Book Type|Settlement|Payout Dt|Scrip Code|Scrip Name|Rec. From|Rec. From Client|Rec. From Branch|Rec. From Client DP|Rec From Client DPId|Rec Depository|Stock Pickup|Client Code|Client Name|Branch Code|Tran. No.|Tran. Dt|Sip Flag|Payout Status|POA A/c|ISIN Code|Ben. DP Code|Ben. DPID|Giv Depository|Client DP |Client DPId|Client Giv Depository|Given To Productcode|Market Rate|Ben. Transfer|Rec. From Productcode|Indicator|Early Payin|Sort Order";
                        FieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DPAYOUTDATE|CSCRIPCODE|CSCRIPNAME|CRECFROM|CRECFROMCLIENTNAME|CRECFROMBRANCHCODE|CRECFROMCLIENTDPCODE|CRECFROMCLIENTDPID|CRECDEPOSITORY|NSTKPICKUP|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|NTRANSACTIONNO|DTRANSACTIONDATE|NSIPDELQTY|CPAYOUTSTATUS|CPOAACCOUNT|CISINCODE|CBENDPCODE|CBENDPID|CGIVDEPOSITORY|CCLIENTDPCODE|CCLIENTDPID|CCLIENTGIVDEPOSITORY|NPRODUCTCODE|NMARKETRATE|NBENTRANSFER|nRecfromProductcode|NINDICATOR|nEarlyPayin|Sortorder";
                        Length = "50|110|80|80|90|150|60|150|80|80|80|80|90|90|150|80|90|90|90|60|80|90|90|90|90|90|90|90|60|90|90|60|50|80|50";
                        FieldType = "C|C|N|D|C|C|C|C|C|C|C|C|N3|C|C|C|N|D|N2|C|C|C|C|C|C|C|C|C|N|N2|N2|N|C|N|C";
                        Visible = "Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        Sorting = "N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|Y|N";
                    }
                }
                else if (OptionName == "brImpindfile2535")
                {
                    // Missing ISIN Grid Details
                    HeaderName = "ISIN Code";
                    FieldName = "CISINCODE";
                    Length = "150";
                    FieldType = "C";
                    Visible = "Y";
                    Sorting = "N";
                    // Receipt mode builds the three side grids here, before setName is set; the
                    // main grExch layout below is generated after the if chain.
                    newSearch.Generate(HeaderName, FieldName, Visible, Length, FieldType, Sorting, grMissIsinRec);

                    // Missing Booktype Grid Details
                    HeaderName = "Transaction No|Exchange|Booktype";
                    FieldName = "NTRANSACTIONNO|CEXCHCODE|CBOOKTYPECODE";
                    Length = "150|75|200";
                    FieldType = "N|C|C";
                    Visible = "Y|Y|Y";
                    Sorting = "N|N|N";
                    newSearch.Generate(HeaderName, FieldName, Visible, Length, FieldType, Sorting, grMissBookRec);

                    // Parsed record Grid Details
                    HeaderName = "Firmnumber|Financial Year|Exchange|Book Type|Settlement|Scrip Code|Scrip Name|ISIN Code|Client DP Code|Client DP ID|CDSL Client ID|Transaction Date|DrCr|Quantity|Transaction No|Transaction Type|Early Payin";
                    FieldName = "CFIRMNUMBER|NFINANCIALYEAR|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTDPCODE|CCLIENTDPID|CCDSLCLIENTID|DTRANSACTIONDATE|CDRCR|NDELQTY|NTRANSACTIONNO|NTRANSACTIONTTYPE|nEarlyPayin";
                    Length = "100|70|70|120|90|100|150|100|90|90|90|100|70|90|90|90|80";
                    FieldType = "C|N|C|C|N|C|C|C|C|C|C|D|C|N3|N|N|C";
                    Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    Sorting = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
                    newSearch.Generate(HeaderName, FieldName, Visible, Length, FieldType, Sorting, grParsedRec);

                    // Main Receipt layout for grExch; only the first 13 columns are visible.
                    HeaderName = "Exch.|Book Type|Settlement|Scrip Code|Scrip Name|ISIN Code|Client Code|Client Name|Stock Pickup|Client DP Code|Client DP ID|Ben. DP Code|Ben. DPID|Branch Code|Rec. From|Nodelivery|Del. Qty.|Del. Value|Hold|Grade|To Be Given|Inter Retention|Ben A/C|From Exch.|Running From Exch|Ex. Del.|Tran. No.|Tran. Date|Pickuped Stock|Ben. A/c Exist|Ledger Bal.|Payout Status|POA A/c|Giv Depository|Client Giv Depository|Product|Market Rate|Ben. Transfer|Exch Operation|Booktype Code|Act. Qty Rec.|Sip Flag|Indicator|Sort Order";
                    FieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTCODE|CCLIENTNAME|NSTKPICKUP|CCLIENTDPCODE|CCLIENTDPID|CBENDPCODE|CBENDPID|CBRANCHCODE|CRECFROM|NDEL|NDELQTY|NDELVALUE|NHOLD|CDEMATGRADE|NTOBEGIVEN|NINTERRETENTION|NBENACCT|NFROMEXCHANGE|NRUNNINGFROMEXCHANGE|NEXDELIVERY|NTRANSACTIONNO|DTRANSACTIONDATE|NPICKUPDED|CBENACCTEXIST|FINBALANCE|CPAYOUTSTATUS|CPOAACCOUNT|CGIVDEPOSITORY|CCLIENTGIVDEPOSITORY|NPRODUCTCODE|NMARKETRATE|NBENTRANSFER|CEXCHOPERATION|CBOOKTYPECODE|NACTUALQTYREC|NSIPDELQTY|NINDICATOR|Sortorder";
                    Length = "50|110|80|90|150|90|90|200|80|70|70|70|70|50|70|80|70|80|70|50|80|80|80|80|80|80|80|80|80|80|80|50|70|70|70|50|80|80|70|60|80|80|40|50";
                    FieldType = "C|C|N|C|C|C|C|C|N3|C|C|C|C|C|C|C|N3|N2|N3|C|N2|N2|N2|N2|N2|N2|N|D|N|C|N2|C|C|C|C|N|N2|N2|C|C|N|N2|N|C";
                    Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    Sorting = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|N|Y|N|Y|N|N|N|N|N|Y|Y|N|N|Y|Y|N|N";
                }
                else
                {
                    // Direct Demat Payout has a single layout and no client search: the Search
                    // button is hidden and disabled here.
                    HeaderName = "Exch.|Book Type|Settlement|Payout Dt|Scrip Code|Scrip Name|Rec. From|Stock Pickup|Client Code|Client Name|Branch Code|Tran. No.|Tran. Dt|Ledger Bal.|Payout Status|POA A/c|ISIN Code|Ben. DP Code|Ben. DPID|Giv Depository|Client DP |Client DPId|Client Giv Depository|Product|Market Rate|Ben. Transfer|Sort Order";
                    FieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DPAYOUTDATE|CSCRIPCODE|CSCRIPNAME|CRECFROM|NSTKPICKUP|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|NTRANSACTIONNO|DTRANSACTIONDATE|FINBALANCE|CPAYOUTSTATUS|CPOAACCOUNT|CISINCODE|CBENDPCODE|CBENDPID|CGIVDEPOSITORY|CCLIENTDPCODE|CCLIENTDPID|CCLIENTGIVDEPOSITORY|NPRODUCTCODE|NMARKETRATE|NBENTRANSFER|Sortorder";
                    Length = "50|110|80|80|90|150|60|90|90|150|80|90|90|90|60|80|90|90|90|90|90|90|90|60|90|90|50";
                    FieldType = "C|C|N|D|C|C|C|N3|C|C|C|N|D|N2|C|C|C|C|C|C|C|C|C|N|N2|N2|C";
                    Visible = "Y|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N";
                    Sorting = "N|N|N|N|N|N|N|Y|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|N";
                    Crud.ShowSearch = false;
                    Crud.EnableButton(ButtonType.SearchButton, false);
                    Crud.Margin = new Thickness(30, 0, 0, 0);
                }

                // setName applies only to the final Generate call, for the given grid or grExch.
                newSearch.setName = true;
                if (_loGrid != null)
                    newSearch.Generate(HeaderName, FieldName, Visible, Length, FieldType, Sorting, _loGrid);
                else
                    newSearch.Generate(HeaderName, FieldName, Visible, Length, FieldType, Sorting, grExch);
            }
            catch (Exception ex)
            {
                // Errors are logged and the grid keeps whatever columns were created before the
                // failure.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// For Delete A Row
        /// </summary>
        /// <param name="sender"></param>
        private void deleteRowItemGrExch_ItemClick(object sender, ItemClickEventArgs e)
        {
            // The answer is read first; the deletion fields are always reset and then set again
            // only on Yes, so answering No clears an earlier deletion mark.
            ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", AppControls.MsgBoxBtnType.YesNo);

            (grExch.SelectedItem as ModDematDetails).NINDICATOR = 0;
            (grExch.SelectedItem as ModDematDetails).nDeleteRecord = 0;
            (grExch.SelectedItem as ModDematDetails).CBGCOLOR = "";

            if (result == ErrorWindow.Result.PositiveResult)
            {
                (grExch.SelectedItem as ModDematDetails).NINDICATOR = 2;
                (grExch.SelectedItem as ModDematDetails).nDeleteRecord = 1;
                (grExch.SelectedItem as ModDematDetails).CBGCOLOR = "D";
            }

            // The focused handle is saved, the row refreshed and the grid rebound to the same
            // collection so the new marker shows; focus and selection are then restored.
            int FocusedId = grExch.View.FocusedRowHandle;
            grExch.RefreshRow(grExch.View.FocusedRowHandle);

            // ObseDematDet is pointed at grExch's collection, so the counters and split logic work
            // on it.
            ObseDematDet = grExch.ItemsSource as ObservableCollection<ModDematDetails>;
            grExch.ItemsSource = null;

            grExch.ItemsSource = ObseDematDet;
            grExch.View.FocusedRowHandle = FocusedId;
            grExch.SelectedItem = grExch.GetRow(FocusedId);
        }

        /// <summary>
        /// Delete For Payout
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Same toggle as the Receipt delete: No clears the marks, Yes sets NINDICATOR 2,
            // nDeleteRecord 1 and colour code D.
            ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", AppControls.MsgBoxBtnType.YesNo);

            (grTranDet.SelectedItem as ModDematDetails).NINDICATOR = 0;
            (grTranDet.SelectedItem as ModDematDetails).nDeleteRecord = 0;
            (grTranDet.SelectedItem as ModDematDetails).CBGCOLOR = "";

            if (result == ErrorWindow.Result.PositiveResult)
            {
                (grTranDet.SelectedItem as ModDematDetails).NINDICATOR = 2;
                (grTranDet.SelectedItem as ModDematDetails).nDeleteRecord = 1;
                (grTranDet.SelectedItem as ModDematDetails).CBGCOLOR = "D";
            }

            int FocusedId = grTranDet.View.FocusedRowHandle;
            grTranDet.RefreshRow(grTranDet.View.FocusedRowHandle);

            // ObseDematDet now refers to grTranDet's collection.
            ObseDematDet = grTranDet.ItemsSource as ObservableCollection<ModDematDetails>;
            grTranDet.ItemsSource = null;

            grTranDet.ItemsSource = ObseDematDet;
            grTranDet.View.FocusedRowHandle = FocusedId;
            grTranDet.SelectedItem = grTranDet.GetRow(FocusedId);
        }


        /// <summary>
        /// Upload to main objUpLoad function
        /// </summary>
        private void Payoutupload(bool DeleteDP89 = false)
        {
            // The entry number and client code are sent as 0 and empty.
            int NEntryNO = 0;
            string tcEgrpStr = string.Empty;
            string lcExchangeCode = string.Empty;
            string lcBookType = string.Empty;
            string lcSessionId = string.Empty;
            int NSettlementNo = 0;

            string tcValStr = string.Empty;

            // Every ticked settlement row adds one condition to the filters below.
            List<ModSettleExchMast> objSett = ((List<ModSettleExchMast>)cboExchBooktype.ItemsSource).Where(x => x.NSelect == true).ToList<ModSettleExchMast>();
            foreach (ModSettleExchMast MSett in objSett)
            {
                // Builds one bracketed condition per row ending in "Or", for example "
                // (Sauda.Exchcode = 'AB' And Sauda.Egroup = 'C' And Sauda.Vallan = 42) Or".
                tcEgrpStr += string.Format(" (Sauda.Exchcode = '{0 }' And Sauda.Egroup = '{1}' And Sauda.Vallan = {2}) Or", MSett.CEXCHANGE, MSett.CBOOKTYPECODE, MSett.NSETTLEMENTNO);

                // Overwritten on every pass, so after the loop these hold the last ticked row
                // unless Multi DP replaces them.
                lcExchangeCode = MSett.CEXCHANGE;
                lcBookType = MSett.CBOOKTYPECODE;
                NSettlementNo = MSett.NSETTLEMENTNO;
                lcSessionId = MSett.COPERATION;

                // Exchange padded to 4 characters and booktype to 2 before the number, for example
                // AB, C, 42 gives 'AB  C 42',.
                tcValStr += string.Format("'{0}{1}{2}',", lcExchangeCode.PadRight(4, ' '), lcBookType.PadRight(2, ' '), NSettlementNo);
            }

            int NMulti_Dp = cboSelectionCriteria.Text.Contains("Multi DP") ? 1 : 0;
            int NAdj_Pledge = cboSelectionCriteria.Text.Contains("Adjust Pledge Qty") ? 1 : 0;
            string lcBookType2 = "XX";
            int NSettlementNo2 = -1;

            // Multi DP with at least two ticked rows uses the first row as primary and the second
            // as secondary; otherwise the secondary stays "XX" and -1.
            if (NMulti_Dp == 1 && objSett != null && objSett.Count >= 2)
            {
                lcExchangeCode = objSett[0].CEXCHANGE;
                lcBookType = objSett[0].CBOOKTYPECODE;
                NSettlementNo = objSett[0].NSETTLEMENTNO;

                lcBookType2 = objSett[1].CBOOKTYPECODE;
                NSettlementNo2 = objSett[1].NSETTLEMENTNO;
            }

            // Drops the trailing comma and wraps the list, for example "('AB  C 42','DE  F 7')".
            tcValStr = "(" + tcValStr.Substring(0, tcValStr.Length - 1) + ")";
            // Drops the final "Or" and wraps the whole condition as " And ( ... )"; with nothing
            // ticked it stays empty.
            if (!string.IsNullOrWhiteSpace(tcEgrpStr)) tcEgrpStr = " And (" + tcEgrpStr.Substring(0, tcEgrpStr.Length - 2) + ")";

            // Derives the same condition for other tables by text replacement; Replace changes
            // every occurrence of the text, so the table prefix and any name containing it are
            // replaced together.
            string tcEgrpStrless = tcEgrpStr.Replace("Sauda", "Shrinout");

            string tcE1grpStr = tcEgrpStr.Replace("Sauda.", "Demat.");
            // The temporary payin/payout table uses different column names, so Exchcode, Egroup
            // and Vallan are renamed as well.
            string tcFgrpStr = tcEgrpStr.Replace("Sauda.", "tbltempPayinpayout.").Replace("Exchcode", "cExchcode").Replace("Egroup", "cBooktypecode").Replace("Vallan", "nSettlement");
            string tcEgrpStrExc = tcEgrpStr.Replace("Sauda", "ExSauda");

            string lcSelFile = cboFileSrc.Text;
            string lcDownType = cboDwnTyp.Text;
            string lcVarFilename = lcVarFile;
            string lcClientCode = string.Empty;
            string lcDelPrefix = cboDelPre.Text;

            DateTime dtpHold = dtpHoldUpDt.DateTime;
            DateTime dtpTran = dtpTranDt.DateTime;
            DateTime dtpNextSett = dtpNextSettDt.DateTime;
            DateTime dtpShortSett = dtpShortSettDt.DateTime;
            string lcSortOn = cboPayAlloc.Text;
            int lnNextSettlementSales = cboSelectionCriteria.Text.Contains("Next Settlement Sales Delivery First") ? 1 : 0;
            // For the Nodeliv table only the exchange and booktype column names change; Vallan is
            // kept.
            string tcValStrPayinCash = tcEgrpStr.Replace("Sauda.", "Nodeliv.").Replace("Exchcode", "Exchange").Replace("Egroup", "Booktype");

            // Tick-box criteria are sent as 1/0 flags.
            int tnCdslEnabled = cboSelectionCriteria.Text.Contains("Till Date Beneficiary Holding") ? 1 : 0;
            int tnModeOfClearance = cboSelectionCriteria.Text.Contains("Gross Delivery Pay-In") ? 1 : 0;
            int tnDp57CdslEnabled = cboSelectionCriteria.Text.Contains("DP57 CDSL Enabled") ? 1 : 0;

            DateTime dtpHoldCM = dtpHoldUpDt.DateTime;
            // Only Settlement gives 1, Nse Type gives 2, anything else 0; when both are ticked,
            // Only Settlement wins.
            int settlementType = cboSelectionCriteria.Text.Contains("Settlementtype - Only Settlement") ? 1 : (cboSelectionCriteria.Text.Contains("Settlementtype - Nse Type") ? 2 : 0);

            // Demat Details mode calls PayoutuploadAsync with the full set of filters and flags;
            // otherwise DirectPayoutuploadAsync gets a subset, including lcSessionId from the last
            // ticked row's operation code.
            if (OptionName == "brImpindfile2535")
            {
                _SystemSupportProxy.PayoutuploadCompleted += new EventHandler<PayoutuploadCompletedEventArgs>(_SystemSupportProxy_PayoutuploadCompleted);
                _SystemSupportProxy.PayoutuploadAsync(NEntryNO, tcEgrpStr, tcEgrpStrless, tcE1grpStr, tcFgrpStr, tcEgrpStrExc, lcSelFile, lcDownType, lcVarFilename, lcClientCode, lcExchangeCode, lcBookType, NSettlementNo, lcDelPrefix, dtpHold, dtpTran, dtpNextSett, dtpShortSett, lcSortOn, tcValStrPayinCash, lnNextSettlementSales, tnCdslEnabled, dtpHoldCM, tnModeOfClearance, DeleteDP89, settlementType, tcValStr, tnDp57CdslEnabled, NMulti_Dp, lcBookType2, NSettlementNo2, NAdj_Pledge, dtpPOADt.DateTime, tcMainFilename);
            }
            else
            {
                _SystemSupportProxy.DirectPayoutuploadCompleted += new EventHandler<DirectPayoutuploadCompletedEventArgs>(_SystemSupportProxy_DirectPayoutuploadCompleted);
                _SystemSupportProxy.DirectPayoutuploadAsync(NEntryNO, tcEgrpStr, tcEgrpStrless, tcE1grpStr, tcFgrpStr, tcEgrpStrExc, lcDownType, lcVarFilename, lcClientCode, lcExchangeCode, lcBookType, NSettlementNo, lcDelPrefix, dtpHold, tcValStrPayinCash, lcSessionId, dtpNextSettDt.DateTime, settlementType, tcMainFilename, dtpTran);
            }

            // The loading flag and the flipper timer are stopped by the matching completed
            // handler.
            IsLoading = true;
            myFlipper.StartTimer();
        }

        private void _SystemSupportProxy_DirectPayoutuploadCompleted(object sender, DirectPayoutuploadCompletedEventArgs e)
        {
            IsLoading = false;
            // The handler detaches itself; the grid and counters are cleared before the result is
            // checked, so a failure leaves them empty.
            _SystemSupportProxy.DirectPayoutuploadCompleted -= new EventHandler<DirectPayoutuploadCompletedEventArgs>(_SystemSupportProxy_DirectPayoutuploadCompleted);

            List<ModDematDetails> lst;
            grExch.ItemsSource = null;
            txtTotalRecord.Content = null;
            txtSuccessRecord.Content = null;
            txtPendingRecord.Content = null;

            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModDematDetails>>(e.Result, out lst))
            {
                // Columns are rebuilt before the new rows are bound.
                GridColumnGenerator();

                grExch.ItemsSource = ObseDematDet = new ObservableCollection<ModDematDetails>(lst);
                // Ok and Save are enabled only after a successful load.
                Crud.EnableButton(ButtonType.SaveButton | ButtonType.OkButton, true);

                // Total rows, rows with a client name (success) and rows without one (pending).
                txtTotalRecord.Content = (lst).Count();
                txtSuccessRecord.Content = (lst).Where(x => !string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
                txtPendingRecord.Content = (lst).Where(x => string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
            }
        }

        /// <summary>
        /// Event On Complete of Pay Out upload
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _SystemSupportProxy_PayoutuploadCompleted(object sender, PayoutuploadCompletedEventArgs e)
        {
            IsLoading = false;
            // The handler detaches itself and every result grid is cleared first, so a failed call
            // leaves all of them empty.
            _SystemSupportProxy.PayoutuploadCompleted -= new EventHandler<PayoutuploadCompletedEventArgs>(_SystemSupportProxy_PayoutuploadCompleted);

            List<ModDematDetails> lst;
            List<ListContainer> objLstContainer;

            grParsedRec.ItemsSource = null;
            grParsed.ItemsSource = null;
            grMissBookRec.ItemsSource = null;
            grMissBook.ItemsSource = null;
            grTranDet.ItemsSource = null;
            grMissDP.ItemsSource = null;
            grBenToPool.ItemsSource = null;
            grOtherSett.ItemsSource = null;
            grMissIsinRec.ItemsSource = null;
            grMissIsin.ItemsSource = null;
            grExch.ItemsSource = null;
            objLstContainer = null;

            txtTotalRecord.Content = null;
            txtSuccessRecord.Content = null;
            txtPendingRecord.Content = null;

            myFlipper.StopTimer();

            // An error whose message contains this success text is only passed to ErrorHandle; no
            // grid is filled.
            if (e.Error != null && e.Error.Message.Contains("Mutual Fund entry saved successfully"))
                DeCompressor.ErrorHandle(e.Error);
            else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objLstContainer))
            {
                // Otherwise a container list is expected: index 0 holds the main rows, indexes 1
                // to 3 the Receipt side grids, indexes 1 to 6 the Payout side grids.
                Crud.EnableButton(ButtonType.SaveButton | ButtonType.OkButton, true);
                // Collapses the group box once a result is loaded.
                lyGrBox.IsCollapsed = true;

                lst = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[0].ListItem);

                // A null or empty main list shows a message but continues with an empty
                // collection, so the side grids are still filled.
                if (lst == null || lst.Count == 0)
                    MessageHelper.Show("Details does not exist");

                if (lst == null)
                    lst = new List<ModDematDetails>();

                ObseDematDet = new ObservableCollection<ModDematDetails>(lst);

                // Client code editor with the same ten-character mask as the split grid.
                TextEditSettings editClient = new TextEditSettings();
                editClient.MaxLength = 10;
                editClient.Mask = "[A-Z0-9~!@#$^*()+={}:;./\\-?]{1,10}";
                editClient.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                editClient.MaskUseAsDisplayFormat = true;

                if (cboDwnTyp.Text == "Receipt")
                {
                    grExch.ItemsSource = ObseDematDet;
                    if (grExch.Columns["CCLIENTNAME"] != null)
                        grExch.Columns["CCLIENTNAME"].DisplayTemplate = Resources["OpnTypColumnTemplate"] as ControlTemplate;

                    grExch.Columns["CCLIENTCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grExch.Columns["CCLIENTCODE"].EditSettings = editClient;
                    // Receipt side grids: missing ISIN, missing booktype and parsed records.
                    grMissIsinRec.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[1].ListItem);
                    grMissBookRec.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[2].ListItem);
                    grParsedRec.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[3].ListItem);
                }
                else
                {
                    grTranDet.ItemsSource = ObseDematDet;
                    if (grTranDet.Columns["CCLIENTNAME"] != null)
                        grTranDet.Columns["CCLIENTNAME"].DisplayTemplate = Resources["OpnTypColumnTemplate"] as ControlTemplate;

                    grTranDet.Columns["CCLIENTCODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grTranDet.Columns["CCLIENTCODE"].EditSettings = editClient;
                    // Payout side grids: missing DP, beneficiary-to-pool, other settlements,
                    // missing ISIN, missing booktype and parsed records.
                    grMissDP.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[1].ListItem);
                    grBenToPool.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[2].ListItem);
                    grOtherSett.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[3].ListItem);
                    grMissIsin.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[4].ListItem);
                    grMissBook.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[5].ListItem);
                    grParsed.ItemsSource = DeCompressor.Execute<List<ModDematDetails>>(objLstContainer[6].ListItem);
                    // Missing DP and missing ISIN counts are shown for Payout only.
                    txtMissDP.Content = (grMissDP.ItemsSource as List<ModDematDetails>).Count();
                    txtMissISIN.Content = (grMissIsin.ItemsSource as List<ModDematDetails>).Count();
                }

                // Counters are taken from the main list, the same way as in the direct payout
                // handler.
                txtTotalRecord.Content = (lst).Count();
                txtSuccessRecord.Content = (lst).Where(x => !string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
                txtPendingRecord.Content = (lst).Where(x => string.IsNullOrWhiteSpace(x.CCLIENTNAME)).Count();
            }
        }

        /// <summary>
        /// A default file exists for the selected download type
        /// </summary>
        private bool DefaultFileExists
        {
            // True only when the current download type has a non-blank default path that exists on
            // disk.
            get { return (cboDwnTyp.Text == "Receipt" && !string.IsNullOrWhiteSpace(lcPayinFile) && File.Exists(lcPayinFile)) || (cboDwnTyp.Text == "Payout" && !string.IsNullOrWhiteSpace(lcPayoutFile) && File.Exists(lcPayoutFile)); }
        }

        /// <summary>
        /// Called when Import
        /// </summary>
        /// <returns></returns>
        private bool CommandImport()
        {
            try
            {
                // Logs the import click in the option history with the code of the current mode
                // (2535 or 2569).
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                if (OptionName == "brImpindfile2535")
                    mOptionHistory.OptionHistoryAsync("System Support", "Import Data Files-Demat Details-Import Click", 2535);
                else
                    mOptionHistory.OptionHistoryAsync("System Support", "Import Data Files-Direct Demat Payout-Import Click", 2569);

                // A new upload control for each import, so UploadFile's handlers attach to a fresh
                // instance.
                UploadVar2 = new UploadControl();
                OpenFileDialog openFileDialog = new OpenFileDialog();
                openFileDialog.Filter = "(*.*)|*.*";
                openFileDialog.Multiselect = false;

                // File dialog only when no default file is available for the download type
                bool FileSelected = true;
                // The dialog is shown only when there is no default file; cancelling it ends the
                // import.
                if (!DefaultFileExists)
                    FileSelected = openFileDialog.ShowDialog() == true;

                if (FileSelected)
                {
                    IsLoading = true;
                    // With a default file for the type, its path replaces the dialog's empty file
                    // name; when the dialog was shown these conditions are false and the picked
                    // file is kept.
                    if (cboDwnTyp.Text == "Receipt" && !string.IsNullOrWhiteSpace(lcPayinFile) && File.Exists(lcPayinFile))
                        openFileDialog.FileName = lcPayinFile;

                    if (cboDwnTyp.Text == "Payout" && !string.IsNullOrWhiteSpace(lcPayoutFile) && File.Exists(lcPayoutFile))
                        openFileDialog.FileName = lcPayoutFile;

                    // Keeps the full path for the server; lcVarFile below gets only the name.
                    tcMainFilename = openFileDialog.FileName;

                    // UploadFile returns null on failure, which later makes CommandOk refuse to
                    // run.
                    lcVarFile = this.UploadFile(new FileInfo(openFileDialog.FileName), "test", UploadVar2);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            // Returns true even when the dialog was cancelled or an exception was logged.
            return true;
        }

        /// <summary>
        /// File Upload
        /// </summary>
        /// <param name="vFileInfo"></param>
        /// <param name="FileName"></param>
        /// <param name="UploadProgressBar"></param>
        /// <returns></returns>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                // Clears items left from a previous use of the control.
                UploadProgressBar.Items.Clear();
                Stream fileStream = null;

                // The open stream is handed to the upload item and is not closed here.
                fileStream = vFileInfo.OpenRead();

                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, fileStream));
                // The handler URL is made from the application's service URL by replacing the
                // service file path with the import handler path.
                UploadProgressBar.WebHandlerUri = new Uri(((FenraTo.App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                // The control is made visible so the upload shows its progress.
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;

                UploadProgressBar.StartUpload();

                // Returns the file name right after starting, before the upload has finished.
                return vFileInfo.Name;
            }
            catch (Exception exp)
            {
                // On failure, loading stops, the message is shown and logged, and null is
                // returned.
                IsLoading = false;
                MessageHelper.Show(exp.Message);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }

        }

        /// <summary>
        /// Uploader Error
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// File Upload Completed for Upload Control
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // The end of the upload only clears the loading flag; the import itself runs when
                // Ok calls Payoutupload.
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// For Short cut key
        /// </summary>
        private void ShortCutBind()
        {
            // Each row gives the action, its key combination and a description shown by the info
            // panel.
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Execute Method" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "DEMATINSERT" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Info Button Enable
        /// </summary>
        /// <returns></returns>
        private bool CommandInfo()
        {
            // Shows the shortcut panel filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// On Exchange load Completed  
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _SystemSupportProxy_getSettlementmasterCompleted(object sender, FenraTo.SystemSupportProxy.getSettlementmasterCompletedEventArgs e)
        {
            IsLoading = false;
            List<ModSettleExchMast> listMaster = null;
            // The handler detaches itself; the date-change reload attaches it again.
            _SystemSupportProxy.getSettlementmasterCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getSettlementmasterCompletedEventArgs>(_SystemSupportProxy_getSettlementmasterCompleted);
            // Only the first load passes true as user state; for that load an error returns before
            // ErrorHandle is called.
            if (e.UserState != null && (bool)e.UserState == true && e.Error != null)
                return;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModSettleExchMast>>(e.Result, out listMaster))
            {
                // The NSelect flags on these master rows are the selection read by every other
                // method.
                cboExchBooktype.ItemsSource = listMaster;
                (Resources["CollParent"] as CollectionViewSource).Source = e._clientList;
                if (listMaster != null && listMaster.Count > 0)
                {
                    // Default file paths come from the first master row only.
                    lcPayinFile = listMaster[0].CFILENAME;
                    lcPayoutFile = listMaster[0].tcPayoutFile;

                    // Paths that do not exist on disk are dropped, so DefaultFileExists and
                    // CommandImport fall back to the dialog.
                    if (!string.IsNullOrWhiteSpace(lcPayinFile) && !File.Exists(lcPayinFile))
                        lcPayinFile = "";

                    if (!string.IsNullOrWhiteSpace(lcPayoutFile) && !File.Exists(lcPayoutFile))
                        lcPayoutFile = "";

                    // Starts the import automatically when a default file exists for the current
                    // download type.
                    if (DefaultFileExists)
                        CommandImport();
                }
            }
        }

        // Date Checking
        private void dtpTranDt_LostFocus(object sender, ValidationEventArgs e)
        {
            // Only a change of day, confirmed by leaving the field, reloads the settlement master.
            if (DateCheck.Date != dtpTranDt.DateTime.Date && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                // DateCheck is updated before the range check, so a date outside the financial
                // year is not checked again until the day changes.
                DateCheck = dtpTranDt.DateTime;

                // Exiting if Entered Date is not in finance year
                if (Helper.DateCheck(dtpTranDt, dtpTranDt, CurrentCompany.Startdate, CurrentCompany.Enddate) == false)
                    return;

                // No user state is passed, so errors from this reload go through ErrorHandle.
                _SystemSupportProxy.getSettlementmasterCompleted += new EventHandler<FenraTo.SystemSupportProxy.getSettlementmasterCompletedEventArgs>(_SystemSupportProxy_getSettlementmasterCompleted);
                _SystemSupportProxy.getSettlementmasterAsync(0, 98, string.Empty, string.Empty, 0, dtpTranDt.DateTime, "DEMATDETAILS");
                IsLoading = true;
            }
        }

        /// <summary>
        /// On Close of the Combobox
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboExchBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboExchBooktype.ItemsSource != null)
            {
                // Rebuilds the combo text from the ticked rows, in the form
                // "exchange-booktype-number;" for each row.
                List<ModSettleExchMast> lstExchBooktype = ((List<ModSettleExchMast>)cboExchBooktype.ItemsSource).Where(x => x.NSelect == true).ToList<ModSettleExchMast>();
                string ExchBooktype = string.Empty;
                foreach (ModSettleExchMast obj in ((List<ModSettleExchMast>)cboExchBooktype.ItemsSource).Where(x => x.NSelect == true))
                    ExchBooktype += string.Format("{0}-{1}-{2};", obj.CEXCHANGE, obj.CBOOKTYPE, obj.NSETTLEMENTNO);

                // The payout exchange date follows the first ticked row.
                if (lstExchBooktype != null && lstExchBooktype.Count > 0)
                    dtpPayoutExcDt.DateTime = lstExchBooktype[0].PAYOUT_DATE_S;
                cboExchBooktype.Text = ExchBooktype;
            }
        }

        /// <summary>
        /// Event When Settlement Master Loaded
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void _MainReportProxy_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            IsLoading = false;
            List<getSettlementMaster> clientmaster = new List<getSettlementMaster>();
            // The handler detaches itself and binds the decompressed list to the exchange combo on
            // success.
            _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out clientmaster))
            {
                cboExchBooktype.ItemsSource = clientmaster;
            }
        }

        /// <summary>
        /// Title , Set Focus & Disposal of control
        /// </summary>
        /// <returns></returns>

        public string GetTitle()
        {
            // The title follows the mode set by OptionName.
            if (OptionName == "brImpindfile2535")
                return "Demat Details Upload";
            else
                return "Direct Demat Payout";
        }

        public Control DefaultFocusableControl
        {
            // Focus starts on the transaction date, whose change reloads the settlements.
            get { return dtpTranDt; }
        }

        #region IDisposable Members

        /// <summary>
        /// when changing page event will be disposed
        /// </summary>
        public void Dispose()
        {
            // Each service client is aborted and dropped so no call in progress can complete into
            // this page.
            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy = null;
            }

            if (_SystemSupportProxy != null)
            {
                // Every one-shot completed handler is removed in case its call is still running.
                _SystemSupportProxy.PayoutuploadCompleted -= new EventHandler<PayoutuploadCompletedEventArgs>(_SystemSupportProxy_PayoutuploadCompleted);
                _SystemSupportProxy.getSettlementmasterCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getSettlementmasterCompletedEventArgs>(_SystemSupportProxy_getSettlementmasterCompleted);
                _SystemSupportProxy.getClientmasterdetailsCompleted -= new EventHandler<getClientmasterdetailsCompletedEventArgs>(_SystemSupportProxy_getClientmasterdetailsCompleted);
                _SystemSupportProxy.getClientlisttableCompleted -= new EventHandler<SystemSupportProxy.getClientlisttableCompletedEventArgs>(_SystemSupportProxy_getClientlisttableCompleted);
                _SystemSupportProxy.SavePayoutuploadCompleted -= new EventHandler<SavePayoutuploadCompletedEventArgs>(_SystemSupportProxy_SavePayoutuploadCompleted);
                _SystemSupportProxy.PayoutuploadCompleted -= new EventHandler<PayoutuploadCompletedEventArgs>(_SystemSupportProxy_PayoutuploadCompleted);
                _SystemSupportProxy.DirectPayoutuploadCompleted -= new EventHandler<DirectPayoutuploadCompletedEventArgs>(_SystemSupportProxy_DirectPayoutuploadCompleted);

                _SystemSupportProxy.Abort();
                _SystemSupportProxy = null;
            }

            if (_QueryDataProxy != null)
            {
                _QueryDataProxy.Abort();
                _QueryDataProxy = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // Removes the UI handlers attached in Pageload and CommanSearch.
            cboExchBooktype.PopupClosed -= cboExchBooktype_PopupClosed;
            dtpTranDt.Validate -= dtpTranDt_LostFocus;
            grvwExch.CellValueChanged -= grvwExch_CellValueChanged;
            grvwTranDet.CellValueChanged -= grvwTranDet_CellValueChanged;
            mSearchBox.Closed -= mSearchBox_Closed;
            mSearchBox.SearchDone -= mSearchBox_SearchDone;
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            grvwExch.RowDoubleClick -= grvwExch_RowDoubleClick;
            cboSelectionCriteria.PopupClosed -= cboSelectionCriteria_PopupClosed;
            cboFileSrc.SelectedIndexChanged -= cboFileSrc_SelectedIndexChanged;

            // Uploader handlers are removed only when a save has created an uploader.
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            }

            // Drops shared lists and the split grid.
            SelCri = null;
            ObseDematDet = null;
            loGrid = null;

            cboDelPre.ItemsSource = null;
            cboDelPre = null;

            cboDwnTyp.ItemsSource = null;
            cboDwnTyp = null;
            
            if (cboExchBooktype != null)
            {
                cboExchBooktype.PopupClosed -= cboExchBooktype_PopupClosed;
                cboExchBooktype = null;
            }

            if (loView != null)
            {
                loView.CellValueChanged -= loView_CellValueChanged;
                loView = null;
            }

            cboFileSrc.ItemsSource = null;
            cboFileSrc = null;

            cboPayAlloc.ItemsSource = null;
            cboPayAlloc = null;

            cboSelectionCriteria.DisplayMember = null;
            cboSelectionCriteria.ValueMember = null;
            cboSelectionCriteria.ItemsSource = null;
            cboSelectionCriteria = null;

            // After this the generated control fields are null, so any member that reaches a
            // control after Dispose meets a null reference; the page cannot be used again.
            Crud = null;
            deleteRowItem = deleteRowItemGrExch = null;
            dtpTranDt = dtpShortSettDt = dtpPOADt = dtpPayoutExcDt = dtpNextSettDt = dtpHoldUpDt = dtpDoExcDt = null;
            grTranDet = grOtherSett = grMissIsinRec = grMissIsin = grMissDP = grMissBookRec = grParsedRec = grParsed = grMissBook = grExch = grBenToPool = null;
            grvwTranDet = grvwOtherSett = grvwMissISINRec = grvwMissISIN = grvwMissDP = grvwMissBookRec = grvwParsedRec = grvwParsed = grvwMissBook = grvwExch = grvwBenToPool = null;
            LayoutRoot = null;
            layRecGrid = layPayGrid = null;
            lytGrpRecordInfo = null;
            lblExchBookType = null;

            // Clears file paths and the mode name; GetTitle would then return the direct payout
            // title.
            lcPayoutFile = lcPayinFile = OptionName = tcMainFilename = lcVarFile = null;
            lyDwnTyp = lyFileSrc = null;
            lyGrBox = null;
            lygCrud = null;
            lyPOADt = lyTimer = null;
            mSearchBox = null;
            myFlipper = null;
            tabContrlExch = tabControlBot = null;
            txtTotalRecord = txtSuccessRecord = txtPendingRecord = null;
            loDxWin = null;
            lstShortcutInfo = null;
            this.DataContext = null;
            UploadVar2 = null;
        }
        #endregion

    }
}
#pragma warning restore 1591
