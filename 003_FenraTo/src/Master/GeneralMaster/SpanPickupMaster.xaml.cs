/*
 * Runs a WPF master screen that links a charge code to a list of exchanges, each with an
 * initial-margin flag and an MTM-margin flag. The constructor loads a first record, builds the
 * grid columns, binds the shortcut list and wires the CRUD button delegates. Each server call
 * creates a new MasterServiceClient in mClient, subscribes one completion handler and starts an
 * async call, and that handler detaches itself when the reply arrives. Loading a record takes two
 * calls: SpanPickup returns the header row and the paging count, then getSExchangeDetails returns
 * the exchange rows into newList, which Save reads back. CurrCRUDState is set by the button
 * delegates and decides what the save, delete and completion handlers do next.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Markup;
using AppControls;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Grid;
using System.Reflection;
using System.Linq;
using TalteTra;


namespace FenraTo.Master.GeneralMaster
{
	/// <summary>
	/// SpanPickupMaster.xaml 的交互逻辑
	/// </summary>
	public partial class SpanPickupMaster : BaseControl, IBaseControl
	{
		#region   Declare Client For Server  
		/// <summary>
		/// Holds the client from the most recent server call; each completion handler detaches
		/// itself from whatever client this field holds at that moment, and Dispose aborts it.
		/// </summary>
		MasterServiceClient mClient = null;
		#endregion
        /// <summary>
        /// Builds grid columns from parallel pipe-delimited spec strings; used for the main grid,
        /// the charge code search grid and the export grid.
        /// </summary>
        private SearchBox mGridGenrater = new SearchBox();
		/// <summary>
		/// One search window is reused for charge code lookup and for the Excel export grid, so
		/// each use first rebuilds its columns.
		/// </summary>
		private LDSearchWindow search = new LDSearchWindow();
		/// <summary>
		/// Exchanges whose CSEGMENTPERMITTED is "D", which become the blank rows offered on Add.
		/// </summary>
		List<getExchangemaster> _listExchange = new List<getExchangemaster>();

		List<SpanPickup> lstSpanpickup = new List<SpanPickup>();
		List<SpanPickup> lstTemp = new List<SpanPickup>();

        /// <summary>
        /// Header rows from the paged SpanPickup call; the first one becomes the form's DataContext
        /// and gives the pager position.
        /// </summary>
        List<SpanPickup> _SpanPickupCode = new List<SpanPickup>();
        /// <summary>
        /// Rows returned for Excel export and bound to the search window's grid before export.
        /// </summary>
        List<SpanPickup> _SpanCodeDetails = new List<SpanPickup>();
        /// <summary>
        /// Charge codes returned by the search-window filter call.
        /// </summary>
        List<SpanPickup> _ChargeCodeCode = new List<SpanPickup>();

        /// <summary>
        /// Payload sent to ModifySpanData; when a page load returns no rows it also becomes the
        /// DataContext.
        /// </summary>
        List<SpanPickup> _SpanPickupData = new List<SpanPickup>();
        List<SpanPickup> _ExchangePickData = new List<SpanPickup>();

	    /// <summary>
	    /// Temporary reference used only while a select-all checkbox toggles the grid rows; it is
	    /// set back to null afterwards.
	    /// </summary>
	    List<SpanPickup> _ExchCode = new List<SpanPickup>();

        /// <summary>
        /// Rows shown in the shortcut-key help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Decompressed result container; most replies read index 0, while the exchange-detail
        /// reply reads index 1.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// One of "Inserted", "Updated", "Deleted", "Search" or "Cancel"; it is also inserted into
        /// the success message, giving for example "Record Updated Successfully".
        /// </summary>
        private string CurrCRUDState = string.Empty;
          /// <summary>
          /// Exchange master list decoded in mClient_getSpanPickUpDetailsCompleted.
          /// </summary>
          List<getExchangemaster> lst = new List<getExchangemaster>(); 

        #region Variable Decalartion
        /// <summary>
        /// Rows currently bound to the grid; Save builds its payload from these, so the grid must
        /// have been filled by one of the two exchange-row replies first.
        /// </summary>
        private List<SpanPickup> newList;

        /// <summary>
        /// Pager position of the record in view, taken from the pager event.
        /// </summary>
        private int CurrentRecordNumber = 1;
        /// <summary>
        /// Charge code captured when Edit starts and sent to ModifySpanData as the code from before
        /// the edit.
        /// </summary>
        private string strOldChargeCode = string.Empty; 

        private string OptionName = string.Empty;

        private string vwSearch = string.Empty;

        /// <summary>
        /// Total record count reported by the server, used to size the pager.
        /// </summary>
        private int MaxRecordNumber = 0;

        /// <summary>
        /// Value the next initial-margin toggle writes to every row; it flips after each toggle, so
        /// the first click sets all rows true and the second sets them all false.
        /// </summary>
        private bool selAllIM = true;
        /// <summary>
        /// Same toggle value for the MTM-margin column.
        /// </summary>
        private bool selAllMTM = true;

        /// <summary>
        /// Where clause sent with the charge code search; empty means no filter.
        /// </summary>
        private string tcMainstring = string.Empty;
        private string lcFilter = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcStr = string.Empty;

        /// <summary>
        /// These six strings are column specs with one pipe-separated entry per column, all listed
        /// in the same column order.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;

        /// <summary>
        /// Trimmed charge code stamped onto every row that Save sends.
        /// </summary>
        private string strChargeCode = string.Empty;

        #endregion
        /// <summary>
        /// InitializeComponent must run first because every later step touches named controls; the
        /// search window is hidden at once and its Closed and SearchDone events are wired a single
        /// time here.
        /// </summary>
        public SpanPickupMaster()
		{
			this.OptionName = "SpanPickup";
			this.InitializeComponent();
			// A marquee style is used because the async calls report no progress amount.
			this.prgrBar.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();
			// Passes no record number and false for all records; the reply is handled in
			// mClient_SpanPickupCompleted.
			this.FillSpanData(null, false);
			this.GenSpanBookGrid();
			this.ShortCutBind();
			this.CrudNavigation();
			this.search.Hide();
			this.search.Closed += new System.EventHandler(this.search_Closed);
			this.search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.search_SearchDone);
            // Editing in the grid is gated by tblSpanPickup_ShowingEditor, which checks the form
            // state and the column.
            this.tblSpanPickup.ShowingEditor += new ShowingEditorEventHandler(this.tblSpanPickup_ShowingEditor);
			this.prgrBar.Visibility = Visibility.Collapsed;
        }
              /// <summary>
              /// Registers the toolbar delegates. Each one sets CurrCRUDState before calling its
              /// handler, so that the save, delete and completion code later reads the right state,
              /// and each returns true to the button control.
              /// </summary>
              private void CrudNavigation()
		{

            // Starts with an empty list as DataContext until the first record arrives.
            Param = new List<Model.SpanPickup>();
            _CurrCRUDControl = btnBasic;
            btnBasic.AddFunc = delegate
			{
				this.CurrCRUDState = "Inserted";
				this.btnBasic_AddClick(null, null);
				return true;
			};
            btnBasic.EditFunc = delegate
			{
				this.CurrCRUDState = "Updated";
				this.btnBasic_EditClick(null, null);
				return true;
			};
            btnBasic.DeleteFunc = delegate
			{
				this.CurrCRUDState = "Deleted";
                this.btnBasic_DeleteClick(null, null);
				return true;
			};
            btnBasic.SearchFunc = delegate
			{
				this.CurrCRUDState = "Search";
                this.btnBasic_SearchClick(null, null);
				return true;
			};
            // Cancel reloads the record from the server; because the state is "Cancel",
            // FillSpanData re-enables the pager.
            btnBasic.CancelFunc = delegate
			{
				this.CurrCRUDState = "Cancel";
                this.FillSpanData(null, false);
				return true;
			};
            btnBasic.ExcelFunc = delegate 
            {
                this.btnExcel_Click(null, null);
                return true;
            };
            // Save, Excel and Info leave CurrCRUDState unchanged, so Save acts on the state set by
            // the last Add, Edit or Delete.
            btnBasic.SaveFunc = delegate
            {
                this.btnBasic_SaveClick();
                return true;
            };
            btnBasic.InfoFunc = delegate
            {
                this.InfoClick();
                return true;
            }; 
            
		}

        #region CheckBox Event

        /// <summary>
        /// Writes selAllIM into nInitialMargin on every grid row, then clears and reassigns
        /// ItemsSource so the grid redraws the changed values. The cast assumes the grid is bound
        /// to a List&lt;SpanPickup&gt;. If nothing is bound, the toggle value is not flipped.
        /// </summary>
        private void chkInitialMargin_Checked(object sender, RoutedEventArgs e)
        {
            _ExchCode = new List<SpanPickup>();
            if (this.grdSpanPickup.ItemsSource != null)
            {
                _ExchCode = (List<SpanPickup>)this.grdSpanPickup.ItemsSource;
                _ExchCode.ForEach(x => x.nInitialMargin = selAllIM);
                this.grdSpanPickup.ItemsSource = null;
                this.grdSpanPickup.ItemsSource = _ExchCode;
                selAllIM = !selAllIM;
            }
            _ExchCode = null;
        }

        /// <summary>
        /// Same select-all toggle as the initial-margin checkbox, applied to nMTMMargin with its
        /// own toggle value selAllMTM.
        /// </summary>
        private void chkMTMMargin_Checked(object sender, RoutedEventArgs e)
        {
            _ExchCode = new List<SpanPickup>();
            if (this.grdSpanPickup.ItemsSource != null)
            {
                _ExchCode = (List<SpanPickup>)this.grdSpanPickup.ItemsSource;
                _ExchCode.ForEach(x => x.nMTMMargin = selAllMTM);
                this.grdSpanPickup.ItemsSource = null;
                this.grdSpanPickup.ItemsSource = _ExchCode;
                selAllMTM = !selAllMTM;
            }
            _ExchCode = null;
        } 
        #endregion Checkbox

        /// <summary>
        /// Clears the charge code, sets up a single charge code column and opens the search window
        /// modally. The filter handler is added on each open and removed again in search_Closed.
        /// </summary>
        private void btnBasic_SearchClick(object sender, RoutedEventArgs e)
		{
		     txtChargeCode.Text = string.Empty;

		    this.SearchGridColumnGenerator();
		    this.search.RadioButtonChecked += new EventHandler(this.search_RadioButtonChecked);
		    this.search.ShowDialog();
		}

		private void btnExcel_Click(object sender, BasicButtonArgs e)
		{
			this.GenerateExcelFile();
		}
		/// <summary>
		/// Requires a charge code. The delete payload is a single row that carries only the charge
		/// code and is sent with state "Deleted"; the result arrives in
		/// mClient_ModifySpanDataCompleted. An empty code shows a message, commits the button
		/// transaction and returns focus to the box.
		/// </summary>
		private void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
		{
            if (string.IsNullOrWhiteSpace(txtChargeCode.Text))
            {
                ErrorWindow.Result result;
                result = ( MessageHelper.Show("Scrip Code cannot be left Empty", "Scrip Code Problem", MsgBoxBtnType.Ok));
                  this.btnBasic.CommitTransaction();
                txtChargeCode.Focus();
            }
            else
            {


                _SpanPickupData = new List<SpanPickup>();
                _SpanPickupData.Add(new SpanPickup()
                {
                    cChargeCode = this.txtChargeCode.Text

                });

                base.IsLoading = true;
                this.mClient = ServiceFactory.CreateMasterClient();
                this.mClient.ModifySpanDataCompleted += new EventHandler<ModifySpanDataCompletedEventArgs>(this.mClient_ModifySpanDataCompleted);
                this.mClient.ModifySpanDataAsync(_SpanPickupData, this.CurrCRUDState, this.strOldChargeCode, null);

            }
		}
         
		/// <summary>
		/// The clicked radio button's Content is the filter label. "All" gives no where clause.
		/// "0-9" keeps codes whose first character's ASCII value is below 65 or above 90, that is,
		/// outside A–Z. Any other label becomes a prefix match, so "B" gives " where cChargeCode
		/// like 'B%' ", with single quotes in the label doubled. "SearchWindow" is passed as the
		/// user state that the reply handler checks.
		/// </summary>
		private void search_RadioButtonChecked(object sender, System.EventArgs e)
		{
            ((FrameworkElement)this.search).DataContext = null;
            this.search.ItemsSource = null;
			tcMainstring = "";
			lcFilter = ((ContentControl)sender).Content.ToString();
            mClient = ServiceFactory.CreateMasterClient();

			if (lcFilter == "All")
				tcMainstring = "";
			else if (lcFilter == "0-9")
				tcMainstring = " where (ascii(substr(cChargeCode, 1,1)) < 65 or ascii(substr(cChargeCode, 1,1)) > 90) ";
			else
				tcMainstring = tcMainstring + " where cChargeCode like '" + lcFilter.Replace("'", "''") + "%' ";

            mClient.ChargeCodeSearchCompleted += new EventHandler<ChargeCodeSearchCompletedEventArgs>(mClient_ChargeCodeSearchCompleted);
            mClient.ChargeCodeSearchAsync(tcMainstring, "SearchWindow");
		}
        /// <summary>
        /// In the Blank form state no cell can be edited. In other states the cChargeCode column
        /// still stays read-only, so only the other columns open an editor. Rows that are not
        /// SpanPickup objects are left alone.
        /// </summary>
        private void tblSpanPickup_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            SpanPickup row = e.Row as SpanPickup;
            if (row == null) return;

            if (this.btnBasic.CurrFormState == FormStates.Blank)
            {
                e.Cancel = true;
            }
            else
            {
                if (e.Column.FieldName.Equals("cChargeCode"))
                {
                    e.Cancel = true;
                }

                if (e.Column.FieldName.Equals("cChargeCode"))
                {
                    e.Cancel = true;
                }
            }
        }
        /// <summary>
        /// Stores the current code as the old code, then locks the charge code box and the pager so
        /// the record cannot change during the edit, and opens the two flag columns. Focus is
        /// queued on the dispatcher so it runs after this handler. If no record is loaded, two
        /// messages are shown and the transaction is committed.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
		{
            strOldChargeCode = txtChargeCode.Text.Trim();

			if (LayoutRoot.DataContext != null){
				this.IsReadOnlyControls(true);
				this.txtChargeCode.IsEnabled = false;
				this.myPager.IsEnabled = false;
				Dispatcher.BeginInvoke(delegate
				{
					this.txtChargeCode.Focus();
				});
				this.grdSpanPickup.IsEnabled = true;
                this.gcInitialMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
				this.gcMTMMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }else{
					MessageHelper.Show("No record to Edit.");
                    ErrorWindow.Result result;
                    result = (MessageHelper.Show("No Detail Found for Edit", "No Data", MsgBoxBtnType.Ok));
                     this.btnBasic.CommitTransaction();
                    txtChargeCode.Focus();
				}
		}

		/// <summary>
		/// Clears the form and the grid, then asks the server for the exchange list;
		/// mClient_getSpanPickUpDetailsCompleted fills the grid with one blank row per permitted
		/// exchange. Param is replaced with an empty list for the new record.
		/// </summary>
		private void btnBasic_AddClick(object sender, BasicButtonArgs e)
		{
			this.EnabledControls(true);
			this.myPager.IsEnabled = false;
             ((FrameworkElement)LayoutRoot).DataContext = null;
             this.grdSpanPickup.ItemsSource = null;
			this.FillData(null, false);
			Param = new List<Model.SpanPickup>();
            ((FrameworkElement)LayoutRoot).DataContext = Param;
			this.grdSpanPickup.IsEnabled = true;
             this.txtChargeCode.Focus();
             this.gcInitialMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
             this.gcMTMMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
		}
		/// <summary>
		/// Each page change loads that record number from the server.
		/// </summary>
		private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
		{
			this.CurrentRecordNumber = e.NewValue;
			this.FetchingRecord(this.CurrentRecordNumber);
		}
		 

		/// <summary>
		/// Removes the filter handler added when the window opened. The remove-then-add of
		/// SearchDone leaves that handler subscribed once.
		/// </summary>
		private void search_Closed(object sender, System.EventArgs e)
		{
			this.search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(this.search_SearchDone);
			this.search.RadioButtonChecked -= new System.EventHandler(this.search_RadioButtonChecked);
			this.search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.search_SearchDone);
			this.search.ItemsSource = null; 
		}
		/// <summary>
		/// Needs a charge code and a bound grid; with no ItemsSource nothing is sent. Each row in
		/// newList becomes one payload row carrying the trimmed code and that row's two flags. The
		/// button transaction is cancelled right after the async send, before any reply. The grid
		/// is then disabled, except in "Updated" state, where it is enabled again.
		/// </summary>
		private void btnBasic_SaveClick()
		{
            if (string.IsNullOrWhiteSpace(txtChargeCode.Text))
            {
                MessageHelper.Show("Charge Code cannot be left Empty", "Charge Code Problem", txtChargeCode);
                this.btnBasic.CancelTransaction();
            }
            else
            {
                _SpanPickupData = new List<SpanPickup>();
                strChargeCode = string.Empty;
                strChargeCode = txtChargeCode.Text.Trim();
                if (this.grdSpanPickup.ItemsSource != null)
                {
                    int i = 0;
                    lstTemp = null;
                    i = newList.Count;
                    foreach (SpanPickup item in newList)
                    {

                        _SpanPickupData.Add(new SpanPickup()
                        {
                            EXCHCODE = item.EXCHCODE,
                            cChargeCode = strChargeCode,
                            nInitialMargin = item.nInitialMargin,
                            nMTMMargin = item.nMTMMargin
                        });
                    }

                    base.IsLoading = true;
                    this.mClient = ServiceFactory.CreateMasterClient();
                    this.mClient.ModifySpanDataCompleted += new EventHandler<ModifySpanDataCompletedEventArgs>(this.mClient_ModifySpanDataCompleted);
                    this.mClient.ModifySpanDataAsync(_SpanPickupData, this.CurrCRUDState, this.strOldChargeCode, null);

                    this.btnBasic.CancelTransaction();

                    btnBasic.SetEnable(ButtonType.Add, true);
                    btnBasic.SetEnable(ButtonType.Edit, true);
                    IsReadOnlyControls(false);
                    if (CurrCRUDState == "Updated")
                    {
                        IsReadOnlyControls(true);
                    }
                }


            }
		}
		/// <summary>
		/// Turns on the shortcut-key help panel filled by ShortCutBind.
		/// </summary>
		private void InfoClick()
		{		
		        this.ShowShortcutKeyInfo = true;	 
		}

		#region Excel Generator Function
		/// <summary>
		/// Needs a loaded record. The progress bar is shown and hidden within this call, but the
		/// export itself completes later in mClient_SpanPickupExcelScCompleted. CreateBrowseGrid
		/// has to run first because the export uses the search window's grid.
		/// </summary>
		void GenerateExcelFile()
		{
			this.prgrBar.Visibility = System.Windows.Visibility.Visible;
            
            if (LayoutRoot.DataContext != null)
			{
				sRepHdr = "Span Pickup Master Details for Financial Year : " + CurrentCompany.FinancialYear;
				lcStr = string.Empty;
				CreateBrowseGrid();
				FillDataExcel();
			}
			else
			{
				MessageHelper.Show("No record found for Export to Excel.");
			}
			this.prgrBar.Visibility = System.Windows.Visibility.Collapsed;
		}
		/// <summary>
		/// Requests the export rows with no record number and true for all records.
		/// </summary>
		void FillDataExcel()
		{
			mClient = ServiceFactory.CreateMasterClient();
			mClient.SpanPickupExcelScCompleted += new EventHandler<SpanPickupExcelScCompletedEventArgs>(mClient_SpanPickupExcelScCompleted);
		    mClient.SpanPickupExcelScAsync(null, true, null);
		}
      
		#endregion Excel Generator Function

		#region Custom  Methods
		/// <summary>
		/// Sets up the search window's grid as the four-column export layout. It binds
		/// cInitialMargin and cMTMMargin, not the n-prefixed flags used by the main grid.
		/// Exceptions are written to the error log.
		/// </summary>
		private void CreateBrowseGrid()
		{
			try
			{
				this.search.Columns.Clear();
                this.search.GridControl.FilterString = string.Empty;

				lcFieldHeader = string.Empty;
				lcFieldName = string.Empty;
				lnColumnWidth = string.Empty;
				lcDataType = string.Empty;
				lcColumnVisible = string.Empty;
				lcColumnSummary = string.Empty;

                this.search.Title = "SpanPickup Master Details";

                lcFieldHeader = "Charge Code|Exchange Code|Initial Margin|MTM Margin";
                lcFieldName = "cChargeCode|EXCHCODE|cInitialMargin|cMTMMargin";
                lcColumnVisible = "Y|Y|Y|Y";
                lnColumnWidth = "150|100|50|50";
                lcDataType = "C|C|C|C";
                lcColumnSummary = "N|N|N|N";


				mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.search.GridControl, "", false, "", "");
			}
			catch (System.Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
		}
		/// <summary>
		/// When a row was picked, its NROWNUMBER moves the pager, for example row 12 sets the pager
		/// to 12 and shows "12", and the exchange rows for its charge code are requested. The
		/// window is hidden whether or not a row was picked.
		/// </summary>
		private void search_SearchDone(bool completedWork)
		{
			if (completedWork == true)
			{
				SpanPickup SPickLookUp = (search.GridControl.SelectedItem as SpanPickup);
				if (SPickLookUp == null) return;

				long posn = SPickLookUp.NROWNUMBER;
				myPager._CurrRec = Convert.ToInt32(posn);
				myPager.TxtTop.Text = Convert.ToString(posn);
                FillSearchData(SPickLookUp.cChargeCode);
			}
			this.search.Hide();
            ((FrameworkElement)this.search).DataContext = null;
			completedWork = false;
		}
		/// <summary>
		/// Puts the code in the box and requests its exchange rows; the reply fills the grid.
		/// </summary>
		public void FillSearchData(string ChargCode)
		{
            txtChargeCode.Text = ChargCode;
            this.mClient = ServiceFactory.CreateMasterClient();
            this.mClient.getSExchangeDetailsCompleted += new EventHandler<getSExchangeDetailsCompletedEventArgs>(this.mClient_getSExchangeDetailsCompleted);
            this.mClient.getSExchangeDetailsAsync(ChargCode, null);

		}

        /// <summary>
        /// Reads the DataContext as a list, so it returns null while the DataContext holds a single
        /// SpanPickup, as the completion handlers leave it. The setter clears the DataContext first
        /// so the bindings refresh even when the same list is assigned again.
        /// </summary>
        public List<SpanPickup> Param
		{
            get { return LayoutRoot.DataContext as List<Model.SpanPickup>; }
            set
            {
                LayoutRoot.DataContext = null;
                LayoutRoot.DataContext = value;
            }
		}

        /// <summary>
        /// Sets up the search window with a single 200-wide charge code column and clears any
        /// leftover grid filter.
        /// </summary>
        private void SearchGridColumnGenerator()
        {
            this.search.Columns.Clear();
            this.search.GridControl.FilterString = string.Empty;

            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            this.search.Title = "ChargeCode Search";

            lcFieldHeader = "Charge Code";
            lcFieldName = "cChargeCode";
            lcColumnVisible = "Y";
            lnColumnWidth = "200";
            lcDataType = "C";
            lcColumnSummary = "N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.search.GridControl, "", false, "", "");

        }
        #endregion

		/// <summary>
		/// Seven shortcut rows; only Add, Edit and Delete carry a fourth value.
		/// </summary>
		void ShortCutBind()
		{
		    lstShortcutInfo = new List<tbllds>();
		    lstShortcutInfo.Add(new tbllds() {STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "SPANPICKUPMASTERADD"});
		    lstShortcutInfo.Add(new tbllds()
		    {STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SPANPICKUPMASTEREDIT"});
		    lstShortcutInfo.Add(new tbllds()
		    {STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "SPANPICKUPMASTERDELETE"});
		    lstShortcutInfo.Add(new tbllds() {STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data"});
		    lstShortcutInfo.Add(new tbllds() {STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data"});
		    lstShortcutInfo.Add(new tbllds() {STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data"});
		    lstShortcutInfo.Add(new tbllds() {STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel"});
		    ShortcutKeyInfo.FillGrid(lstShortcutInfo);
		}
        /// <summary>
        /// Three grid columns bound to EXCHCODE, nInitialMargin and nMTMMargin, each 150 wide.
        /// </summary>
        void GenSpanBookGrid()
        {
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            lcFieldHeader = "Exchange|Initial Margin|MTM Margin";
            lnColumnWidth = "150|150|150";
            lcDataType = "C|K|K";
            lcFieldName = "EXCHCODE|nInitialMargin|nMTMMargin";
            lcColumnVisible = "Y|Y|Y";
            lcColumnSummary = "N|N|N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSpanPickup, "", false, "", "");
        }

        #region Custom User Private control Function
        /// <summary>
        /// p becomes the grid's IsEnabled value: true makes it editable and false locks it.
        /// </summary>
        private void IsReadOnlyControls(bool p)
        {
            this.grdSpanPickup.IsEnabled = p;
        }
        /// <summary>
        /// Whatever p is, re-enables the pager and clears both the form's DataContext and the grid
        /// rows.
        /// </summary>
        private void setEnable(bool p)
        {
            myPager.IsEnabled = true;
            ((FrameworkElement)LayoutRoot).DataContext = null;
            this.grdSpanPickup.ItemsSource = null;
        }
        /// <summary>
        /// Loads the record at the given pager position.
        /// </summary>
        public void FetchingRecord(int nRecordNo)
        {
            FillSpanData(nRecordNo, false);

        }
        /// <summary>
        /// Enables or disables the charge code box and the grid together.
        /// </summary>
        private void EnabledControls(bool p)
        {

            this.txtChargeCode.IsEnabled = grdSpanPickup.IsEnabled = p;
        }
        /// <summary>
        /// Requests the full exchange master list; its arguments are not passed on to the call.
        /// </summary>
        void FillData(int? RecoNo, bool AllRecord)
        {
            this.mClient = ServiceFactory.CreateMasterClient();
            this.mClient.getSpanPickUpDetailsCompleted += new EventHandler<getSpanPickUpDetailsCompletedEventArgs>(this.mClient_getSpanPickUpDetailsCompleted);
            this.mClient.getSpanPickUpDetailsAsync(null);
        }
        /// <summary>
        /// In "Inserted" state the code box and the grid are disabled directly; in any other state
        /// EnabledControls(false) does the same. The pager is re-enabled only after Cancel or
        /// Search. The progress bar is collapsed again before the async reply arrives.
        /// </summary>
        void FillSpanData(int? RecNum, bool AllRec)
        {
            this.prgrBar.Visibility = System.Windows.Visibility.Visible;
            if (this.CurrCRUDState == "Inserted")
            {
                this.txtChargeCode.IsEnabled = false;
                this.grdSpanPickup.IsEnabled = false;
            }
            else
            {
                this.EnabledControls(false);
            }
            if (this.CurrCRUDState == "Cancel" || this.CurrCRUDState == "Search")
            {
                this.myPager.IsEnabled = true;
            }

            this.mClient = ServiceFactory.CreateMasterClient();
            this.mClient.SpanPickupCompleted += new EventHandler<SpanPickupCompletedEventArgs>(this.mClient_SpanPickupCompleted);
            this.mClient.SpanPickupAsync(RecNum, AllRec, null);

            this.prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            btnBasic.SetEnable(ButtonType.Add, true);
        }
        #endregion

        #region  Async Completed Event Handler
        /// <summary>
        /// Decodes the export rows from container index 0 and binds them to the search grid, then
        /// exports that grid; a non-empty string from the exporter is shown as an error. An empty
        /// list shows "No data found". The loading flags are cleared on both success and failure.
        /// </summary>
        void mClient_SpanPickupExcelScCompleted(object sender, SpanPickupExcelScCompletedEventArgs e)
        {
            try
            {
                mClient.SpanPickupExcelScCompleted -= new EventHandler<SpanPickupExcelScCompletedEventArgs>(mClient_SpanPickupExcelScCompleted);
                mContainer = null;

                if (DeCompressor.ErrorHandle(e.Error) == true)
                {
                    if (DeCompressor.Execute(e.Result, out mContainer) == true)
                    {
                        this._SpanCodeDetails = DeCompressor.Execute<List<SpanPickup>>(mContainer[0].ListItem);
                        if (this._SpanCodeDetails.Count > 0)
                        {
                            search.GridControl.ItemsSource = this._SpanCodeDetails;
                            if (search.GridControl.ItemsSource != null)
                            {
                                string RepHdr = "Span Pickup Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                string sErr = string.Empty;
                                sErr = ExportToExcel.ExportDataGrid(this.search.GridControl 
                                                                        , "SpanPickup Master"
                                                                        , "SpanPickup Master"
                                                                        , RepHdr
                                                                        , CurrentCompany.Telnofen
                                                                        , ""
                                                                        , ""
                                                                        , AppResources.XLVersion
                                                                        , 0);

                                if (!string.IsNullOrWhiteSpace(sErr)) 
                                {
                                    MessageHelper.Show(sErr, "Excel");
                                }
                            }
                            else
                            {
                                search.ItemsSource = _SpanCodeDetails;
                                MessageHelper.Show("No Data found for Excel sheet generation !!!",
                                                        "Data",
                                                        txtChargeCode);
                            }
                        }
                        else
                        {
                            search.ItemsSource = _SpanCodeDetails;
                            MessageHelper.Show("No data found",
                                                        "Data",
                                                        txtChargeCode);
                        }
                    }
                }                
                this.search.GridControl.ShowLoadingPanel = base.IsLoading = false; 
            }
            catch (System.Exception ex)
            {
                this.search.GridControl.ShowLoadingPanel = base.IsLoading = false; 
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the filtered codes into the search window only when the user state is
        /// "SearchWindow". An empty result is still assigned so that old matches are cleared before
        /// "No data found" is shown.
        /// </summary>
        void mClient_ChargeCodeSearchCompleted(object sender, ChargeCodeSearchCompletedEventArgs e)
        {
            try
            {
                mClient.ChargeCodeSearchCompleted -= new EventHandler<ChargeCodeSearchCompletedEventArgs>(mClient_ChargeCodeSearchCompleted);

                mContainer = null;
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) == true)
                {
                    if (DeCompressor.Execute(e.Result, out mContainer) == true)
                    {
                        
                        _ChargeCodeCode = DeCompressor.Execute<List<SpanPickup>>(mContainer[0].ListItem);
                        if (e.UserState.ToString() == "SearchWindow")
                        {
                            if (_ChargeCodeCode.Count > 0)
                            {
                                search.ItemsSource = _ChargeCodeCode;
                            }
                            else
                            {
                                search.ItemsSource = _ChargeCodeCode;
                                MessageHelper.Show("No data found",
                                                       "Data",
                                                       txtChargeCode);
                            }
                        }
                    }
                }               
                this.search.GridControl.ShowLoadingPanel = base.IsLoading = false;
            }
            catch (System.Exception ex)
            {
                this.search.GridControl.ShowLoadingPanel = base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A null or empty e.Result means success; any other text is a server message, which is
        /// shown before a reload. setEnable clears the form first. After the OK on the success
        /// message: Inserted re-enables the pager, sets a placeholder DataContext, reloads and
        /// cancels the transaction; Updated reloads and locks the columns; Deleted reloads. Every
        /// success path ends with the grid disabled and the flag columns locked. A call error
        /// re-enables the pager and cancels the transaction.
        /// </summary>
        void mClient_ModifySpanDataCompleted(object sender, ModifySpanDataCompletedEventArgs e)
        {
            try
            {
                this.mClient.ModifySpanDataCompleted -= new EventHandler<ModifySpanDataCompletedEventArgs>(this.mClient_ModifySpanDataCompleted);

                base.IsLoading = false;
                this.setEnable(true);
                if (DeCompressor.ErrorHandle(e.Error) == true)
                {
                    if (e.Result == string.Empty || e.Result == null)
                    {
                        string sMsg = "Record " + this.CurrCRUDState + " Successfully";
                        ErrorWindow.Result result;
                        result = (MessageHelper.Show("Record " + this.CurrCRUDState + " Successfully"));
                        if (result == ErrorWindow.Result.Ok)
                        {
                            Dispatcher.BeginInvoke(delegate
                            {
                                this.txtChargeCode.Focus();
                                this.txtChargeCode.Text = string.Empty;
                            });
                            if (this.CurrCRUDState.ToString() == "Inserted")
                            {
                               
                                this.myPager.IsEnabled = true;
                                ((FrameworkElement)LayoutRoot).DataContext = new getExchangeMast();
                                this.FillSpanData(null, false);
                                this.btnBasic.CancelTransaction();
                            }
                            else if (this.CurrCRUDState.ToString() == "Updated")
                            {
                                Dispatcher.BeginInvoke( delegate
                                {
                                    this.txtChargeCode.Focus();
                                });
                               
                                this.FillSpanData(null, false);
                                this.gcExchange.AllowEditing = this.gcInitialMargin.AllowEditing = this.gcMTMMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                            else if (this.CurrCRUDState.ToString() == "Deleted")
                            {
                                this.FillSpanData(null, false);
                            }
                        }
                        else
                        {
                            this.FillSpanData(null, false);
                            this.IsReadOnlyControls(true);
                        }
                        this.grdSpanPickup.IsEnabled = false;
                        this.gcExchange.AllowEditing = this.gcInitialMargin.AllowEditing = this.gcMTMMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        Dispatcher.BeginInvoke(delegate
                        {
                            this.txtChargeCode.Focus();
                        });
                    }
                    else
                    {
                        MessageHelper.Show(e.Result);
                        this.FillSpanData(null, false);
                    }
                }
                else
                {
                    base.IsLoading = false;
                    MessageHelper.Show(e.Error);
                    myPager.IsEnabled = true;
                    this.btnBasic.CancelTransaction();

                }
            }
            catch (System.Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// e.Count is the total record count for the pager, and the first row's NROWNUMBER gives
        /// the current position. That row becomes the DataContext, and if the code box then holds
        /// text, its exchange rows are requested. With no rows, the pager is sized from e.Count and
        /// _SpanPickupData becomes the DataContext.
        /// </summary>
        void mClient_SpanPickupCompleted(object sender, SpanPickupCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                this.mClient.SpanPickupCompleted -= new EventHandler<SpanPickupCompletedEventArgs>(this.mClient_SpanPickupCompleted);
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) == true)
                {
                    if (DeCompressor.Execute(e.Result, out mContainer) == true)
                    {
                        this._SpanPickupCode = DeCompressor.Execute<List<SpanPickup>>(mContainer[0].ListItem);
                        if (_SpanPickupCode != null && _SpanPickupCode.Count > 0)
                        {
                            MaxRecordNumber = e.Count;
                            myPager.InitializePager(MaxRecordNumber);
                            // Converts the row number to a 16-bit integer for the pager.
                            myPager._CurrRec = Convert.ToInt16(_SpanPickupCode.FirstOrDefault().NROWNUMBER);
                            myPager.TxtTop.Text = Convert.ToString(_SpanPickupCode.FirstOrDefault().NROWNUMBER);
                            LayoutRoot.DataContext = _SpanPickupCode[0];
                            if (!string.IsNullOrEmpty(this.txtChargeCode.Text))
                            {
                                this.mClient = ServiceFactory.CreateMasterClient();
                                this.mClient.getSExchangeDetailsCompleted += new EventHandler<getSExchangeDetailsCompletedEventArgs>(this.mClient_getSExchangeDetailsCompleted);
                                this.mClient.getSExchangeDetailsAsync(this.txtChargeCode.Text.Trim(), null);
                                base.IsLoading = false;
                            }
                        }
                        else
                        {
                            base.IsLoading = false;
                            MaxRecordNumber = e.Count;
                            myPager.InitializePager(MaxRecordNumber);
                            ((FrameworkElement)LayoutRoot).DataContext = _SpanPickupData;
                            btnBasic.SetEnable(ButtonType.Add, true);
                            this.grdSpanPickup.IsEnabled = false;
                        }
                    }
                }               
            }
            catch (System.Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Applies the role permissions from e.RoleButton to the toolbar, then reads the exchange
        /// rows from container index 1. When rows come back, they replace the grid contents, the
        /// first one becomes the DataContext and the grid is locked until Edit. An empty result
        /// leaves the previous grid rows in place.
        /// </summary>
        void mClient_getSExchangeDetailsCompleted(object sender, getSExchangeDetailsCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;

                this.mClient.getSExchangeDetailsCompleted -= new EventHandler<getSExchangeDetailsCompletedEventArgs>(this.mClient_getSExchangeDetailsCompleted);
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) == true)
                {
                    if (DeCompressor.Execute(e.Result, out mContainer) == true)
                    {
                        Helper.RoleButton(btnBasic, e.RoleButton);
                        newList = DeCompressor.Execute<List<SpanPickup>>(mContainer[1].ListItem);
                        if (_SpanPickupData != null && newList.Count > 0)
                        {
                            grdSpanPickup.ItemsSource = null;
                            grdSpanPickup.ItemsSource = newList;
                            ((FrameworkElement)LayoutRoot).DataContext = newList[0];
                            this.grdSpanPickup.RefreshData();
                            btnBasic.SetEnable(ButtonType.Add, true);
                            btnBasic.SetEnable(ButtonType.Edit, true);
                            this.grdSpanPickup.IsEnabled = false;
                        }
                    }
                }                
            }
            catch (System.Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Keeps only the exchanges whose CSEGMENTPERMITTED is "D" and turns each into a row with
        /// an empty charge code and both flags false. For example, exchanges A("D"), B("N") and
        /// C("D") give two rows, A and C. The grid is enabled for editing if it was locked. If no
        /// exchange qualifies, newList stays empty and the grid keeps its cleared state.
        /// </summary>
        void mClient_getSpanPickUpDetailsCompleted(object sender, getSpanPickUpDetailsCompletedEventArgs e)
        {
            try
            {
                this.mClient.getSpanPickUpDetailsCompleted -= new EventHandler<getSpanPickUpDetailsCompletedEventArgs>(this.mClient_getSpanPickUpDetailsCompleted);
                base.IsLoading = true;
                newList = new List<SpanPickup>();
                lst = new List<getExchangemaster>();
                
                if (DeCompressor.ErrorHandle(e.Error) == true)
                {
                    if (DeCompressor.Execute(e.Result, out lst) == true)
                    {
                        if (lst.Count > 0)
                        {
                            _listExchange  = lst.Where(row => row.CSEGMENTPERMITTED == "D").ToList();

                            if  (_listExchange.Count > 0)
                            {
                                foreach (getExchangemaster lstData in _listExchange)
                                {
                                    this.newList.Add(new SpanPickup()
                                     {
                                         EXCHCODE = lstData.CODE,
                                         cChargeCode = string.Empty,
                                         nInitialMargin = false,
                                         nMTMMargin = false
                                     });
                                }

                                this.grdSpanPickup.RefreshData();
                                this.grdSpanPickup.ItemsSource = null;
                                ((FrameworkElement)LayoutRoot).DataContext = newList[0];
                                this.grdSpanPickup.ItemsSource = newList;

                                if (this.grdSpanPickup.IsEnabled == false)
                                {
                                    this.grdSpanPickup.IsEnabled = true;
                                    this.gcInitialMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                    this.gcMTMMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                }
                            }
                        }
                    }
                }               
                base.IsLoading = false;
                this.txtChargeCode.Focus();
            }
            catch (System.Exception ex)
            {
                base.IsLoading = false;
                MessageHelper.Show(ex.Message);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Implement IBaseControl

        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Span Pickup Master";
        }

        /// <summary>
        /// The charge code box receives focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtChargeCode; }
        } 
        #endregion

      
        #region IDisposable Member

        /// <summary>
        /// Aborts the current client and detaches every completion handler from it, then drops all
        /// lists and strings. It also unhooks the search window, the grid editor and pager events.
        /// search is set to null here, so the control cannot be used after Dispose.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                this.mClient.Abort();

                mClient.ChargeCodeSearchCompleted -= new EventHandler<ChargeCodeSearchCompletedEventArgs>(this.mClient_ChargeCodeSearchCompleted);
                mClient.ModifySpanDataCompleted -= new EventHandler<ModifySpanDataCompletedEventArgs>(this.mClient_ModifySpanDataCompleted);
                mClient.SpanPickupCompleted -= new EventHandler<SpanPickupCompletedEventArgs>(this.mClient_SpanPickupCompleted);
                mClient.getSExchangeDetailsCompleted -= new EventHandler<getSExchangeDetailsCompletedEventArgs>(this.mClient_getSExchangeDetailsCompleted);
                mClient.SpanPickupExcelScCompleted -= new EventHandler<SpanPickupExcelScCompletedEventArgs>(this.mClient_SpanPickupExcelScCompleted);
                mClient.getSpanPickUpDetailsCompleted -= new EventHandler<getSpanPickUpDetailsCompletedEventArgs>(this.mClient_getSpanPickUpDetailsCompleted);
                mClient = null;

            }
            CurrCRUDState = null;
            strOldChargeCode = null;
            OptionName = null;
            vwSearch = null;
            tcMainstring = null;
            lcFilter = null;
            sRepHdr = null;
            lcStr = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;

            _SpanPickupData = null;
            newList = null;
            _ChargeCodeCode = null;
            _listExchange = null;

            lstSpanpickup = null;
            lstTemp = null;
            _SpanPickupCode = null;

            _SpanCodeDetails = null;
            _ExchangePickData = null;

            _ExchCode = null;

            lstShortcutInfo = null;
            mContainer = null;

            lst = null;
            if (search != null)
            {
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
                search.Closed -= new EventHandler(search_Closed);
                search.SearchDone -= search_SearchDone;
                search = null;
            }

           tblSpanPickup.ShowingEditor -= tblSpanPickup_ShowingEditor;
         
           myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
           mGridGenrater = null;
        }
        #endregion IDispose Member
    }
}
