/*
 * Maintains one derivative underlying record at a time: a toolbar's add, edit, delete, save,
 * browse, search, Excel and print actions start work that mostly finishes in asynchronous
 * Completed handlers, which detach themselves and then fill the form or grid. Whether a record is
 * shown is held in LayoutRoot.DataContext, and edit, delete, browse, Excel and print all refuse to
 * run while it is null. CurrCRUDState is set by the toolbar lambdas before each action, sent to
 * the save service as the operation name, and read by the completion handlers to decide what to
 * reset. Per-exchange download codes are edited in a grid and packed into one tilde- and
 * pipe-delimited string before saving. A separate print panel collects an output device, a copy
 * count and a code, name or selected-code filter, turns the filter into an SQL fragment, logs the
 * click, and then requests the report file.
 */
#region Namespaces
using System;
using System.ServiceModel;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using FenraTo.MasterProxy;
using FenraTo.CustomControl;
using System.Data;
using DevExpress.XtraPrinting;
using Microsoft.Win32;
using System.ComponentModel;
using System.Collections;
using DevExpress.XtraReports;
using FenraTo.ReportDataProxy;
using TalteTra;
using Model;
using AppControls;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Editors;
using System.Windows.Controls;
using FenraTo.AddonProxy;
using System.Windows.Media;
using System.Windows.Input;
using DevExpress.Data;
using System.Reflection;
using ButtonType = AppControls.ButtonType;
using FenraTo.Web.Reports.Master.CompanyMaster;
#endregion

namespace FenraTo.Master.CompanyMaster
{
	public partial class DerivativesMarket : BaseControl, IBaseControl
	{
		#region Class level declarations & Initializations
        /// <summary>
        /// Item type for the commodity group combo; its one property serves as both value member
        /// and display member.
        /// </summary>
        public class GetNOWCommodityGroup
        {
            public string CCOMMODITYGROUP { get; set; }
        }

        /// <summary>
        /// Item type for the output-device combo. Its oTypes text is what the print code later
        /// compares against "Printer", "File", "Window Preview" and "Dos Preview".
        /// </summary>
        public class Export
        {
            public string oTypes { get; set; }
        }
		
        /// <summary>
        /// browsebox is created on the first browse and reused after that. excelbox is replaced
        /// with a new SearchBox on every Excel click.
        /// </summary>
        private SearchBox browsebox = null, excelbox = null;
        /// <summary>
        /// Picker window shared by two print-panel modes: ticking several codes in UDS mode, or
        /// picking a start and end name in range mode. It is created once in LoadData.
        /// </summary>
        private LDSearchWindow UDSSelect = null;
        /// <summary>
        /// Number of the record shown, kept in step with myPager._CurrRec by paging, browse and
        /// search. It is nullable, but FetchRecords casts it to int, so it must hold a value
        /// whenever a fetch runs.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// LastRecordNumber is the total count from the last load and sizes the pager. SaveClick
        /// sets seriessymbol to 1 when a row without a stock code is missing its symbol or series,
        /// and Validations then rejects the save. searchcount goes to 1 when a search radio is
        /// chosen and to 2 once results or a "No Data Found" message have been shown. Flag is 0 for
        /// a selected-code list and 1 for a BETWEEN range, and it goes to the report as "stri".
        /// </summary>
        private int LastRecordNumber = 0, seriessymbol = 0, searchcount = 0, Flag = 0;
        /// <summary>
        /// 1 while the entire-account box is checked, meaning no filter, and 0 otherwise. Every
        /// print-panel check in getDerivative runs only when it is 0.
        /// </summary>
        int nchkentAc = 1;
        /// <summary>
        /// Holds ZipName from the last successful load.
        /// </summary>
        string strFileName = string.Empty;

        /// <summary>
        /// Each action replaces this field with a fresh master client. The completion handlers
        /// detach themselves through this field, so they assume it still holds the client that
        /// raised the event.
        /// </summary>
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Reports client, used the same way as mClient: replaced for each record load, page fetch
        /// and print-file request.
        /// </summary>
        private MyServiceClient mobject = null;
        /// <summary>
        /// Instrument list from getInstrument. LoadData starts it as an empty list, so Validations,
        /// ClearText and ccboInstrument_Loaded can read Count before the service replies.
        /// </summary>
        List<GetInstrument> listInstru = null;
        /// <summary>
        /// listderiv holds the containers from the last full load: index 0 is the records, 1 the
        /// exchange rows and 3 the compulsory-demat options. listAdd holds the
        /// getExchangeSecurityCode reply, whose index 0 is the set of blank exchange rows used for
        /// a new or edited record. list holds a paging fetch's containers.
        /// </summary>
        List<ListContainer> listderiv = null, listAdd = null, list = null;
        /// <summary>
        /// Exchange rows last loaded for the shown record.
        /// </summary>
        List<GetExchanges> _listExchanges = null;
        /// <summary>
        /// Options for the compulsory-demat combo. ClearText puts them back as the combo's items.
        /// </summary>
        List<GetInstrument> _listCompulsoryDemat = null;

        /// <summary>
        /// Account search dialog, created once in LoadData and reused for every search.
        /// </summary>
        LDSearchWindow frmsearch = null;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", or stays empty before any toolbar action. It
        /// is not reset after a save or cancel, so later calls to EnableDisable(true) still see the
        /// last state.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// SQL condition built by getDerivative for the report. Each clause starts with " and ", so
        /// it can be appended to an existing WHERE clause.
        /// </summary>
        string strFilter = string.Empty;
        /// <summary>
        /// Client that records the print click. The report request is only sent from its completion
        /// handler.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Window that hosts the print panel. The report completion handler closes it.
        /// </summary>
        public BaseDXWindow DerMarketPrintFile = null;
		#endregion

        #region Constructor
		public DerivativesMarket()
		{
            // Only one instance of this screen may be open at a time.
            this.AllowMultipleInstance = false;
            InitializeComponent();

            // The blank first entry lets index 0 mean "no group". Both this constructor and
            // ClearText select index 0.
            List<GetNOWCommodityGroup> lcList = new List<GetNOWCommodityGroup>();
            lcList.Add(new GetNOWCommodityGroup() {CCOMMODITYGROUP = " "});
            lcList.Add(new GetNOWCommodityGroup() { CCOMMODITYGROUP = "A" });
            lcList.Add(new GetNOWCommodityGroup() { CCOMMODITYGROUP = "B" });
            lcList.Add(new GetNOWCommodityGroup() { CCOMMODITYGROUP = "C" });


            cbNOWCommodityGroup.ItemsSource = lcList;
            cbNOWCommodityGroup.ValueMember = "CCOMMODITYGROUP";
            cbNOWCommodityGroup.DisplayMember = "CCOMMODITYGROUP";
            cbNOWCommodityGroup.SelectedIndex = 0;

            // LoadData wires the toolbar and starts the first asynchronous load, so the form stays
            // empty until mobject_GetDerivativeMarketLoadCompleted runs. The combo above is filled
            // first, so that handler can set its Text from the record.
            LoadData();
            ShortCutBind();
        }
        #endregion

        #region Event handling
        /// <summary>
        /// Intentionally empty. Dispose detaches it from
        /// gcDerivativeCompany.PreviewLostKeyboardFocus.
        /// </summary>
        private void ctxtFOUnderlying_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
        }

        /// <summary>
        /// Space opens the dropdown, so the commodity group can be picked from the keyboard.
        /// </summary>
        private void cbNOWCommodityGroup_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        /// <summary>
        /// The popup is shut again as soon as it opens in read-only mode, so neither the mouse nor
        /// Space can change the group while a record is only being viewed.
        /// </summary>
        private void cbNOWCommodityGroup_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbNOWCommodityGroup.IsReadOnly == true)
                cbNOWCommodityGroup.IsPopupOpen = false;
            else
                cbNOWCommodityGroup.IsPopupOpen = true;
        }
		
        /// <summary>
        /// Enum.IsDefined with a string matches member names exactly and is case-sensitive. For
        /// example, the text "FUTCOM" enables the eight unit, lot and ratio fields only if
        /// DerivativeInstrument declares a member named FUTCOM; any other text disables them.
        /// </summary>
        private void ccboInstrument_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            int nIndex = 0;
            string Instrument = ccboInstrument.Text;
            if (Enum.IsDefined(typeof(DerivativeInstrument), Instrument))
            {
                ControlsEnableDisbale(true);
                nIndex = 0;
            }
            else
            {
                ControlsEnableDisbale(false);
                nIndex = -1;
            }
        }

        /// <summary>
        /// Focus is moved through BeginInvoke so the move happens after the current lost-focus
        /// processing has finished, not inside it.
        /// </summary>
        private void ctxtNameTo_LostFocus(object sender, RoutedEventArgs e)
        {
             this.Dispatcher.BeginInvoke(() =>
            {
                ccboOutputdevice.Focus();
            });
        }

        /// <summary>
        /// Focus is delayed until the print window has finished opening, so the output-device combo
        /// actually receives it.
        /// </summary>
        private void PrintWindow_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                ccboOutputdevice.Focus();
            });
        }
        /// <summary>
        /// Space opens and Return closes the instrument dropdown. Both casts assume the sender is a
        /// ComboBoxEdit.
        /// </summary>
        private void ccboInstrument_KeyDown(object sender, KeyEventArgs e)
        {
            Control cControl = (Control)sender;
            if (e.Key == Key.Space)
            {
                ComboBoxEdit comboBoxWithChoices = (ComboBoxEdit)cControl;
                comboBoxWithChoices.IsPopupOpen = true;
            }
            else if (e.Key == Key.Return)
            {
                ComboBoxEdit comboBoxWithChoices = (ComboBoxEdit)cControl;
                comboBoxWithChoices.IsPopupOpen = false;
            }
        }

       

        /// <summary>
        /// Mirrors the commodity group rule: a read-only combo closes its popup at once, so its
        /// value can't be changed.
        /// </summary>
        private void ccboInstrument_PopupOpened(object sender, RoutedEventArgs e)
        {
            Control cControl = (Control)sender;
            ComboBoxEdit comboBoxWithChoices = (ComboBoxEdit)cControl;
            if (comboBoxWithChoices.IsReadOnly == true)
                comboBoxWithChoices.IsPopupOpen = false;
            else
                comboBoxWithChoices.IsPopupOpen = true;
        }

        /// <summary>
        /// Limits cell editing to rows whose CSEGMENTPERMITTED is "D". colCode is editable only
        /// when CODETYPE is "Singular", colSymbol only when it is "Multiple", and colSr for either.
        /// For example, a row with "Multiple" and "D" allows colSymbol but cancels colCode. Rows
        /// with a negative handle leave e.Cancel untouched. CSEGMENTPERMITTED and OPERATION are
        /// read with ToString, so they must be non-null whenever CODETYPE is.
        /// </summary>
        private void grVwCashCompany_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (gcDerivativeCompany.View.FocusedRowHandle < 0)
            {
            }
            else
            {
                if (gcDerivativeCompany.GetFocusedRowCellValue("CODETYPE") != null)
                {
                    string nCodeType = (gcDerivativeCompany.GetFocusedRowCellValue("CODETYPE")).ToString().Trim();
                    string nSegmentType = (gcDerivativeCompany.GetFocusedRowCellValue("CSEGMENTPERMITTED")).ToString().Trim();
                    string nOperation = (gcDerivativeCompany.GetFocusedRowCellValue("OPERATION")).ToString().Trim();
                    if ((e.Column.Name == "colCode") && nCodeType == "Singular" && nSegmentType == "D")
                    {
                        e.Cancel = false;
                        // Clearing the cell template lets the grid show its default editor for
                        // this cell instead of the display template.
                        e.Column.CellTemplate = null;
                    }
                    else if ((e.Column.Name == "colSymbol") && nCodeType == "Multiple" && nSegmentType == "D")
                    {
                        e.Cancel = false;
                        e.Column.CellTemplate = null;
                    }
                    else if (e.Column.Name == "colSr" && nSegmentType == "D")
                    {
                        e.Cancel = false;
                        e.Column.CellTemplate = null;
                    }
                    else
                        e.Cancel = true;
                }
                else
                    e.Cancel = true;
            }
        }

        #endregion

        #region Add/Edit/Delete

        /// <summary>
        /// Only fetches the blank per-exchange rows. The form is reset in
        /// mClient_getExchangeSecurityCodeCompleted, which sees CurrCRUDState as "Inserted".
        /// </summary>
        void AddClick()
        {
            
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getExchangeSecurityCodeCompleted += new EventHandler<getExchangeSecurityCodeCompletedEventArgs>(mClient_getExchangeSecurityCodeCompleted);
            mClient.getExchangeSecurityCodeAsync("");
        }

        /// <summary>
        /// The first edit has no listAdd yet, so it fetches the rows and lets the completion
        /// handler switch to edit mode. Later edits reuse listAdd and switch here straight away.
        /// </summary>
        void EditClick()
        {
            if (listAdd == null || listAdd.Count <= 0)
            {
                
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getExchangeSecurityCodeCompleted += new EventHandler<getExchangeSecurityCodeCompletedEventArgs>(mClient_getExchangeSecurityCodeCompleted);
                mClient.getExchangeSecurityCodeAsync("");
            }
            else
            {
                if (LayoutRoot.DataContext != null)
                {
                    // Removes any grid filter so every exchange row can be edited.
                    gcDerivativeCompany.FilterString = string.Empty;
                    this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
                    EnableDisable(true);
                    ReadOnly(false);
                    // Whether the unit, lot and ratio fields are editable depends on whether the
                    // selected instrument's code is a DerivativeInstrument member name.
                    GetInstrument lcInstru = (GetInstrument)this.ccboInstrument.SelectedItemValue;
                    if (lcInstru != null && Enum.IsDefined(typeof(DerivativeInstrument), lcInstru.INSTRUMENT))
                        ccboUnitOfMeasure.IsEnabled = ccboUnitOfTrading.IsEnabled = ctxtBaseUnit.IsEnabled = ctxtTradeableLot.IsEnabled = ctxtNumeratorGene.IsEnabled = ctxtNumPrice.IsEnabled = ctxtDenominatorGene.IsEnabled = ctxtDenoPrice.IsEnabled = true;
                    else
                        ctxtBaseUnit.IsEnabled = ccboUnitOfMeasure.IsEnabled = ccboUnitOfTrading.IsEnabled = ctxtTradeableLot.IsEnabled = ctxtNumeratorGene.IsEnabled = ctxtNumPrice.IsEnabled = ctxtDenominatorGene.IsEnabled = ctxtDenoPrice.IsEnabled = false;
                    // The search code stays locked while editing, so an existing record's search
                    // code can't be changed.
                    ctxtSearchCode.IsReadOnly = true;
                    myPager.IsEnabled = ctxtSearchCode.IsEnabled = false;

                }
                else
                    MessageHelper.Show("No record to Edit.");
            }
        }

        /// <summary>
        /// Packs each grid row that has a symbol, series or stock code into the download string. A
        /// row with a stock code gives "EXCH~STK~ ~SERIES~SEG~OP~|", and a row without one gives
        /// "EXCH~~SYMBOL~SERIES~SEG~OP~|". For example, NSE with symbol NIFTY, series XX, market
        /// type F and operation A gives "NSE~~NIFTY~XX~F~A~|". Rows with all three blank are left
        /// out, so if no row has a code the string stays empty and Validations rejects the save.
        /// </summary>
        void SaveClick()
        {
            // Reset at the start so a flag left by an earlier failed save doesn't block this one.
            seriessymbol = 0;
            IsLoading = true;
            // Pushes any cell still being edited into the row, so the values read below include
            // it.
            gcDerivativeCompany.View.CommitEditing();
            // The chained assignment clears the grid filter and also starts the packed string as
            // empty. Clearing the filter makes VisibleRowCount cover every row.
            string nExchangeInfoStr = gcDerivativeCompany.FilterString = string.Empty;
            for (int i = 0; i <= gcDerivativeCompany.VisibleRowCount - 1; i++)
            {
                string nExchange = "";
                // The (string) casts assume these cells hold strings or null; any other type would
                // throw here.
                if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SYMBOL")) || !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SERIES")) || !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "STKCODE")))
                {
                    nExchange = (gcDerivativeCompany.GetCellValue(i, "EXCHANGES")).ToString().Trim();
                    nExchangeInfoStr = nExchangeInfoStr + nExchange + "~";
                    string nStkCode = "";
                    string nSeries = string.Empty;
                    // With a stock code present, the symbol slot is sent as a single space and a
                    // missing series is also sent as a space.
                    if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "STKCODE")))
                    {
                        nStkCode = (gcDerivativeCompany.GetCellValue(i, "STKCODE")).ToString().Trim();
                        if (!string.IsNullOrWhiteSpace(Convert.ToString(gcDerivativeCompany.GetCellValue(i, "SERIES"))))
                            nSeries = Convert.ToString(gcDerivativeCompany.GetCellValue(i, "SERIES"));
                        else
                            nSeries = " ";
                        if (nStkCode == "") nStkCode = " ";
                        nExchangeInfoStr = nExchangeInfoStr + nStkCode + "~";
                        nExchangeInfoStr += " ~";
                        nExchangeInfoStr = nExchangeInfoStr + nSeries + "~";
                    }
                    else
                    {
                        // Without a stock code, the stock code slot is left empty and the symbol
                        // and series become required.
                        nExchangeInfoStr += "~";
                        string nSymbol = "";
                        if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SYMBOL")))
                        {
                            nSymbol = (gcDerivativeCompany.GetCellValue(i, "SYMBOL")).ToString().Trim();
                            if (nSymbol == "") nSymbol = " ";
                            nExchangeInfoStr = nExchangeInfoStr + nSymbol + "~";
                        }
                        else
                        {
                            nExchangeInfoStr += "~";
                            // A missing symbol marks the row invalid. The string still gets an
                            // empty slot so the field positions stay aligned.
                            seriessymbol = 1;
                        }
                        string nExpSeries = "";
                        if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SERIES")))
                        {
                            nExpSeries = (gcDerivativeCompany.GetCellValue(i, "SERIES")).ToString().Trim();
                            if (nExpSeries == "") nExpSeries = " ";
                            nExchangeInfoStr = nExchangeInfoStr + nExpSeries + "~";
                        }
                        else
                        {
                            nExchangeInfoStr += "~";
                            seriessymbol = 1;
                        }
                    }
                    string nSegment = "";
                    // This repeats the outer test, so every row that was packed ends with its
                    // market type and operation followed by "~|".
                    if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SYMBOL")) || !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SERIES")) || !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "STKCODE")))
                    {
                        nSegment = (gcDerivativeCompany.GetCellValue(i, "MARKETTYPE")).ToString().Trim();
                        nExchangeInfoStr = nExchangeInfoStr + nSegment + "~" + Convert.ToString(gcDerivativeCompany.GetCellValue(i, "OPERATION")).Trim();
                        nExchangeInfoStr += "~|";
                    }
                }
            }

            // Nothing is sent unless Validations passes. The packed string is checked there for
            // being empty.
            if (Validations(nExchangeInfoStr))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetDerivativeMarketOprCompleted += new EventHandler<SetDerivativeMarketOprCompletedEventArgs>(mClient_SetDerivativeMarketOprCompleted);
                int nChecked = 0;
                // IsChecked is nullable, so the cast assumes the check box is never in its
                // indeterminate state.
                if ((bool)chkT2TScrip.IsChecked)
                    nChecked = 1;
                string nExcludeSTT = "N";
                if ((bool)chkExcludeStt.IsChecked)
                    nExcludeSTT = "Y";
                this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
                // Blank optional texts are sent as a single space, never as an empty string.
                string strShortScrip = string.IsNullOrWhiteSpace(ctxtShortScrip.Text) ? " " : ctxtShortScrip.Text;
                string strExcToken = string.IsNullOrWhiteSpace(ctxtExchangeToken.Text) ? " " : ctxtExchangeToken.Text;
                string strClearCode = string.IsNullOrWhiteSpace(ctxtClearingCode.Text) ? " " : ctxtClearingCode.Text;
                // Convert parses the box texts, so each numeric box must hold a number, or an
                // exception is thrown before the call goes out. Validations only checks that some
                // of these boxes are non-empty. CurrCRUDState tells the service which operation
                // this is.
                mClient.SetDerivativeMarketOprAsync(ctxtCode.Text, ctxtFOUnderlying.Text, ctxtSearchCode.Text, ccboCompulsoryDemat.Text, ccboInstrument.Text, Convert.ToInt32(ctxtContractMultiplier.Text), dtContractExp.DateTime, Convert.ToInt32(spnContractPeriod.Text), ctxtCashSearchCode.Text,
          Convert.ToInt32(ctxtBaseUnit.Text), ccboUnitOfMeasure.Text, ccboUnitOfTrading.Text, Convert.ToInt64(ctxtTradeableLot.Text), Convert.ToDouble(ctxtNumPrice.Text),
          Convert.ToDouble(ctxtDenoPrice.Text), Convert.ToDouble(ctxtNumeratorGene.Text), Convert.ToDouble(ctxtDenominatorGene.Text), ctxtBloomBerg.Text,
          ctxtCusip.Text, ctxtSeedol.Text, ctxtReuters.Text, nChecked, nExcludeSTT, nExchangeInfoStr, System.Convert.ToInt32(chkRMSFee.IsChecked), System.Convert.ToInt32(chkAgriScrip.IsChecked), cbNOWCommodityGroup.Text, System.Convert.ToInt32(chkPhysical.IsChecked), strShortScrip, strExcToken, strClearCode, Convert.ToString(CurrCRUDState),
          null);
            }
            else
            {
                // A failed validation puts the toolbar back to its idle state without calling the
                // service.
                IsLoading = false;
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// A null Result counts as success. A non-null Result without an error shows nothing and
        /// leaves the form as it is.
        /// </summary>
        private void mClient_SetDerivativeMarketOprCompleted(object sender, SetDerivativeMarketOprCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetDerivativeMarketOprCompleted -= new EventHandler<SetDerivativeMarketOprCompletedEventArgs>(mClient_SetDerivativeMarketOprCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Message", ctxtFOUnderlying);
                    IsLoading = false;
                    // After an insert, the form is blanked for the next entry, and the grid's code
                    // cells are emptied row by row so the exchange rows stay but lose their
                    // values.
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        crud.CancelTransaction();
                        myPager.IsEnabled = false;
                        ClearText(string.Empty);
                        for (int j = 0; j <= gcDerivativeCompany.VisibleRowCount - 1; j++)
                        {
                            gcDerivativeCompany.SetCellValue(j, "SYMBOL", "");
                            gcDerivativeCompany.SetCellValue(j, "SERIES", "");
                            gcDerivativeCompany.SetCellValue(j, "STKCODE", "");
                        }
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        // After a delete, the first record is reloaded and the pager is reset to
                        // it.
                        FillRecords("Normal");
                        ln_RecNo = myPager._CurrRec = 1;
                        ReadOnly(true);
                        EnableDisable(true);
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        // After an update, the form goes back to read-only browsing.
                        // EnableDisable(true) still sees "Updated" here and reloads the record's
                        // codes into the grid.
                        ReadOnly(true);
                        EnableDisable(true);
                        myPager.IsEnabled = true;
                    }
                }
            }
            else
            {
                // On a service error the toolbar transaction is cancelled, and the fields keep the
                // user's input.
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Builds its own packed string without Validations. Each field is added only when present,
        /// with no empty slots and no operation. For example, an NSE row with symbol NIFTY, series
        /// XX and market type F gives "NSE~NIFTY~XX~F~|". It then sends the same
        /// SetDerivativeMarketOpr call as a save, with CurrCRUDState set to "Deleted".
        /// </summary>
        void DeleteClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                IsLoading = true;
                string nExchangeInfoStr = string.Empty;
                // Commits any pending cell edit first, so the values read from the grid are
                // current.
                gcDerivativeCompany.View.CommitEditing();
                for (int i = 0; i <= gcDerivativeCompany.VisibleRowCount - 1; i++)
                {
                    string nExchange = "";
                    if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SYMBOL")) ||
                    !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SERIES")) || !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "STKCODE")))
                    {
                        nExchange = (gcDerivativeCompany.GetCellValue(i, "EXCHANGES")).ToString().Trim();
                        nExchangeInfoStr = nExchangeInfoStr + nExchange + "~";
                    }
                    string nStkCode = "";
                    if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "STKCODE")))
                    {
                        nStkCode = (gcDerivativeCompany.GetCellValue(i, "STKCODE")).ToString().Trim();
                        nExchangeInfoStr = nExchangeInfoStr + nStkCode + "~";
                    }
                    string nSymbol = "";
                    if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SYMBOL")))
                    {
                        nSymbol = (gcDerivativeCompany.GetCellValue(i, "SYMBOL")).ToString().Trim();
                        if (nSymbol == "") nSymbol = " ";
                        nExchangeInfoStr = nExchangeInfoStr + nSymbol + "~";
                    }
                    string nExpSeries = "";
                    if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SERIES")))
                    {
                        nExpSeries = (gcDerivativeCompany.GetCellValue(i, "SERIES")).ToString().Trim();
                        if (nExpSeries == "") nExpSeries = " ";
                        nExchangeInfoStr = nExchangeInfoStr + nExpSeries + "~";
                    }
                    string nSegment = "";
                    if (!string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SYMBOL")) ||
                    !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "SERIES")) || !string.IsNullOrWhiteSpace((string)gcDerivativeCompany.GetCellValue(i, "STKCODE")))
                    {
                        nSegment = (gcDerivativeCompany.GetCellValue(i, "MARKETTYPE")).ToString().Trim();
                        nExchangeInfoStr = nExchangeInfoStr + nSegment + "~|";
                    }
                }
                int nChecked = 0;
                if ((bool)chkT2TScrip.IsChecked)
                    nChecked = 1;
                string nExcludeSTT = "N";
                if ((bool)chkExcludeStt.IsChecked)
                    nExcludeSTT = "Y";
                string strShortScrip = string.IsNullOrWhiteSpace(ctxtShortScrip.Text) ? " " : ctxtShortScrip.Text;
                string strExcToken = string.IsNullOrWhiteSpace(ctxtExchangeToken.Text) ? " " : ctxtExchangeToken.Text;
                string strClearCode = string.IsNullOrWhiteSpace(ctxtClearingCode.Text) ? " " : ctxtClearingCode.Text;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetDerivativeMarketOprCompleted += new EventHandler<SetDerivativeMarketOprCompletedEventArgs>(mClient_SetDerivativeMarketOprCompleted);
                mClient.SetDerivativeMarketOprAsync(ctxtCode.Text, ctxtFOUnderlying.Text, ctxtSearchCode.Text, ccboCompulsoryDemat.Text, ccboInstrument.Text, Convert.ToInt32(ctxtContractMultiplier.Text), dtContractExp.DateTime, Convert.ToInt32(spnContractPeriod.Text), ctxtCashSearchCode.Text,
                    Convert.ToInt32(ctxtBaseUnit.Text), ccboUnitOfMeasure.Text, ccboUnitOfTrading.Text, Convert.ToInt32(ctxtTradeableLot.Text), Convert.ToDouble(ctxtNumPrice.Text),
                    Convert.ToDouble(ctxtDenoPrice.Text), Convert.ToDouble(ctxtDenominatorGene.Text), Convert.ToDouble(ctxtNumeratorGene.Text), ctxtBloomBerg.Text,
                    ctxtCusip.Text, ctxtSeedol.Text, ctxtReuters.Text, nChecked, nExcludeSTT, nExchangeInfoStr, Convert.ToInt32(chkRMSFee.IsChecked), System.Convert.ToInt32(chkAgriScrip.IsChecked), cbNOWCommodityGroup.Text, System.Convert.ToInt32(chkPhysical.IsChecked), strShortScrip, strExcToken, strClearCode, Convert.ToString(CurrCRUDState), null);
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }

       
        #endregion

        #region Grid View Clicks
        /// <summary>
        /// Configures the reusable browse box, opens it, and asks for the browse list. The rows are
        /// bound in the "Browse" branch of mobject_GetDerivativeMarketLoadCompleted.
        /// </summary>
        void BrowseClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                if (browsebox == null)
                    browsebox = new SearchBox();
                browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                CreateBrowseWindow();
                browsebox.Open(true);
                // The chained assignment turns off the group panel, the loading panel and position
                // keeping on the browse grid.
                browsebox.GridView.ShowGroupPanel = browsebox.GridControl.ShowLoadingPanel = browsebox.KeepPosition = false;
                browsebox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                browsebox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                FillRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");
        }
        #endregion

        #region Methods

        /// <summary>
        /// Creates the two search windows once, puts the form into read-only mode, starts the first
        /// load and wires the toolbar. Each toolbar lambda sets CurrCRUDState before calling its
        /// action, so both the service call and the completion handlers see the right operation.
        /// </summary>
        void LoadData()
        {
            frmsearch = new LDSearchWindow();
            frmsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
            

            UDSSelect = new LDSearchWindow();
            UDSSelect.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
            UDSSelect.Closed += new EventHandler(UDSSelect_Closed);

            ReadOnly(true);
            EnableDisable(true);
            FillRecords("Normal");
            // The pager points at record 1 before the load reply arrives.
            myPager._CurrRec = 1;
            // Replaced with an empty list until getInstrument replies, so code that reads Count
            // never sees null.
            listInstru = new List<GetInstrument>();

            // Registers crud as the base control's current CRUD control.
            _CurrCRUDControl = crud;

            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                AddClick();
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                EditClick();
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                DeleteClick();
                return true;
            };
            crud.ExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };
            crud.PrintFunc = () =>
            {
                PrintClick();
                return true;
            };
            crud.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };
            crud.BrowseFunc = () =>
            {
                BrowseClick();
                return true;
            };
            crud.SearchFunc = () =>
            {
                SearchClick();
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel throws away edits, reloads the first record and turns paging back on.
            crud.CancelFunc = () =>
            {
                EnableDisable(true);
                ReadOnly(true);
                FillRecords("Normal");
                ln_RecNo = myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
                return true;
            };
            // navCrud belongs to the print panel: its Search opens the range or code picker, and
            // Ok runs the print.
            navCrud.SearchFunc = () =>
            {
                btn_SearchClick();
                return true;
            };
            navCrud.OkFunc = () =>
            {
                btn_OkClick();
                return true;
            };
        }
        /// <summary>
        /// Setting the base flag shows the shortcut key list.
        /// </summary>
        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut help grid. Only the Add, Edit and Delete rows set STr4.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> objClass = new List<tbllds>() 
			{   new tbllds(){STr1="Add", STr2="Alt + A", STr3="Add new Data", STr4="FOCOMPANYADD"},
			    new tbllds(){STr1="Edit", STr2="Alt + E", STr3="Edit Previous Data", STr4="FOCOMPANYEDIT"},
                new tbllds(){STr1="Delete", STr2="Alt + X", STr3="Delete Data", STr4="FOCOMPANYDEL"},
                new tbllds(){STr1="Save", STr2="Alt + S", STr3="Save Data"},
                new tbllds(){STr1="Cancel", STr2="Alt + C", STr3="Cancel Data"},
                new tbllds(){STr1="Browse", STr2="Alt + B", STr3="Browse Data"},
                new tbllds(){STr1="Search", STr2="Alt + F", STr3="Search Data"},
                new tbllds(){STr1="Excel", STr2="Alt + Q", STr3="Export to Excel"},
                new tbllds(){STr1="Print", STr2="Alt + P", STr3="Print Data"}
			};
            ShortcutKeyInfo.FillGrid(objClass, false);
        }

        /// <summary>
        /// Returns false at the first failed check, showing a message and focusing the related
        /// control. The checks run in this order: underlying, search code, multiplier, tradeable
        /// lot, contract period, instrument, units (only for instruments matched by SendBool), cash
        /// search code, expiry date, download string, and symbol or series. strDownloadCode is the
        /// packed string from SaveClick.
        /// </summary>
        public bool Validations(string strDownloadCode)
        {
            // "1/01/0001" is 1 January of year 1 whether it is read day-first or month-first, so
            // this equals DateTime.MinValue.
            DateTime condt = Convert.ToDateTime("1/01/0001");
            bool result = false;
            if (ctxtFOUnderlying.Text == "")
            {
                MessageHelper.Show("Underlying F&O cannot be left Empty.", "Message", ctxtFOUnderlying);
                return false;
            }
            else if (ctxtSearchCode.Text.Trim() == "")
            {
                MessageHelper.Show("Underlying Search Code cannot be left Empty.", "Message", ctxtFOUnderlying);
                return false;
            }
            else if (ctxtContractMultiplier.Text.Trim() == "")
            {
                MessageHelper.Show("Underlying Contract Multiplier cannot be left Empty.", "Message", ctxtContractMultiplier);
                return false;
            }
            else if (string.IsNullOrEmpty(ctxtTradeableLot.Text))
            {
                MessageHelper.Show("Tradeable Lot cannot be left Empty.", "Message", ctxtTradeableLot);
                return false;
            }
            else if (spnContractPeriod.Text == Convert.ToString(0))
            {
                MessageHelper.Show("Contract Period should be greater than Zero.", "Message", spnContractPeriod);
                return false;
            }
            else
            {
                // With no instruments loaded, the save is refused whatever is selected.
                if (listInstru.Count != 0)
                {
                    if (ccboInstrument.SelectedIndex == -1)
                    {
                        MessageHelper.Show("Derivatives Instrument cannot be Left Empty.", "Message", ccboInstrument);
                        return false;
                    }
                }
                else
                {
                    MessageHelper.Show("Instrument Does not Exist in the Master Table.", "Message", ccboInstrument);
                    return false;
                }
                // Only the instruments listed in SendBool must have a unit of measurement and a
                // unit of trading.
                if (SendBool())
                {
                    if (ccboUnitOfMeasure.SelectedIndex == -1)
                    {
                        MessageHelper.Show("Unit of Measurement cannot be Left Empty.", "Message", ccboInstrument);
                        return false;
                    }
                    else if (ccboUnitOfTrading.SelectedIndex == -1)
                    {
                        MessageHelper.Show("Unit of Trading cannot be Left Empty.", "Message", ccboInstrument);
                        return false;
                    }
                }
                if (ctxtCashSearchCode.Text.Trim() == "")
                {
                    MessageHelper.Show("Cash Search Code cannot be Left Empty.", "Message", ctxtCashSearchCode);
                    return false;
                }
                else if (dtContractExp.DateTime == condt || dtContractExp.DateTime < condt)
                {
                    MessageHelper.Show("Contract Expiry Date must be valid.", "Message", dtContractExp);
                    return false;
                }
                else if (Convert.ToString(dtContractExp.DateTime) == "")
                {
                    MessageHelper.Show("Contract Expiry Date cannot be left empty.", "Message", dtContractExp);
                    return false;
                }
                else if (strDownloadCode == string.Empty)
                {
                    MessageHelper.Show("Underlying download code is not specified for any of the exchanges.", "Message", grVwCashCompany);
                    return false;
                }
                else if(seriessymbol == 1)
                {
                    MessageHelper.Show("Invalid Download Code specified for the Underlying.", "Message", grVwCashCompany);
                    return false;
                }
                else
                    return true;
            }
        }

        /// <summary>
        /// True when the instrument text exactly matches one of these ten codes (case-sensitive).
        /// For these codes Validations requires both unit combos.
        /// </summary>
        private bool SendBool()
        {
            return ccboInstrument.Text.Equals("FUTCOM") || ccboInstrument.Text.Equals("FWDCOM") || ccboInstrument.Text.Equals("FUTCUR") || ccboInstrument.Text.Equals("SPTCOM") || ccboInstrument.Text.Equals("COMSPT") || ccboInstrument.Text.Equals("USDFUT") || ccboInstrument.Text.Equals("OPTCOM") || ccboInstrument.Text.Equals("OPTFUT") || ccboInstrument.Text.Equals("FUTIRC") || ccboInstrument.Text.Equals("FUTIRF");
        }

        /// <summary>
        /// Loads the double-clicked browse row into the form, moves the pager to its NROWNUMBER,
        /// and then fetches that code's exchange rows. The incoming parameter is replaced by the
        /// row's own number. Any exception, for example a null field hit by Trim or ToUpper, is
        /// logged, and the form may be left partly filled.
        /// </summary>
        private void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                if (!(browsebox.GridControl.View.FocusedRowHandle < 0))
                {
                    GetDerivativesMarket vSelectedRecord = (GetDerivativesMarket)browsebox.GridControl.GetFocusedRow();
                    SelectedRecordNo = vSelectedRecord.NROWNUMBER;
                    myPager._CurrRec = SelectedRecordNo;
                    myPager.TxtTop.Text = Convert.ToString(SelectedRecordNo);
                    ln_RecNo = myPager._CurrRec;
                    ctxtCode.Text = vSelectedRecord.CODE;
                    ctxtFOUnderlying.Text = vSelectedRecord.FIBSACCT.ToUpper();
                    ctxtShortScrip.Text = vSelectedRecord.CSHORTNAME;
                    ctxtSearchCode.Text = vSelectedRecord.OOWNCODE.ToUpper();
                    ctxtExchangeToken.Text = vSelectedRecord.CEXCHANGETOKEN;
                    ctxtClearingCode.Text = vSelectedRecord.CCLEARINGCODE;
                    ctxtContractMultiplier.Text = Convert.ToString(vSelectedRecord.MULTIPLIER);
                    this.ccboInstrument.Text = vSelectedRecord.INSTRUTYP;
                    ctxtBaseUnit.Text = Convert.ToString(vSelectedRecord.NBASEUNIT);
                    this.ccboUnitOfMeasure.Text = vSelectedRecord.CUNITOFMEASUREMENT;
                    this.ccboUnitOfTrading.Text = vSelectedRecord.CUNITOFTRADING;
                    ctxtTradeableLot.Text = Convert.ToString(vSelectedRecord.NTRADEABLELOT);
                    ctxtNumeratorGene.Text = Convert.ToString(vSelectedRecord.NGENERALNUMERATOR);
                    ctxtNumPrice.Text = Convert.ToString(vSelectedRecord.NPRICENUMERATOR);
                    ctxtDenominatorGene.Text = Convert.ToString(vSelectedRecord.NGENERALDENOMINATOR);
                    ctxtDenoPrice.Text = Convert.ToString(vSelectedRecord.NPRICEDENOMINATOR);
                    spnContractPeriod.Text = Convert.ToString(vSelectedRecord.FOPERIOD);
                    dtContractExp.DateTime = vSelectedRecord.EXPIRYDATE;
                    ccboCompulsoryDemat.Text = Convert.ToString(vSelectedRecord.DEMAT);
                    ctxtCashSearchCode.Text = Convert.ToString(vSelectedRecord.CCASHSEARCHCODE.Trim());
                    ctxtBloomBerg.Text = Convert.ToString(vSelectedRecord.CBLOOMBERGCODE.Trim());
                    // The browse load has already turned these three flags into "Y" or "N", so
                    // anything other than "N" ticks the box. NPHYSICAL is numeric, and only 0
                    // leaves its box clear.
                    chkT2TScrip.IsChecked = vSelectedRecord.NCOMMODITYT2T == "N" ? false : true;
                    chkRMSFee.IsChecked = vSelectedRecord.NRSSFEE == "N" ? false : true;
                    chkAgriScrip.IsChecked = vSelectedRecord.NAGRICOMMODITY == "N" ? false : true;
                    chkPhysical.IsChecked = vSelectedRecord.NPHYSICAL == 0 ? false : true;
                    cbNOWCommodityGroup.Text = Convert.ToString(vSelectedRecord.NOWCOMMODITYGROUP);
                    chkExcludeStt.IsChecked = vSelectedRecord.NEXCLUDESTT == "N" ? false : true;
                    ctxtSeedol.Text = Convert.ToString(vSelectedRecord.CSEEDOLCODE.Trim());
                    ctxtReuters.Text = Convert.ToString(vSelectedRecord.CREUTERSCODE.Trim());
                    ctxtCusip.Text = Convert.ToString(vSelectedRecord.CCUSIPCODE.Trim());
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtFOUnderlying.Focus();
                    });
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetBrowseExchangeDetailsCompleted += new EventHandler<GetBrowseExchangeDetailsCompletedEventArgs>(mClient_GetBrowseExchangeDetailsCompleted);
                    mClient.GetBrowseExchangeDetailsAsync(vSelectedRecord.CODE,null);
                    // Switches back to tab 0. The browse grid was opened as another tab by
                    // AddTabItem.
                    base.SelectedTabIndex = 0;         
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Replaces the exchange grid with this record's rows, sorted by EXCHANGES. An empty reply
        /// keeps the rows already shown.
        /// </summary>
        void mClient_GetBrowseExchangeDetailsCompleted(object sender, GetBrowseExchangeDetailsCompletedEventArgs e)
        {
            mClient.GetBrowseExchangeDetailsCompleted -= new EventHandler<GetBrowseExchangeDetailsCompletedEventArgs>(mClient_GetBrowseExchangeDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                && DeCompressor.Execute(e.Result, out _listExchanges, true, string.Empty, string.Empty))
            {
                if (_listExchanges.Count > 0)
                    this.gcDerivativeCompany.ItemsSource = _listExchanges.OrderBy(p => p.EXCHANGES).ToList();
            }
        }

        #region SEARCH SIDE METHODS

        /// <summary>
        /// The pipe-separated lists are positional, so every list must keep the same count and
        /// order (21 entries here). NROWNUMBER is last, hidden and zero-width, so the double-click
        /// handler can read the row number.
        /// </summary>
        public void CreateBrowseWindow()
        {
            try
            {
                browsebox.GridControl.FilterString = null;
                browsebox.SetReportCode("491");
                browsebox.SearchTitle = "Browse F&O Masters Data";
                browsebox.SetFieldHeader("Underlying|Search Code|Short Name|Multiplier|Instrument|Base Unit|UOM|UOT|Period|Expiry Date|Demat|Cash Code|Bloomberg|Cusip Code|Seedol Code|Reuters Code|Exclude STT|T2T Scrip|RMS Fee|Agri Scrip|NROWNUMBER");
                browsebox.SetDataType("C|C|C|N|C|N|C|C|N|DT|C|C|C|C|C|C|C|C|C|N|N");
                browsebox.SetFieldName("FIBSACCT|OOWNCODE|CSHORTNAME|MULTIPLIER|INSTRUTYP|NBASEUNIT|CUNITOFMEASUREMENT|CUNITOFTRADING|FOPERIOD|EXPIRYDATE|DEMAT|CCASHSEARCHCODE|CBLOOMBERGCODE|CCUSIPCODE|CSEEDOLCODE|CREUTERSCODE|NEXCLUDESTT|NCOMMODITYT2T|NRSSFEE|NAGRICOMMODITY|NROWNUMBER");
                browsebox.SetColumnVisible("Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N");
                browsebox.SetColumnWidth("200|100|100|80|90|90|70|70|70|100|70|100|100|100|100|100|100|100|100|100|0");
                browsebox.SetColumnSummary("N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N");
                browsebox.ShowColumnChooser(false);
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The same positional pipe-list layout as the browse box, with 12 columns. The hidden
        /// NROWNUMBER is again last.
        /// </summary>
        public void CreateExcelFile()
        {
            try
            {
                excelbox.GridControl.FilterString = null;
                excelbox.SetFieldHeader("Security Name|Search Code|Short Name|Multiplier|Instrument|Base Unit|UOM|UOT|Period|Expiry Date|Cash Code|NROWNUMBER");
                excelbox.SetDataType("C|C|C|N|C|N|C|C|N|DT|C|C");
                excelbox.SetFieldName("FIBSACCT|OOWNCODE|CSHORTNAME|MULTIPLIER|INSTRUTYP|NBASEUNIT|CUNITOFMEASUREMENT|CUNITOFTRADING|FOPERIOD|EXPIRYDATE|CCASHSEARCHCODE|NROWNUMBER");
                excelbox.SetColumnVisible("Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N");
                excelbox.SetColumnWidth("200|100|100|80|90|90|70|70|70|130|100|0");
                excelbox.SetColumnSummary("N|N|N|N|N|N|N|N|N|N|N|N");
                excelbox.ShowColumnChooser(false);
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// cCalledFor is "Normal", "Browse" or "Excel" in this screen. It is sent both as a
        /// parameter and as the userState, so mobject_GetDerivativeMarketLoadCompleted can choose
        /// its branch from e.UserState. The execute flag is true only for Browse, Excel and Search.
        /// A null record number asks for the default record.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            bool tIsExecute = false;
            try
            {
                tIsExecute = false;
                IsLoading = true;

                if (cCalledFor == "Browse" || cCalledFor == "Excel" || cCalledFor == "Search")
                    tIsExecute = true;
                mobject = ServiceFactory.CreateMyReportsClient();
                mobject.GetDerivativeMarketLoadCompleted += new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mobject_GetDerivativeMarketLoadCompleted);
                mobject.GetDerivativeMarketLoadAsync(null, tIsExecute, cCalledFor, cCalledFor);
                this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Stores the blank exchange rows in listAdd and then carries out the pending action.
        /// "Inserted" blanks the form through ClearText, which reads listAdd[0]. "Updated" switches
        /// to edit mode the same way as EditClick. Both call EnableDisable, which also reads
        /// listAdd when the state is "Updated", so listAdd has to be assigned first.
        /// </summary>
        void mClient_getExchangeSecurityCodeCompleted(object sender, getExchangeSecurityCodeCompletedEventArgs e1)
        {
            mClient.getExchangeSecurityCodeCompleted -= new EventHandler<getExchangeSecurityCodeCompletedEventArgs>(mClient_getExchangeSecurityCodeCompleted);
            listAdd = new List<ListContainer>();

            if (DeCompressor.ErrorHandle(e1.Error, string.Empty, null, string.Empty)
               && DeCompressor.Execute<List<ListContainer>>(e1.Result, out listAdd, true, string.Empty, string.Empty))
            {
                if (CurrCRUDState == "Inserted")
                {
                    EnableDisable(true);
                    ReadOnly(false);
                    ClearText(string.Empty);
                    myPager.IsEnabled = false;
                }
                else if (CurrCRUDState == "Updated")
                {
                    if (LayoutRoot.DataContext != null)
                    {
                        gcDerivativeCompany.FilterString = string.Empty;
                        this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
                        EnableDisable(true);
                        ReadOnly(false);
                        myPager.IsEnabled = false;
                        GetInstrument lcInstru = (GetInstrument)this.ccboInstrument.SelectedItemValue;
                        if (lcInstru != null && Enum.IsDefined(typeof(DerivativeInstrument), lcInstru.INSTRUMENT))
                            ccboUnitOfMeasure.IsEnabled = ccboUnitOfTrading.IsEnabled = ctxtBaseUnit.IsEnabled = ctxtTradeableLot.IsEnabled = ctxtNumeratorGene.IsEnabled = ctxtNumPrice.IsEnabled = ctxtDenominatorGene.IsEnabled = ctxtDenoPrice.IsEnabled = true;
                        else
                            ctxtBaseUnit.IsEnabled = ccboUnitOfMeasure.IsEnabled = ccboUnitOfTrading.IsEnabled = ctxtTradeableLot.IsEnabled = ctxtNumeratorGene.IsEnabled = ctxtNumPrice.IsEnabled = ctxtDenominatorGene.IsEnabled = ctxtDenoPrice.IsEnabled = false;
                        ctxtSearchCode.IsReadOnly = true;
                        ctxtSearchCode.IsEnabled = false;
                    }
                    else
                        MessageHelper.Show("No record to Edit.");
                }
            }
        }

        /// <summary>
        /// Handles every FillRecords reply. A null first container means no data: the form is
        /// cleared for a delete, and DataContext is nulled in every case. Otherwise the total count
        /// sizes the pager, and e.UserState picks the branch. "Browse" fills the browse grid,
        /// "Excel" exports, and any other value binds the first record, the exchange grid and the
        /// demat list. That last branch needs containers at indexes 0, 1 and 3.
        /// </summary>
        private void mobject_GetDerivativeMarketLoadCompleted(object sender, GetDerivativeMarketLoadCompletedEventArgs e)
        {
            IsLoading = false;
            mobject.GetDerivativeMarketLoadCompleted += new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mobject_GetDerivativeMarketLoadCompleted);
            listderiv = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
               && DeCompressor.Execute<List<ListContainer>>(e.Result, out listderiv, true, string.Empty, string.Empty))
            {
                // Keeps the name of the zip the service sent back.
                strFileName = e.Result.ZipName;
                if (listderiv[0] == null)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                        ClearText("Clear");
                    LayoutRoot.DataContext = null;
                    MessageHelper.Show("No Data Found");
                }
                else
                {
                    if (listderiv.Count > 0)
                        LastRecordNumber = e.count;
                    // Applies the role-button settings from the reply to the toolbar.
                    Helper.RoleButton(crud, e.RoleButton);
                    myPager.InitializePager(LastRecordNumber);
                    if (e.UserState.Equals("Browse"))
                    {
                        List<GetDerivativesMarket> tlistbrowse = DeCompressor.Execute<List<GetDerivativesMarket>>(listderiv[0].ListItem, "");
                        foreach (GetDerivativesMarket ltemp in tlistbrowse)
                        {
                            // Turns the flags into Y/N for display: "1" becomes "Y" and every
                            // other value becomes "N".
                            ltemp.NRSSFEE = ltemp.NRSSFEE.Equals("1") ? "Y" : "N";
                            ltemp.NCOMMODITYT2T = ltemp.NCOMMODITYT2T.Equals("1") ? "Y" : "N";
                            ltemp.NAGRICOMMODITY = ltemp.NAGRICOMMODITY.Equals("1") ? "Y" : "N";
                        }

                        browsebox.GridControl.ItemsSource = tlistbrowse;
                        browsebox.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                        AddTabItem(browsebox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                    }
                    else if (e.UserState.Equals("Excel"))
                    {
                        excelbox.GridControl.ItemsSource = DeCompressor.Execute<List<GetDerivativesMarket>>(listderiv[0].ListItem, "");
                        // The export header includes the current financial year. A non-blank
                        // message returned by the export is shown to the user.
                        string strHeader = "Derivative Market Details for Financial Year : " + CurrentCompany.FinancialYear;
                        string lcMessage = ExportToExcel.ExportDataGrid(excelbox.GridControl, "DerivativesMarket", "DerivativesMarket", strHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                        if (!string.IsNullOrWhiteSpace(lcMessage))
                            MessageHelper.Show(lcMessage, "Export Done", "");
                    }
                    else
                    {
                        // The instrument list is requested again on every normal load. It arrives
                        // later, so the instrument combo's items are replaced after its Text has
                        // already been set below.
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getInstrumentCompleted += new EventHandler<getInstrumentCompletedEventArgs>(mClient_getInstrumentCompleted);
                        mClient.getInstrumentAsync(null);
                        if (listderiv[0].ListItem != null)
                            LayoutRoot.DataContext = DeCompressor.Execute<List<GetDerivativesMarket>>(listderiv[0].ListItem, "");
                        // The exchange container is deserialized twice: one copy is kept in
                        // _listExchanges, and the other is sorted and bound to the grid, so the
                        // two are separate lists.
                        _listExchanges = DeCompressor.Execute<List<GetExchanges>>(listderiv[1].ListItem, "");
                        var lstExc = DeCompressor.Execute<List<GetExchanges>>(listderiv[1].ListItem, "");
                        if (lstExc != null)
                        {
                            this.gcDerivativeCompany.ItemsSource = lstExc.OrderBy(p => p.EXCHANGES).ToList();
                        }
                        // Container 3 holds the compulsory-demat options. Container 2 is not read
                        // here.
                        _listCompulsoryDemat = DeCompressor.Execute<List<GetInstrument>>(listderiv[3].ListItem, "");
                        if (_listCompulsoryDemat != null)
                            this.ccboCompulsoryDemat.ItemsSource = DeCompressor.Execute<List<GetInstrument>>(listderiv[3].ListItem, "");


                        var lstDervRecords = DeCompressor.Execute<List<GetDerivativesMarket>>(listderiv[0].ListItem, "");
                        if (lstDervRecords != null)
                        {
                            // Only the first record is shown. Trim and ToUpper require these text
                            // fields to be non-null.
                            this.ctxtFOUnderlying.Text = (lstDervRecords[0].FIBSACCT.Trim()).ToUpper();
                            this.ctxtCode.Text = (lstDervRecords[0].CODE.Trim());
                            this.ctxtShortScrip.Text = (lstDervRecords[0].CSHORTNAME);
                            this.ctxtSearchCode.Text = (lstDervRecords[0].OOWNCODE.Trim()).ToUpper();
                            this.ctxtExchangeToken.Text = (lstDervRecords[0].CEXCHANGETOKEN);
                            this.ctxtClearingCode.Text = (lstDervRecords[0].CCLEARINGCODE);
                            this.ctxtContractMultiplier.Text = Convert.ToString(lstDervRecords[0].MULTIPLIER);
                            this.ccboInstrument.Text = lstDervRecords[0].INSTRUTYP;
                            // The instrument stays read-only after a load, until ReadOnly(false)
                            // opens it for editing.
                            this.ccboInstrument.IsReadOnly = true;
                            this.ctxtBaseUnit.Text = Convert.ToString(lstDervRecords[0].NBASEUNIT);
                            this.ccboUnitOfMeasure.Text = lstDervRecords[0].CUNITOFMEASUREMENT;
                            this.ccboUnitOfTrading.Text = lstDervRecords[0].CUNITOFTRADING;
                            this.ctxtTradeableLot.Text = Convert.ToString(lstDervRecords[0].NTRADEABLELOT);
                            this.ctxtNumeratorGene.Text = Convert.ToString(lstDervRecords[0].NGENERALNUMERATOR);
                            this.ctxtNumPrice.Text = Convert.ToString(lstDervRecords[0].NPRICENUMERATOR);
                            this.ctxtDenominatorGene.Text = Convert.ToString(lstDervRecords[0].NGENERALDENOMINATOR);
                            this.ctxtDenoPrice.Text = Convert.ToString(lstDervRecords[0].NPRICEDENOMINATOR);
                            this.spnContractPeriod.Text = Convert.ToString(lstDervRecords[0].FOPERIOD);
                            this.dtContractExp.DateTime = lstDervRecords[0].EXPIRYDATE;
                            this.ccboCompulsoryDemat.Text = Convert.ToString(lstDervRecords[0].DEMAT);
                            this.ctxtCashSearchCode.Text = Convert.ToString(lstDervRecords[0].CCASHSEARCHCODE.Trim());
                            // Here the flags come back as "0" or "1" and are parsed as integers:
                            // "1" ticks the box and "0" clears it. Any non-numeric text would
                            // throw.
                            chkT2TScrip.IsChecked = Convert.ToBoolean(Convert.ToInt32(lstDervRecords[0].NCOMMODITYT2T)); ;
                            chkRMSFee.IsChecked = Convert.ToBoolean(Convert.ToInt32(lstDervRecords[0].NRSSFEE));
                            chkAgriScrip.IsChecked = Convert.ToBoolean(Convert.ToInt32(lstDervRecords[0].NAGRICOMMODITY));
                            chkPhysical.IsChecked = Convert.ToBoolean(lstDervRecords[0].NPHYSICAL);
                            cbNOWCommodityGroup.Text = Convert.ToString(lstDervRecords[0].NOWCOMMODITYGROUP);
                            this.chkExcludeStt.IsChecked = lstDervRecords[0].NEXCLUDESTT == "N" ? false : true;
                            this.ctxtBloomBerg.Text = Convert.ToString(lstDervRecords[0].CBLOOMBERGCODE.Trim());
                            this.ctxtSeedol.Text = Convert.ToString(lstDervRecords[0].CSEEDOLCODE.Trim());
                            this.ctxtReuters.Text = Convert.ToString(lstDervRecords[0].CREUTERSCODE.Trim());
                            this.ctxtCusip.Text = Convert.ToString(lstDervRecords[0].CCUSIPCODE.Trim());
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets the instrument list and the combo's items once the service replies. Until then
        /// listInstru is the empty list from LoadData.
        /// </summary>
        void mClient_getInstrumentCompleted(object sender, getInstrumentCompletedEventArgs e1)
        {
            mClient.getInstrumentCompleted -= new EventHandler<getInstrumentCompletedEventArgs>(mClient_getInstrumentCompleted);
            if (DeCompressor.ErrorHandle(e1.Error, string.Empty, null, string.Empty)
              && DeCompressor.Execute<List<GetInstrument>>(e1.Result, out listInstru, true, string.Empty, string.Empty))
                ccboInstrument.ItemsSource = listInstru;
        }

        /// <summary>
        /// Fetches the record at RecordNumber and handles the reply in
        /// mClient_GetDerivativeMarketLoadCompleted11. The pager and ln_RecNo move at once, before
        /// the reply arrives. CurrCRUDState is sent as the called-for value.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                IsLoading = true;
                mobject = ServiceFactory.CreateMyReportsClient();
                mobject.GetDerivativeMarketLoadCompleted += new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mClient_GetDerivativeMarketLoadCompleted11);
                this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
                mobject.GetDerivativeMarketLoadAsync(RecordNumber, false, CurrCRUDState.ToString(),null);
                ln_RecNo = RecordNumber;
                myPager._CurrRec = (int)ln_RecNo;
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds a paged record. DataContext gets the container itself, and the form fields are
        /// copied from its first record. If deserialization fails, the record number goes back to 1
        /// and the form keeps its previous contents.
        /// </summary>
        private void mClient_GetDerivativeMarketLoadCompleted11(object sender, GetDerivativeMarketLoadCompletedEventArgs e)
        {
            IsLoading = false;
            mobject.GetDerivativeMarketLoadCompleted -= new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mClient_GetDerivativeMarketLoadCompleted11);
            if (DeCompressor.Execute(e.Result, e.Error, out list))
            {
                if (list.Count > 0)
                {
                    // A non-null DataContext is what edit, delete, browse, Excel and print check
                    // for.
                    LayoutRoot.DataContext = list[0];
                    List<GetDerivativesMarket> tlist = DeCompressor.Execute<List<GetDerivativesMarket>>(list[0].ListItem, "");
                    _listExchanges = DeCompressor.Execute<List<GetExchanges>>(list[1].ListItem, "");
                    _listExchanges = _listExchanges.OrderBy(p => p.EXCHANGES).ToList();
                    this.gcDerivativeCompany.ItemsSource = _listExchanges;
                    // The instrument items are restored before the Text is set, so that Text can
                    // select a matching item.
                    this.ccboInstrument.ItemsSource = listInstru;
                    this.ctxtFOUnderlying.Text = (tlist[0].FIBSACCT.Trim()).ToUpper();
                    this.ctxtShortScrip.Text = (tlist[0].CSHORTNAME);
                    this.ctxtSearchCode.Text = (tlist[0].OOWNCODE.Trim()).ToUpper();
                    this.ctxtExchangeToken.Text = (tlist[0].CEXCHANGETOKEN);
                    this.ctxtClearingCode.Text = (tlist[0].CCLEARINGCODE);
                    this.ctxtContractMultiplier.Text = Convert.ToString(tlist[0].MULTIPLIER);
                    this.ccboInstrument.Text = tlist[0].INSTRUTYP;
                    this.ccboInstrument.IsReadOnly = true;
                    this.ctxtBaseUnit.Text = Convert.ToString(tlist[0].NBASEUNIT);
                    this.ccboUnitOfMeasure.Text = tlist[0].CUNITOFMEASUREMENT;
                    this.ccboUnitOfTrading.Text = tlist[0].CUNITOFTRADING;
                    // Unit and lot fields are enabled only when the instrument list has loaded and
                    // the selected item's code is a DerivativeInstrument member name.
                    if (listInstru.Count != 0)
                    {
                        GetInstrument instrument = (GetInstrument)this.ccboInstrument.SelectedItemValue;
                        if (instrument != null && Enum.IsDefined(typeof(DerivativeInstrument), instrument.INSTRUMENT))
                            ControlsEnableDisbale(true);
                        else
                            ControlsEnableDisbale(false);
                    }
                    this.ccboInstrument.Text = tlist[0].INSTRUTYP;

                    chkT2TScrip.IsChecked = Convert.ToBoolean(Convert.ToInt32(tlist[0].NCOMMODITYT2T));
                    chkRMSFee.IsChecked = Convert.ToBoolean(Convert.ToInt32(tlist[0].NRSSFEE));
                    chkAgriScrip.IsChecked = Convert.ToBoolean(Convert.ToInt32(tlist[0].NAGRICOMMODITY));
                    chkPhysical.IsChecked = Convert.ToBoolean(tlist[0].NPHYSICAL);
                    cbNOWCommodityGroup.Text = Convert.ToString(tlist[0].NOWCOMMODITYGROUP);
                    this.chkExcludeStt.IsChecked = tlist[0].NEXCLUDESTT == "N" ? false : true;
                    this.ctxtCode.Text = Convert.ToString(tlist[0].CODE.Trim());
                    this.ctxtTradeableLot.Text = Convert.ToString(tlist[0].NTRADEABLELOT);
                    this.ctxtNumeratorGene.Text = Convert.ToString(tlist[0].NGENERALNUMERATOR);
                    this.ctxtNumPrice.Text = Convert.ToString(tlist[0].NPRICENUMERATOR);
                    this.ctxtDenominatorGene.Text = Convert.ToString(tlist[0].NGENERALDENOMINATOR);
                    this.ctxtDenoPrice.Text = Convert.ToString(tlist[0].NPRICEDENOMINATOR);
                    this.spnContractPeriod.Text = Convert.ToString(tlist[0].FOPERIOD);
                    this.dtContractExp.DateTime = tlist[0].EXPIRYDATE;
                    this.ccboCompulsoryDemat.Text = Convert.ToString(tlist[0].DEMAT);
                    this.ctxtCashSearchCode.Text = Convert.ToString(tlist[0].CCASHSEARCHCODE.Trim());
                    this.ctxtBloomBerg.Text = Convert.ToString(tlist[0].CBLOOMBERGCODE.Trim());
                    this.ctxtSeedol.Text = Convert.ToString(tlist[0].CSEEDOLCODE.Trim());
                    this.ctxtReuters.Text = Convert.ToString(tlist[0].CREUTERSCODE.Trim());
                    this.ctxtCusip.Text = Convert.ToString(tlist[0].CCUSIPCODE.Trim());
                }
            }
            else
            {
                ln_RecNo = 1;
                myPager._CurrRec = (int)ln_RecNo;
            }
        }

        /// <summary>
        /// Enables or disables the eight fields that depend on the instrument: base unit, both unit
        /// combos, tradeable lot, and the two general and two price ratio parts.
        /// </summary>
        private void ControlsEnableDisbale(bool Status)
        {
            ctxtBaseUnit.IsEnabled = ccboUnitOfMeasure.IsEnabled = ccboUnitOfTrading.IsEnabled = ctxtTradeableLot.IsEnabled = ctxtNumeratorGene.IsEnabled = ctxtNumPrice.IsEnabled = ctxtDenominatorGene.IsEnabled = ctxtDenoPrice.IsEnabled = Status;
        }
        #endregion
        #endregion

        #region Goods or Service
        /// <summary>
        /// Enables or disables every record field; nothing happens while the base control is
        /// closing. With true, grid columns 0 and 4 become editable and columns 1 to 3 do not.
        /// These are positions in the grid's column collection, so reordering columns changes which
        /// ones can be edited. grVwCashCompany_ShowingEditor then narrows editing further, row by
        /// row.
        /// </summary>
        public void EnableDisable(bool status)
        {
            if (isClosing) return;
            ctxtClearingCode.IsEnabled = status;

            ctxtExchangeToken.IsEnabled = status;
            ctxtBaseUnit.IsEnabled = status;
            ctxtBloomBerg.IsEnabled = status;
            ctxtCashSearchCode.IsEnabled = status;
            ctxtContractMultiplier.IsEnabled = status;
            ctxtCusip.IsEnabled = status;
            ctxtDenominatorGene.IsEnabled = status;
            ctxtDenoPrice.IsEnabled = status;
            ctxtFOUnderlying.IsEnabled = status;
            ctxtShortScrip.IsEnabled = status;
            ctxtNumeratorGene.IsEnabled = status;
            ctxtNumPrice.IsEnabled = status;
            ctxtReuters.IsEnabled = status;
            ctxtSearchCode.IsEnabled = status;
            ctxtSeedol.IsEnabled = status;
            ctxtTradeableLot.IsEnabled = status;
            ctxtExchangeToken.IsEnabled = status;

            ccboCompulsoryDemat.IsEnabled = ccboInstrument.IsEnabled = ccboUnitOfMeasure.IsEnabled = ccboUnitOfTrading.IsEnabled = ccboCompulsoryDemat.IsEnabled = status;

            spnContractPeriod.IsEnabled = status;
            dtContractExp.IsEnabled = status;

            chkT2TScrip.IsEnabled = chkExcludeStt.IsEnabled = chkRMSFee.IsEnabled = chkAgriScrip.IsEnabled = cbNOWCommodityGroup.IsEnabled = chkPhysical.IsEnabled = status;

            if (status == true)
            {
                gcDerivativeCompany.Columns[0].AllowEditing = gcDerivativeCompany.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                gcDerivativeCompany.Columns[1].AllowEditing = gcDerivativeCompany.Columns[2].AllowEditing = gcDerivativeCompany.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            // While CurrCRUDState is still "Updated", every call here, including calls from cancel
            // and from the save completion, swaps in blank rows from listAdd[0] and reloads the
            // current record so its codes fill those rows. listAdd must already hold the
            // getExchangeSecurityCode reply.
            if (Convert.ToString(CurrCRUDState) == "Updated")
            {
                List<GetExchanges> _listExchangesLoc = null;
                _listExchangesLoc = _listExchanges;
                List<GetExchanges> lstLoc1 = DeCompressor.Execute<List<GetExchanges>>(listAdd[0].ListItem, "");

                this.gcDerivativeCompany.ItemsSource = lstLoc1.OrderBy(p => p.EXCHANGES).ToList();
                gcDerivativeCompany.View.CommitEditing();
                mobject = ServiceFactory.CreateMyReportsClient();
                mobject.GetDerivativeMarketLoadCompleted += new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mClient_GetDerivativeMarketLoadCompleted1);
                mobject.GetDerivativeMarketLoadAsync(myPager._CurrRec, false, Convert.ToString(CurrCRUDState),"");
            }
        }

        /// <summary>
        /// Copies STKCODE, SYMBOL and SERIES into each grid row that matches a loaded row on both
        /// EXCHANGES and MARKETTYPE. For example, grid row (NSE, F) takes the codes of the loaded
        /// (NSE, F) row. Rows with no match keep their blanks. Loaded rows come from container 1.
        /// </summary>
        private void mClient_GetDerivativeMarketLoadCompleted1(object sender, GetDerivativeMarketLoadCompletedEventArgs e)
        {
            mobject.GetDerivativeMarketLoadCompleted -= new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mClient_GetDerivativeMarketLoadCompleted1);
            List<ListContainer> list = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
               && DeCompressor.Execute<List<ListContainer>>(e.Result, out list, true, string.Empty, string.Empty))
            {
                List<GetExchanges> listObj = DeCompressor.Execute<List<GetExchanges>>(list[1].ListItem, "");
                for (int i = 0; i <= gcDerivativeCompany.VisibleRowCount - 1; i++)
                {
                    for (int j = 0; j < listObj.Count; j++)
                    {

                        if ((string)gcDerivativeCompany.GetCellValue(i, "EXCHANGES") == listObj[j].EXCHANGES
                        && (string)gcDerivativeCompany.GetCellValue(i, "MARKETTYPE") == listObj[j].MARKETTYPE)
                        {
                            gcDerivativeCompany.SetCellValue(i, "STKCODE", listObj[j].STKCODE);
                            gcDerivativeCompany.SetCellValue(i, "SYMBOL", listObj[j].SYMBOL);
                            gcDerivativeCompany.SetCellValue(i, "SERIES", listObj[j].SERIES);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets the same controls as EnableDisable, but through IsReadOnly. It also does nothing
        /// while the control is closing.
        /// </summary>
        public void ReadOnly(bool status)
        {
            if (isClosing) return;
            ctxtClearingCode.IsReadOnly = status;

            ctxtExchangeToken.IsReadOnly = status;
            ctxtBaseUnit.IsReadOnly = status;
            ctxtBloomBerg.IsReadOnly = status;
            ctxtCashSearchCode.IsReadOnly = status;
            ctxtContractMultiplier.IsReadOnly = status;
            ctxtCusip.IsReadOnly = status;
            ctxtDenominatorGene.IsReadOnly = status;
            ctxtDenoPrice.IsReadOnly = status;
            ctxtFOUnderlying.IsReadOnly = status;
            ctxtShortScrip.IsReadOnly = status;
            ctxtNumeratorGene.IsReadOnly = status;
            ctxtNumPrice.IsReadOnly = status;

            ctxtReuters.IsReadOnly = status;
            ctxtSearchCode.IsReadOnly = status;
            ctxtSeedol.IsReadOnly = status;
            ctxtTradeableLot.IsReadOnly = status;
            ctxtExchangeToken.IsReadOnly = status;

            ccboCompulsoryDemat.IsReadOnly = ccboInstrument.IsReadOnly = ccboUnitOfMeasure.IsReadOnly = ccboUnitOfTrading.IsReadOnly = ccboCompulsoryDemat.IsReadOnly = status;

            spnContractPeriod.IsReadOnly = status;
            dtContractExp.IsReadOnly = status;

            chkT2TScrip.IsReadOnly = chkExcludeStt.IsReadOnly = chkRMSFee.IsReadOnly = chkAgriScrip.IsReadOnly = cbNOWCommodityGroup.IsReadOnly = chkPhysical.IsReadOnly = status;
        }

        /// <summary>
        /// "Clear" only nulls DataContext, leaving no record shown. Any other argument sets up a
        /// new entry: an empty record, the four ratio fields set to "1.0000", lot and period set to
        /// "1", expiry set to today, all flags cleared, and blank exchange rows from listAdd[0].
        /// That path requires listAdd.
        /// </summary>
        public void ClearText(string Clear)
        {
            if (Clear == "Clear")
                LayoutRoot.DataContext = null;
            else
            {
                LayoutRoot.DataContext = new GetDerivativesMarket();
                ctxtDenoPrice.Text = ctxtDenominatorGene.Text = ctxtNumPrice.Text = ctxtNumeratorGene.Text = "1.0000";
                // With no instruments loaded, the combo is emptied, and Validations will later
                // refuse the save.
                if (listInstru.Count == 0)
                    ccboInstrument.ItemsSource = null;
                else
                {
                    ccboInstrument.ItemsSource = listInstru;
                    ccboInstrument.SelectedIndex = 0;
                    ccboCompulsoryDemat.ItemsSource = _listCompulsoryDemat;
                    ctxtBaseUnit.Text = "1";
                    EnableDisable(true);
                    ReadOnly(false);
                    // Index 0 is selected just above, so the first instrument's code decides
                    // whether the dependent fields start enabled.
                    int nIndex = 0;
                    string Instrument = listInstru[0].INSTRUMENT;
                    if (Enum.IsDefined(typeof(DerivativeInstrument), Instrument))
                    {
                        ControlsEnableDisbale(true);
                        nIndex = 0;
                    }
                    else
                    {
                        ControlsEnableDisbale(false);
                        nIndex = -1;
                    }
                }
                // Defaults the demat combo to its second option.
                ccboCompulsoryDemat.SelectedIndex = 1;
                cbNOWCommodityGroup.SelectedIndex = 0;
                ctxtTradeableLot.Text = spnContractPeriod.Text = "1";
                List<GetExchanges> listObj = DeCompressor.Execute<List<GetExchanges>>(listAdd[0].ListItem, "");
                this.gcDerivativeCompany.ItemsSource = listObj.OrderBy(p => p.EXCHANGES).ToList();
                this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
                // Text boxes are cleared after the new record is bound, so the form starts blank,
                // ctxtCode included.
                this.ctxtFOUnderlying.Text = this.ctxtCode.Text = this.ctxtSearchCode.Text = this.ctxtExchangeToken.Text = this.ctxtClearingCode.Text
                    = this.ctxtContractMultiplier.Text = this.ctxtCashSearchCode.Text = this.ctxtBloomBerg.Text = this.ctxtSeedol.Text
                    = this.ctxtReuters.Text = this.ctxtCusip.Text = "";
                this.dtContractExp.DateTime = DateTime.Today;
                this.chkT2TScrip.IsChecked = chkExcludeStt.IsChecked = chkRMSFee.IsChecked = chkAgriScrip.IsChecked = chkPhysical.IsChecked = false;
            }
        }

        /// <summary>
        /// Builds a new grid box for every export, opens it, and asks for the Excel list. The
        /// export itself happens in the "Excel" branch of the load completion.
        /// </summary>
        private void ExcelClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                excelbox = new SearchBox();
                CreateExcelFile();

                excelbox.Open(true);

                FillRecords("Excel");
            }
            else
            {
                MessageHelper.Show("No record found for Export to Excel.");
            }
        }

        /// <summary>
        /// Each page change fetches that single record by its number.
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        #endregion

        #region Search
        /// <summary>
        /// Shows the account search dialog with its columns ready and no items. Rows appear only
        /// after a radio filter is chosen, which runs SearchClick(string) through
        /// frmsearch_RadioButtonChecked.
        /// </summary>
        private void SearchClick()
        {
            try
            {
                CreateSearchWindow();
                frmsearch.Title = "Account Search";
                frmsearch.ItemsSource = null;
				frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);
				((DevExpress.Xpf.Grid.DataControlBase)frmsearch.GridControl).FilterString = string.Empty;
               
                frmsearch.ShowDialog();


            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// searchcount 1 lets the completion handler bind results. The radio's content text is sent
        /// as the search filter. The handler subscribes itself again after starting the search, and
        /// mClient_getDerivativeSearchCompleted removes one subscription when the reply comes.
        /// </summary>
        private void frmsearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                searchcount = 1;
                string serachFilter = ((ContentControl)sender).Content.ToString();
                SearchClick(serachFilter);

                frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);

            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets the dialog for its next use: SearchDone is removed and added back, the radio
        /// handler is detached, and the columns and filter are cleared.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                frmsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                frmsearch.Columns.Clear();
                frmsearch.GridControl.FilterString = string.Empty;
            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the chosen search row into the form, moves the pager to its NROWNUMBER, and
        /// fetches its exchange rows. An empty CODE only shows a message. A null selection throws
        /// at the CODE check and is caught and logged below, leaving the dialog open.
        /// </summary>
        private void frmsearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (frmsearch.GridControl.View.FocusedRowHandle < 0)
                    {
                    }
                    else
                    {
                        GetDerivativesMarket vSelectedRecord = frmsearch.GridControl.SelectedItem as GetDerivativesMarket;
                        if (vSelectedRecord.CODE == "")
                        {
                            MessageHelper.Show("No record has been selected.");
                        }
                        else
                        {
                            myPager._CurrRec = vSelectedRecord.NROWNUMBER;
                            myPager.TxtTop.Text = Convert.ToString(vSelectedRecord.NROWNUMBER);
                            ln_RecNo = myPager._CurrRec;
                            ctxtCode.Text = vSelectedRecord.CODE;
                            ctxtFOUnderlying.Text = (vSelectedRecord.FIBSACCT.Trim()).ToUpper();
                            ctxtSearchCode.Text = (vSelectedRecord.OOWNCODE.Trim()).ToUpper();
                            ctxtExchangeToken.Text = vSelectedRecord.CEXCHANGETOKEN;
                            ctxtClearingCode.Text = vSelectedRecord.CCLEARINGCODE;
                            ctxtShortScrip.Text = vSelectedRecord.CSHORTNAME;
                            ctxtContractMultiplier.Text = Convert.ToString(vSelectedRecord.MULTIPLIER);
                            this.ccboInstrument.Text = vSelectedRecord.INSTRUTYP;
                            ctxtBaseUnit.Text = Convert.ToString(vSelectedRecord.NBASEUNIT);
                            this.ccboUnitOfMeasure.Text = vSelectedRecord.CUNITOFMEASUREMENT;
                            this.ccboUnitOfTrading.Text = vSelectedRecord.CUNITOFTRADING;
                            ctxtTradeableLot.Text = Convert.ToString(vSelectedRecord.NTRADEABLELOT);
                            ctxtNumeratorGene.Text = Convert.ToString(vSelectedRecord.NGENERALNUMERATOR);
                            ctxtNumPrice.Text = Convert.ToString(vSelectedRecord.NPRICENUMERATOR);
                            ctxtDenominatorGene.Text = Convert.ToString(vSelectedRecord.NGENERALDENOMINATOR);
                            ctxtDenoPrice.Text = Convert.ToString(vSelectedRecord.NPRICEDENOMINATOR);
                            spnContractPeriod.Text = Convert.ToString(vSelectedRecord.FOPERIOD);
                            dtContractExp.DateTime = vSelectedRecord.EXPIRYDATE;
                            ccboCompulsoryDemat.Text = Convert.ToString(vSelectedRecord.DEMAT);
                            ctxtCashSearchCode.Text = Convert.ToString(vSelectedRecord.CCASHSEARCHCODE.Trim());
                            ctxtBloomBerg.Text = Convert.ToString(vSelectedRecord.CBLOOMBERGCODE.Trim());
                            ctxtSeedol.Text = Convert.ToString(vSelectedRecord.CSEEDOLCODE.Trim());
                            ctxtReuters.Text = Convert.ToString(vSelectedRecord.CREUTERSCODE.Trim());
                            ctxtCusip.Text = Convert.ToString(vSelectedRecord.CCUSIPCODE.Trim());
                            // Search rows carry the flags as "0" or "1", so they are parsed as
                            // integers, unlike the Y/N text from the browse path.
                            chkT2TScrip.IsChecked = Convert.ToBoolean(Convert.ToInt32(vSelectedRecord.NCOMMODITYT2T));
                            chkRMSFee.IsChecked = Convert.ToBoolean(Convert.ToInt32(vSelectedRecord.NRSSFEE));
                            chkAgriScrip.IsChecked = Convert.ToBoolean(Convert.ToInt32(vSelectedRecord.NAGRICOMMODITY));
                            chkPhysical.IsChecked = Convert.ToBoolean(vSelectedRecord.NPHYSICAL);
                            cbNOWCommodityGroup.Text = Convert.ToString(vSelectedRecord.NOWCOMMODITYGROUP);
                            this.chkExcludeStt.IsChecked = vSelectedRecord.NEXCLUDESTT == "N" ? false : true;
                            IsLoading = true;
                            mClient = ServiceFactory.CreateMasterClient();
                            mClient.GetBrowseExchangeDetailsCompleted += new EventHandler<GetBrowseExchangeDetailsCompletedEventArgs>(mClient_GetBrowseExchangeDetailsCompleted1);
                            mClient.GetBrowseExchangeDetailsAsync(vSelectedRecord.CODE, null);
                        }
                        // The dialog is hidden for any non-null selection, including one with an
                        // empty CODE.
                        if (vSelectedRecord != null)
                            frmsearch.Hide();
                    }
                }
            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the exchange rows for a searched record in the order the service returns them.
        /// Unlike the browse path, they are not sorted. An empty reply leaves the grid unchanged.
        /// </summary>
        void mClient_GetBrowseExchangeDetailsCompleted1(object sender, GetBrowseExchangeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetBrowseExchangeDetailsCompleted -= new EventHandler<GetBrowseExchangeDetailsCompletedEventArgs>(mClient_GetBrowseExchangeDetailsCompleted1);
            List<GetExchanges> listResult = null;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                && DeCompressor.Execute(e.Result, out listResult, false, string.Empty, string.Empty))
            {
                this.Dispatcher.BeginInvoke(() => { ctxtFOUnderlying.Focus(); });
                if (listResult.Count > 0)
                {
                    _listExchanges = listResult;
                    this.gcDerivativeCompany.ItemsSource = listResult;
                }
            }
        }

        /// <summary>
        /// Gives the search grid four columns, using the same positional pipe lists as the browse
        /// box. A temporary SearchBox generates the columns into frmsearch's grid.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmsearch.Columns.Clear();
                frmsearch.Title = "Account Search";

                string strHeader = "Underlying Name|Search Code|Instrument Type|Expiry Date";
                string strColName = "FIBSACCT|OOWNCODE|INSTRUTYP|EXPIRYDATE";
                string strVisible = "Y|Y|Y|Y";
                string strWidth = "300|100|120|150";
                string strDataType = "C|C|C|DT";
                string strSummary = "N|N|N|N";
                SearchBox srchbox = new SearchBox();
                srchbox.ShowColumnChooser(false);
                srchbox.Generate(strHeader, strColName, strVisible, strWidth, strDataType, strSummary, frmsearch.GridControl, "", false, "", "");
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// An empty filter only hides the loading panel. Any other filter rebuilds the columns and
        /// requests matching rows.
        /// </summary>
        private void SearchClick(string searchFilter)
        {
            if (searchFilter != "")
            {
                this.CreateSearchWindow();
                frmsearch.GridControl.ShowLoadingPanel = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getDerivativeSearchCompleted += new EventHandler<getDerivativeSearchCompletedEventArgs>(mClient_getDerivativeSearchCompleted);
                mClient.getDerivativeSearchAsync(searchFilter, null);
            }
            else
                frmsearch.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Results are bound only while searchcount is 1. A successful empty reply binds nothing
        /// and shows no message. A failed reply shows "No Data Found" once, unless the dialog's
        /// refresh started it. The radio handler is detached and the loading panel hidden whatever
        /// the outcome.
        /// </summary>
        void mClient_getDerivativeSearchCompleted(object sender, getDerivativeSearchCompletedEventArgs e)
        {
            mClient.getDerivativeSearchCompleted -= new EventHandler<getDerivativeSearchCompletedEventArgs>(mClient_getDerivativeSearchCompleted);
            List<GetDerivativesMarket> listResult = new List<GetDerivativesMarket>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
             && DeCompressor.Execute<List<GetDerivativesMarket>>(e.Result, out listResult, false, string.Empty, string.Empty))
            {

                if (searchcount == 1)
                {
                    frmsearch.Columns.Clear();
                    this.CreateSearchWindow();
                    if (listResult.Count > 0)
                    {
                        frmsearch.ItemsSource = listResult;
                        searchcount = 2;
                    }
                }
            }
            else
            {
                if (searchcount != 2)
                {
                    if (!frmsearch.IsRefreshClick)
                    {
                        MessageHelper.Show("No Data Found");
                        searchcount = 2;
                    }
                }
            }
            frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
            frmsearch.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region Print
        /// <summary>
        /// Opens the print panel in a modal window, but only when a record is shown and a load
        /// reply has been received. navCrud becomes the window's action control, so its Search and
        /// Ok buttons drive the print.
        /// </summary>
        private void PrintClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                if (listderiv != null)
                {
                    DerMarketPrintFile = new BaseDXWindow();
                    DerMarketPrintFile.Title = this.Title + " Print Window";
                    DerMarketPrintFile.Content = biPrintPropertiesView;
                    DerMarketPrintFile._CurrActionControl = this.navCrud;
                    DerMarketPrintFile.ShowDialog();
                    DerMarketPrintFile.Closed += (Sender, Res) =>
                    {
                        DerMarketPrintFile = null;
                    };
                }
            }
            else
                MessageHelper.Show("No Records found for Print.");
        }

        /// <summary>
        /// Printer enables copies and keeps the file name read-only. File enables both. The two
        /// preview modes keep copies read-only and fixed at 1, and leave the file name writable.
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

            if (ccboOutputdevice.Text == "Printer")
            {
                ctxtFilename.IsEnabled = nspnTotcopies.IsReadOnly = false;
                ctxtFilename.IsReadOnly = true;
            }
            else
                if (ccboOutputdevice.Text == "Dos Preview" || ccboOutputdevice.Text == "Window Preview")
                {

                    ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = true;
                    ctxtFilename.IsReadOnly = false;
                    nspnTotcopies.Text = "1";
                }
                else if (ccboOutputdevice.Text == "File")
                {
                    ctxtFilename.IsEnabled = true;
                    ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = false;
                }
        }

        /// <summary>
        /// Checked means the whole range with no filter: all selections are cleared, nchkentAc
        /// becomes 1, the name-selection box is locked on, and range, UDS and the Select button are
        /// disabled. Unchecked sets nchkentAc to 0 and re-enables range and UDS. The code box opens
        /// only in UDS mode, and Select only in range mode.
        /// </summary>
        private void chkEntAcc_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            CheckEdit chkEntAcc = (CheckEdit)sender;
            if (Convert.ToBoolean(chkEntAcc.IsChecked))
            {
                this.ctxtUdsSel.Text = this.ctxtNameFrom.Text = this.ctxtNameTo.Text = string.Empty;
                nchkentAc = 1;
                chkAlphaSel.IsChecked = chkAlphaSel.IsReadOnly = true;
                redRange.IsEnabled = redUds.IsEnabled = ctxtUdsSel.IsEnabled = false;
                navCrud.EnableButton(ButtonType.Select, false);
            }
            else
            {
                chkAlphaSel.IsReadOnly = ctxtUdsSel.IsEnabled = ctxtUdsSel.IsReadOnly = ctxtUdsSel.IsReadOnly = false;
                redRange.IsEnabled = redUds.IsEnabled = true;
               nchkentAc = 0;
                if (redUds.IsChecked == true)
                    ctxtUdsSel.IsEnabled = true;
                if (redRange.IsChecked == true)
                    navCrud.EnableButton(ButtonType.Select, true);
            }
        }

        /// <summary>
        /// The panel starts in whole-range mode, with the name-selection box ticked and locked.
        /// </summary>
        private void chkEntAcc_Loaded(object sender, RoutedEventArgs e)
        {
            CheckEdit chkEntAcc = (CheckEdit)sender;
            chkEntAcc.IsChecked = chkAlphaSel.IsChecked = true;
            chkAlphaSel.IsReadOnly = true;
        }


        /// <summary>
        /// Checked switches to name-based selection: the code from/to boxes are disabled and
        /// cleared, and Select is available only in range mode. Unchecked, unless the entire box is
        /// ticked, switches to a code from/to range and disables the range and UDS options.
        /// </summary>
        private void chkAlphaSel_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            CheckEdit chkalpha = (CheckEdit)sender;
            if (chkalpha.IsChecked == true)
            {
                redRange.IsEnabled = redUds.IsEnabled = ctxtUdsSel.IsEnabled = true;
                ctxtAlphaSelTo.IsEnabled = ctxtAlphaSelFrom.IsEnabled = false;
                navCrud.EnableButton(ButtonType.Select, false);
                ctxtAlphaSelFrom.Text = ctxtAlphaSelTo.Text = this.ctxtNameFrom.Text = this.ctxtNameTo.Text = string.Empty;
                if (redRange.IsChecked == true)
                    navCrud.EnableButton(ButtonType.Select, true);
                ctxtUdsSel.IsEnabled = false;
            }
            else
            {
                if (chkEntAcc.IsChecked == false && chkAlphaSel.IsChecked == false)
                    navCrud.EnableButton(ButtonType.Select, false);
                if (chkEntAcc.IsChecked == true)
                    chkEntAcc.IsChecked = true;
                else
                {
                    ctxtAlphaSelTo.IsEnabled = ctxtAlphaSelFrom.IsEnabled = true;
                    redRange.IsEnabled = redUds.IsEnabled = ctxtUdsSel.IsEnabled = false;
                    if (!string.IsNullOrEmpty(this.ctxtNameFrom.Text) || !string.IsNullOrEmpty(this.ctxtNameTo.Text) || !string.IsNullOrEmpty(this.ctxtUdsSel.Text))
                        this.ctxtUdsSel.Text = this.ctxtNameFrom.Text = this.ctxtNameTo.Text = string.Empty;
                }
            }


        }
        /// <summary>
        /// Opens the picker with a check-box column only in partial, name-based UDS mode. ISINCODE
        /// is set as the picker's unique column.
        /// </summary>
        private void UdsSearchBtn_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == true)
                {

                    if (redUds.IsChecked == true)
                    {

                        UdsSearchGridColumnGenerator();
                        UDSSelect.msUniqueColumn = "ISINCODE";
                        UDSSelect.Title = "Uds Search window";
                        UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                        navCrud.EnableButton(ButtonType.Select, false);
                        UDSSelect.ShowDialog();

                    }
                }

                }
            catch (Exception eE)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(eE.Message, eE.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears the name range if both ends are filled, then rebuilds the columns and asks
        /// SearchDerivativeMarket for rows, using the radio's content text as the filter.
        /// </summary>
        private void UDSSelect_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                if (!string.IsNullOrEmpty(this.ctxtNameFrom.Text) && !string.IsNullOrEmpty(this.ctxtNameTo.Text))
                    this.ctxtNameFrom.Text = this.ctxtNameTo.Text = string.Empty;
                this.UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                UdsSearchGridColumnGenerator();
                UDSSelect.Columns.Clear();
                this.UDSSelect.DataContext = null;
                string strRadioFilter = ((ContentControl)sender).Content.ToString();
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SearchDerivativeMarketCompleted += new EventHandler<SearchDerivativeMarketCompletedEventArgs>(mClient_SearchDerivativeMarketCompleted);
                UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
                this.UDSSelect.GridControl.ShowLoadingPanel = true;
                mClient.SearchDerivativeMarketAsync("", strRadioFilter, null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Binds the picker's rows from container 0, or shows "No Data Found". Columns are rebuilt
        /// first, so they match the current mode.
        /// </summary>
        private void mClient_SearchDerivativeMarketCompleted(object sender, SearchDerivativeMarketCompletedEventArgs eE)
        {
            mClient.SearchDerivativeMarketCompleted -= new EventHandler<SearchDerivativeMarketCompletedEventArgs>(mClient_SearchDerivativeMarketCompleted);
            List<ListContainer> list_Cont = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(eE.Error, string.Empty, null, string.Empty)
             && DeCompressor.Execute<List<ListContainer>>(eE.Result, out list_Cont, false, string.Empty, string.Empty))
            {
                List<GetDerivativesMarket> list = DeCompressor.Execute<List<GetDerivativesMarket>>(list_Cont[0].ListItem, "");
                UDSSelect.Columns.Clear();
                UdsSearchGridColumnGenerator();
                if (list.Count > 0)
                {
                    this.UDSSelect.ItemsSource = list;
                }
                else
                {
                    MessageHelper.Show("No Data Found", "Data");
                }
                this.UDSSelect.GridControl.ShowLoadingPanel = false;
            }
        }
        /// <summary>
        /// UDS mode gives the picker a leading NSelect column titled "Select" plus four data
        /// columns. Range mode gives the four data columns only. Each mode needs name selection
        /// ticked and only its own radio checked; otherwise the columns are left as they were.
        /// </summary>
        public void UdsSearchGridColumnGenerator()
        {
            try
            {
                SearchBox srchbox = new SearchBox();
                if (redUds.IsChecked.Value && !redRange.IsChecked.Value && chkAlphaSel.IsChecked.Value)
                {
                    UDSSelect.Columns.Clear();
                    UDSSelect.Title = "UDS Search Window";

                    string strHeader = "Select|Company Code|Company Name|Expiry Date|Instrument Type";

                    string strColName = "NSelect|OOWNCODE|FIBSACCT|EXPIRYDATE|INSTRUTYP";

                    string strVisible = "Y|Y|Y|Y|Y";
                    string strWidth = "50|150|250|100|100";
                    string strDataType = "K|C|C|DT|C";
                    string strSummary = "N|N|N|N|N";
                    srchbox.Generate(strHeader, strColName, strVisible, strWidth, strDataType, strSummary, UDSSelect.GridControl, "", false, "", "");
                }
                else if (redRange.IsChecked.Value && !redUds.IsChecked.Value && chkAlphaSel.IsChecked.Value)
                {
                    UDSSelect.Columns.Clear();
                    UDSSelect.Title = "Range Search Window";

                    string strHeader = "Company Code|Company Name|Expiry Date|Instrument Type";

                    string strColName = "OOWNCODE|FIBSACCT|EXPIRYDATE|INSTRUTYP";

                    string strVisible = "Y|Y|Y|Y";
                    string strWidth = "150|250|100|100";
                    string strDataType = "C|C|DT|C";
                    string strSummary = "N|N|N|N";
                    srchbox.Generate(strHeader, strColName, strVisible, strWidth, strDataType, strSummary, UDSSelect.GridControl, "", false, "", "");
                }
            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// In range mode, the first pick fills From and later picks fill To, unless the pick sorts
        /// before From. For example, From "BETA" and a pick of "ALPHA" gives a message and clears
        /// To. In UDS mode, ticked rows from every page in molSelectedItems are added to
        /// ctxtUdsSel: with "A1" present and B2, C3 ticked, the text becomes "A1,B2,C3". The picker
        /// is then hidden and its data cleared.
        /// </summary>
        private void UDSSelect_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (redRange.IsChecked.Value && chkAlphaSel.IsChecked.Value)
                    {
                        GetDerivativesMarket vSelectedRecord = UDSSelect.GridControl.SelectedItem as GetDerivativesMarket;
                        if (vSelectedRecord != null)
                        {
                            if (redRange.IsChecked.Value)
                            {
                                if (string.IsNullOrEmpty(this.ctxtNameFrom.Text))
                                    this.ctxtNameFrom.Text = vSelectedRecord.FIBSACCT;
                                else if (!string.IsNullOrEmpty(this.ctxtNameFrom.Text))
                                {
                                    // string.Compare uses the current culture, so the order
                                    // follows culture rules, not raw character codes.
                                    if (string.Compare(this.ctxtNameFrom.Text, vSelectedRecord.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        this.ctxtNameTo.Text = string.Empty;
                                    }
                                    else
                                        this.ctxtNameTo.Text = vSelectedRecord.FIBSACCT;
                                }
                            }

                        }
                    }
                    if (redUds.IsChecked.Value)
                    {
                        string selectedRows = string.Empty;
                        IList<GetDerivativesMarket> selectedItemsCollection = new List<GetDerivativesMarket>();
                        for (short i = 0; i < UDSSelect.molSelectedItems.Count; i++)
                        {
                            KeyValuePair<string, object> rr = UDSSelect.molSelectedItems.ElementAt(i);
                            foreach (var itemBrand in (rr.Value as System.Collections.Generic.IList<object>))
                                selectedItemsCollection.Add(itemBrand as GetDerivativesMarket);
                        }
                        foreach (GetDerivativesMarket InvestorItem in selectedItemsCollection)
                        {
                            if (InvestorItem.NSelect == true)
                                selectedRows = selectedRows + InvestorItem.OOWNCODE + ",";
                        }
                        // Each code is followed by a comma, and the Substring drops the final one.
                        // A comma is added only when the existing text doesn't already end with
                        // one.
                        if (selectedRows.Length > 0)
                        {
                            if (this.ctxtUdsSel.Text == string.Empty)
                                this.ctxtUdsSel.Text = selectedRows.Substring(0, selectedRows.Length - 1);
                            else
                            {
                                if (this.ctxtUdsSel.Text.EndsWith(","))
                                    this.ctxtUdsSel.Text = this.ctxtUdsSel.Text + selectedRows.Substring(0, selectedRows.Length - 1);
                                else
                                    this.ctxtUdsSel.Text = this.ctxtUdsSel.Text + "," + selectedRows.Substring(0, selectedRows.Length - 1);
                            }
                        }
                    }
                }
                UDSSelect.Hide();
                completedWork = false;
                UDSSelect.DataContext = null;
                UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// SearchDone is removed and added back after the picker closes, so it stays subscribed for
        /// the next opening.
        /// </summary>
        private void UDSSelect_Closed(object sender, EventArgs e)
        {
            try
            {
                UDSSelect.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
                UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
                
                UDSSelect.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// In partial range mode, clears a filled name pair and opens the picker. In code mode
        /// (name selection off, UDS off), clears a filled code pair and opens it.
        /// </summary>
        private void btn_SearchClick()
        {
            try
            {
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == true && redUds.IsChecked != true)
                {
                    if (redRange.IsChecked == true)
                    {
                        if (this.ctxtNameFrom.Text != "" && this.ctxtNameTo.Text != "")
                            this.ctxtNameFrom.Text = this.ctxtNameTo.Text = string.Empty;
                        UdsSearchGridColumnGenerator();
                        UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                        UDSSelect.ShowDialog();
                    }
                }
                else if (chkAlphaSel.IsChecked == false && redUds.IsChecked == false)
                {
                    if (!string.IsNullOrEmpty(ctxtAlphaSelFrom.Text) && !string.IsNullOrEmpty(ctxtAlphaSelTo.Text))
                        ctxtAlphaSelFrom.Text = ctxtAlphaSelTo.Text = string.Empty;
                    UdsSearchGridColumnGenerator();
                    UDSSelect.RadioButtonChecked += new EventHandler(UDSSelect_RadioButtonChecked);
                    UDSSelect.ShowDialog();
                }

            }
            catch (Exception eE)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(eE.Message, eE.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The copy count comes from the spinner only for device indexes 0 (Printer) and 1 (File).
        /// For example, File with 3 in the spinner gives 3 copies, while either preview gives 1.
        /// </summary>
        private void btn_OkClick()
        {
            biPrintPropertiesView.IsBusy = true;
            int titCopies = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : (1);
            getDerivative(ctxtFilename.Text, titCopies, CurrentCompany.Telnofen.ToString(), ccboOutputdevice.SelectedItem.ToString(), ccboOutputdevice.SelectedItem.ToString());


         
        }
        /// <summary>
        /// Checks the panel inputs and builds strFilter. A selected-code list gives an IN clause
        /// with each code quoted and inner quotes doubled, so "AB,C'D" becomes " and comp.OOWNCODE
        /// in ('AB','C''D') " with Flag 0. Code mode gives " and comp.OOWNCODE BETWEEN 'A' and 'M'
        /// " with Flag 1, and name range mode gives a FIBSACCT BETWEEN clause with Flag 1. The
        /// entire-account case leaves strFilter empty and Flag as it was.
        /// </summary>
        private void getDerivative(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {


            // The busy indicator is cleared before the checks, so any early return leaves the
            // panel usable. It is set again once all checks pass.
            biPrintPropertiesView.IsBusy = false;
            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrEmpty(cOutputFileName))
            {
                MessageHelper.Show("File Name cannot be left empty.");
                return;
            }

            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                MessageHelper.Show("File Name cannot be left empty", "Empty File Name", ccboOutputdevice);
                return;
            }
            // For printer and file output, a file name of just "." is refused.
            if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem", ccboOutputdevice);
                return;
            }

            if (nchkentAc == 0)
                if (!chkAlphaSel.IsChecked.Value)
                    if (string.IsNullOrEmpty(ctxtAlphaSelFrom.Text) || string.IsNullOrEmpty(ctxtAlphaSelTo.Text))
                    {
                        MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem");
                        return;
                    }

            if (nchkentAc == 0)
                if (chkAlphaSel.IsChecked.Value)
                    if (redRange.IsChecked.Value)
                        if (string.IsNullOrEmpty(ctxtNameFrom.Text) || string.IsNullOrEmpty(ctxtNameTo.Text))
                        {
                            MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem");
                            return;
                        }
            if (nchkentAc == 0)
                if (redUds.IsChecked.Value)
                    if (chkAlphaSel.IsChecked.Value)
                        if (string.IsNullOrEmpty(ctxtUdsSel.Text))
                        {
                            MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem");
                            return;
                        }
            // Code ranges are compared with culture-aware string.Compare, and an end code that
            // sorts before the start code is refused.
            if (string.Compare(ctxtAlphaSelFrom.Text, ctxtAlphaSelTo.Text) > 0 && nchkentAc == 0)
            {
                if (!chkAlphaSel.IsChecked.Value)
                    if (!string.IsNullOrEmpty(ctxtAlphaSelFrom.Text))
                    {
                        MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem");
                        return;
                    }
            }

            biPrintPropertiesView.IsBusy = true;
            strFilter = string.Empty;

            if (!string.IsNullOrEmpty(ctxtUdsSel.Text.Trim()))
            {
                string values = string.Empty;
                var selectedItemList = ctxtUdsSel.Text.Split(',').ToList();
                var prefixedList = selectedItemList.Select(x => string.Format("'{0}'", x.Replace("'", "''"))).ToList();
                values = string.Join(",", prefixedList);
                strFilter = (strFilter + " and comp.OOWNCODE in (" + values + ") ");
                Flag = 0;
            }
            else
                if (chkEntAcc.IsChecked != true && chkAlphaSel.IsChecked != true)
            {
                strFilter = (strFilter + " and comp.OOWNCODE BETWEEN '" + ctxtAlphaSelFrom.Text.Replace("'", "''") + "' and '" + ctxtAlphaSelTo.Text.Replace("'", "''") + "' ");
                Flag = 1;
            }
            else
                    if (chkAlphaSel.IsChecked == true && redRange.IsChecked == true && chkEntAcc.IsChecked != true)
            {
                if (ctxtNameFrom.Text == string.Empty)
                {
                    biPrintPropertiesView.IsBusy = false;
                    MessageHelper.Show("Underlying Name From cannot be Empty.");
                    return;
                }
                if (ctxtNameTo.Text == string.Empty)
                {
                    biPrintPropertiesView.IsBusy = false;
                    MessageHelper.Show("Underlying Name To cannot be Empty.");
                    return;
                }
                strFilter = (strFilter + " and comp.FIBSACCT BETWEEN '" + ctxtNameFrom.Text.Replace("'", "''") + "' and '" + ctxtNameTo.Text.Replace("'", "''") + "' ");
                Flag = 1;
            }

            DeriMarket_PrintClick();
        }
        /// <summary>
        /// Records the print click with a label that includes the output device, then requests the
        /// report file from the completion handler.
        /// </summary>
        void DeriMarket_PrintClick()
        {

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("Master", "Company Master - Derivatives Master - " + ccboOutputdevice.Text.Trim()+" Click", 31,null);
        }

        /// <summary>
        /// "Printer" is sent as "Print", and every other device as "File", except Window Preview,
        /// which is sent as "Window Preview". The file name and the run date and time are joined
        /// with "|". The device text goes as the call's last argument and comes back as
        /// e.UserState.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mobject = ServiceFactory.CreateMyReportsClient();

            var FrmControl = string.Empty;
            if (ccboOutputdevice.Text == "Printer")
                FrmControl = "Print";
            else
                FrmControl = "File";
            string dates = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
            if (ccboOutputdevice.Text.Equals("Window Preview"))
            {
                int tnNoOfCopies = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : (1);
                FrmControl = "Window Preview";
                mobject.getDerivativeDosFileCompleted += new EventHandler<ReportDataProxy.getDerivativeDosFileCompletedEventArgs>(mobject_getDerivativeDosFileCompleted);
                mobject.getDerivativeDosFileAsync(ctxtFilename.Text.Trim() + "|" + dates, FrmControl, tnNoOfCopies, CurrentCompany.Telnofen.ToString(), strFilter, ccboOutputdevice.SelectedIndex, ccboOutputdevice.Text);
            }
            else
            {
                int tnNoOfCopies = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : (1);
                mobject.getDerivativeDosFileCompleted += new EventHandler<ReportDataProxy.getDerivativeDosFileCompletedEventArgs>(mobject_getDerivativeDosFileCompleted);
                mobject.getDerivativeDosFileAsync(ctxtFilename.Text.Trim() + "|" + dates, FrmControl, tnNoOfCopies, CurrentCompany.Telnofen.ToString(), strFilter, ccboOutputdevice.SelectedIndex, ccboOutputdevice.Text);
            }
        }

        /// <summary>
        /// Unpacks a .txt result, fills the DerivativeMarket report's parameters from the current
        /// company, filter and Flag, and shows it through ReportModel.
        /// </summary>
        void mobject_GetDerivativeMarketLoadCompletedPrev(object sender, GetDerivativeMarketLoadCompletedEventArgs e)
        {

            DerMarketPrintFile.Close();
            biPrintPropertiesView.IsBusy = false;
            mobject.GetDerivativeMarketLoadCompleted -= new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mobject_GetDerivativeMarketLoadCompletedPrev);


            DeCompressor.UnZipFile(e.Result, ".txt", false);

            DerivativeMarket lc1 = new DerivativeMarket();
            lc1.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
            lc1.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
            lc1.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");
            lc1.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
            lc1.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
            lc1.Parameters["FilterString"].Value = strFilter;
            lc1.Parameters["stri"].Value = Convert.ToString(Flag);
            lc1.Parameters["RedAlpha"].Value = Convert.ToString(redAlpha.IsChecked);
            new ReportModel(lc1, this,null, true);
        }

        /// <summary>
        /// Dos Preview, File and Printer go to PrintFactory with page option 4, 2 or 1
        /// respectively. Any other device, meaning Window Preview, closes the print window, unpacks
        /// the .xml result and shows the DerivativeMarket report with the same parameters as the
        /// text path.
        /// </summary>
        void mobject_getDerivativeDosFileCompleted(object sender, ReportDataProxy.getDerivativeDosFileCompletedEventArgs e)
        {
            mobject.getDerivativeDosFileCompleted -= new EventHandler<ReportDataProxy.getDerivativeDosFileCompletedEventArgs>(mobject_getDerivativeDosFileCompleted);
            if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    int vPageOption = 4;
                    if (e.UserState.Equals("File"))
                        vPageOption = 2;
                    else if (e.UserState.Equals("Printer"))
                        vPageOption = 1;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, vPageOption, null, true);
                }
            }
            else
            {
                DerMarketPrintFile.Close();
                biPrintPropertiesView.IsBusy = false;
                mobject.GetDerivativeMarketLoadCompleted -= new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mobject_GetDerivativeMarketLoadCompletedPrev);


                DeCompressor.UnZipFile(e.Result, ".xml", false);

                DerivativeMarket lc1 = new DerivativeMarket();
                lc1.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                lc1.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                lc1.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");
                lc1.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                lc1.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                lc1.Parameters["FilterString"].Value = strFilter;
                lc1.Parameters["stri"].Value = Convert.ToString(Flag);
                lc1.Parameters["RedAlpha"].Value = Convert.ToString(redAlpha.IsChecked);
                new ReportModel(lc1, this, null, true);
               
            }
            biPrintPropertiesView.IsBusy = false;
        }

        /// <summary>
        /// Fills the devices in a fixed order: 0 Printer, 1 File, 2 Window Preview, 3 Dos Preview.
        /// Other methods test these indexes, so the order must not change. File is selected by
        /// default, Select is disabled, and the UDS code box is read-only, so only the picker can
        /// fill it.
        /// </summary>
        private void PrintWindow_Loaded(object sender, RoutedEventArgs e)
        {
            ccboOutputdevice.Focus();
            List<Export> GetReport = new List<Export>();
            GetReport.Add(new Export() { oTypes = "Printer"});
             GetReport.Add(new Export() { oTypes = "File"});
            GetReport.Add(new Export() { oTypes = "Window Preview"});
             GetReport.Add(new Export() { oTypes = "Dos Preview"});
            ccboOutputdevice.ItemsSource = GetReport;
            ccboOutputdevice.DisplayMember = "oTypes";
            ccboOutputdevice.SelectedIndex = 1;
            ccboOutputdevice.Items.Clear();
            this.Dispatcher.BeginInvoke(() =>
            {
                ccboOutputdevice.Focus();
            });
            navCrud.EnableButton(ButtonType.Select, false);
            ctxtUdsSel.IsReadOnly = true;
            if (ccboOutputdevice.Text == "Printer")
            {
                ctxtFilename.IsEnabled = nspnTotcopies.IsReadOnly = false;
                ctxtFilename.IsReadOnly = true;
            }
            else
                if (ccboOutputdevice.Text == "Dos Preview" || ccboOutputdevice.Text == "Window Preview")
                {

                    ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = true;
                    ctxtFilename.IsReadOnly = false;
                    nspnTotcopies.Text = "1";
                }
                else if (ccboOutputdevice.Text == "File")
                {
                    ctxtFilename.IsEnabled = true;
                    ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = false;
                }

        }

        /// <summary>
        /// Shared by the redUds and redRange radios, and tells them apart by control name, only in
        /// partial mode. UDS clears the names and codes, enables the code box and disables Select.
        /// Range clears the codes, disables the code box and enables Select.
        /// </summary>
        private void redUds_Checked(object sender, RoutedEventArgs e)
        {
            Control cControl = (Control)sender;
            try
            {
                if (nchkentAc == 0 && cControl.Name == "redUds" && redUds.IsChecked == true)
                {
                    this.ctxtNameFrom.Text = this.ctxtNameTo.Text = this.ctxtUdsSel.Text = string.Empty;
                    ctxtUdsSel.IsEnabled = true;
                    navCrud.EnableButton(ButtonType.Select, false);
                }
                else
                    if (nchkentAc == 0 && cControl.Name == "redRange" && redRange.IsChecked == true)
                    {
                        this.ctxtUdsSel.Text = string.Empty;
                        ctxtUdsSel.IsEnabled = false;
                        navCrud.EnableButton(ButtonType.Select, true);
                    }
            }
            catch (Exception e1)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A purple border marks the radio button that has focus.
        /// </summary>
        private void redAlpha_GotFocus(object sender, RoutedEventArgs eE1)
        {
            Control cControl = (Control)sender;
            if (cControl is RadioButton)
                cControl.BorderBrush = new SolidColorBrush(Colors.Purple);
        }

        private void redAlpha_LostFocus(object sender, RoutedEventArgs e)
        {
            Control cControl = (Control)sender;
            if (cControl is RadioButton)
                cControl.BorderBrush = new SolidColorBrush(Colors.Transparent);
        }


        /// <summary>
        /// Repeats the output-device rules when the print window gets focus. The one difference is
        /// that both previews disable the file name box here instead of leaving it writable.
        /// </summary>
        private void PrintWindow_GotFocus(object sender, RoutedEventArgs e)
        {
            if (ccboOutputdevice.Text == "Printer")
            {
                ctxtFilename.IsEnabled = nspnTotcopies.IsReadOnly = false;
                ctxtFilename.IsReadOnly = true;
            }
            else
                if (ccboOutputdevice.Text == "Dos Preview" || ccboOutputdevice.Text == "Window Preview")
                {
                    nspnTotcopies.IsReadOnly = ctxtFilename.IsReadOnly = true;
                    ctxtFilename.IsEnabled = false;
                    nspnTotcopies.Text = "1";
                }
                else if (ccboOutputdevice.Text == "File")
                {
                    ctxtFilename.IsEnabled = true;
                    ctxtFilename.IsReadOnly = nspnTotcopies.IsReadOnly = false;
                }

        }

        /// <summary>
        /// Once instruments have loaded, the selected instrument decides whether the dependent
        /// fields start enabled. With no selection, nothing changes.
        /// </summary>
        private void ccboInstrument_Loaded(object sender, RoutedEventArgs e)
        {
            int nIndex = 0;
            if (listInstru.Count != 0)
            {
                GetInstrument instrument = (GetInstrument)this.ccboInstrument.SelectedItemValue;
                if (instrument != null)
                    if (Enum.IsDefined(typeof(DerivativeInstrument), instrument.INSTRUMENT))
                    {
                        ControlsEnableDisbale(true);
                        nIndex = 0;
                    }
                    else
                    {
                        ControlsEnableDisbale(false);
                        nIndex = -1;
                    }
            }
        }
        #endregion
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Derivatives Market";
        }
        /// <summary>
        /// Controls focus first goes to when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return ctxtFOUnderlying; } }

        #endregion
        #region Desctuctor

        /// <summary>
        /// Detaches event handlers, aborts both service clients, and drops the references to lists,
        /// windows and controls so they can be collected. Every control field is null afterwards,
        /// so the instance can't be used again.
        /// </summary>
        public void Dispose()
        {
            if (browsebox != null)
            {
                browsebox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
            }
            browsebox = null;
            ccboInstrument.KeyDown -= new KeyEventHandler(ccboInstrument_KeyDown);
            ccboInstrument.Loaded -= new RoutedEventHandler(ccboInstrument_Loaded);
            ccboInstrument.PopupOpened -= new RoutedEventHandler(ccboInstrument_PopupOpened);
            ccboInstrument.SelectedIndexChanged -= new RoutedEventHandler(ccboInstrument_SelectedIndexChanged);

            ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);

            ccboUnitOfMeasure.ItemsSource = ccboUnitOfTrading.ItemsSource = null;
            chkEntAcc.Loaded -= new RoutedEventHandler(chkEntAcc_Loaded);
            UDSSelect.RadioButtonChecked -= new EventHandler(UDSSelect_RadioButtonChecked);
            UDSSelect.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UDSSelect_SearchDone);
            UDSSelect.Closed -= new EventHandler(UDSSelect_Closed);

            redAlpha.GotFocus -= new RoutedEventHandler(redAlpha_GotFocus);
            redAlpha.LostFocus -= new RoutedEventHandler(redAlpha_LostFocus);

            redCodewise.LostFocus -= new RoutedEventHandler(redAlpha_GotFocus);
            redCodewise.GotFocus -= new RoutedEventHandler(redAlpha_LostFocus);
            redRange.Checked -= new RoutedEventHandler(redUds_Checked);
            redRange.GotFocus -= new RoutedEventHandler(redAlpha_GotFocus);
            redRange.LostFocus -= new RoutedEventHandler(redAlpha_LostFocus);
            redUds.Checked -= new RoutedEventHandler(redUds_Checked);
            redUds.GotFocus -= new RoutedEventHandler(redAlpha_GotFocus);
            redUds.LostFocus -= new RoutedEventHandler(redAlpha_LostFocus);
            ctxtNameTo.LostFocus -= new RoutedEventHandler(ctxtNameTo_LostFocus);
            frmsearch.Closed -= new EventHandler(frmSearch_Closed);
            frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
            frmsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);

            grVwCashCompany.ShowingEditor -= new ShowingEditorEventHandler(grVwCashCompany_ShowingEditor);
            gcDerivativeCompany.ItemsSource = null;
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);

            PrintWindow.GotFocus -= new RoutedEventHandler(PrintWindow_GotFocus);
            PrintWindow.Loaded -= new RoutedEventHandler(PrintWindow_Loaded);
            PrintWindow.Opened -= new EventHandler(PrintWindow_Opened);


            gcDerivativeCompany.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ctxtFOUnderlying_PreviewLostKeyboardFocus);
            excelbox = null;
            UDSSelect = null;
            ln_RecNo = null;
            strFileName = null;
            // Aborting closes the client even if a call is still pending, before its completion
            // handlers are detached.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetBrowseExchangeDetailsCompleted -= new EventHandler<GetBrowseExchangeDetailsCompletedEventArgs>(mClient_GetBrowseExchangeDetailsCompleted);
                mClient.GetBrowseExchangeDetailsCompleted -= new EventHandler<GetBrowseExchangeDetailsCompletedEventArgs>(mClient_GetBrowseExchangeDetailsCompleted1);
                mClient.getDerivativeSearchCompleted -= new EventHandler<getDerivativeSearchCompletedEventArgs>(mClient_getDerivativeSearchCompleted);
                mClient.getExchangeSecurityCodeCompleted -= new EventHandler<getExchangeSecurityCodeCompletedEventArgs>(mClient_getExchangeSecurityCodeCompleted);
                mClient.getInstrumentCompleted -= new EventHandler<getInstrumentCompletedEventArgs>(mClient_getInstrumentCompleted);
                mClient.SearchDerivativeMarketCompleted -= new EventHandler<SearchDerivativeMarketCompletedEventArgs>(mClient_SearchDerivativeMarketCompleted);

            }
            mClient = null;
            if (mobject != null)
            {
                mobject.Abort();
                mobject.getDerivativeDosFileCompleted -= new EventHandler<ReportDataProxy.getDerivativeDosFileCompletedEventArgs>(mobject_getDerivativeDosFileCompleted);
                mobject.GetDerivativeMarketLoadCompleted -= new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mobject_GetDerivativeMarketLoadCompleted);
                mobject.GetDerivativeMarketLoadCompleted -= new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mClient_GetDerivativeMarketLoadCompleted1);
                mobject.GetDerivativeMarketLoadCompleted -= new EventHandler<GetDerivativeMarketLoadCompletedEventArgs>(mClient_GetDerivativeMarketLoadCompleted11);
            }
            mobject = null;
            listInstru = null;
            _listExchanges = null;
            string tcUserType = string.Empty, cUserType = string.Empty;
            UDSSelect = null;
            listInstru = null;
            listderiv = null;
            listAdd = list = null;
            _listExchanges = null;
            _listCompulsoryDemat = null;
            frmsearch = null;

            this.strFileName = tcUserType = cUserType = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.Content = null;
            this.DataContext = null;

            LayoutRoot = null;
            crud = null;
            myPager = null;
            ctxtFOUnderlying = null;
            ctxtShortScrip = null;
            ctxtSearchCode = null;
            ctxtExchangeToken = null;
            ctxtClearingCode = null;
            ctxtContractMultiplier = null;
            ccboInstrument = null;
            ctxtBaseUnit = null;
            ccboUnitOfMeasure = null;
            ccboUnitOfTrading = null;
            ctxtTradeableLot = null;
            ctxtCode = null;
            ctxtNumeratorGene = null;
            ctxtNumPrice = null;
            ctxtDenominatorGene = null;
            ctxtDenoPrice = null;
            spnContractPeriod = null;
            chkExcludeStt = null;
            dtContractExp = null;
            ccboCompulsoryDemat = null;
            ctxtCashSearchCode = null;
            chkT2TScrip = null;
            chkRMSFee = null;
            chkAgriScrip = null;
            chkPhysical = null;
            cbNOWCommodityGroup = null;
            ctxtBloomBerg = null;
            ctxtCusip = null;
            ctxtSeedol = null;
            ctxtReuters = null;
            gcDerivativeCompany = null;
            grVwCashCompany = null;
            colExchange = null;
            colCode = null;
            colSymbol = null;
            colSr = null;
            colFO = null;
            colSegment = null;
            colCodeType = null;
            colOperation = null;
            PrintWindow = null;
            biPrintPropertiesView = null;
            layoutItem1 = null;
            ccboOutputdevice = null;
            layoutItem2 = null;
            ctxtFilename = null;
            layoutItem3 = null;
            nspnTotcopies = null;
            layoutItem4 = null;
            layoutItem5 = null;
            redAlpha = null;
            redCodewise = null;
            chkEntAcc = null;
            layoutItem9 = null;
            chkAlphaSel = null;
            layoutItem10 = null;
            ctxtAlphaSelFrom = null;
            layoutItem11 = null;
            ctxtAlphaSelTo = null;
            layUnderlyingSelection = null;
            layoutItem12 = null;
            layoutItem13 = null;
            redRange = null;
            layoutItem14 = null;
            redUds = null;
            layoutItem18 = null;
            ctxtUdsSel = null;
            UdsSearchBtn = null;
            layoutItem15 = null;
            ctxtNameFrom = null;
            layoutItem16 = null;
            ctxtNameTo = null;
            layoutItem17 = null;
            navCrud = null;
        }
        #endregion
    }
}
