/*
 * Drives an offline order entry screen: a grid of client and scrip trade rows, header fields
 * (dates, fluctuation band, batch number, exchange/book type, option flags), and a second tab
 * listing beneficiary holdings that can be checked and copied into the main grid. Construction
 * sets defaults, wires the two toolbars and the search window, and asks the DayToDay service for
 * setup parameters, whose reply may also restore saved settings. Leaving the transaction date
 * loads settlements into the exchange/book combo. Refresh validates the header against the setup
 * parameter dates, loads rows, and only then enables Save, Import and Export. Service clients are
 * held in shared fields that each request replaces, completion handlers detach themselves, and the
 * `Flagserach` field tells the shared search window and its handlers whether client or scrip data
 * is in play.
 */
using AppControls;
using Model;
using TalteTra;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Documents;
using System.Collections.Generic;
using DevExpress.Xpf.Bars;
using Microsoft.Win32;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using Model;
using FenraTo;
using FenraTo.LDErrorWriter;
using System.IO;

namespace FenraTo.DayToDay
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class OfflineOrderEntry : AppControls.BaseControl, IBaseControl
    {
        #region Members
        /// <summary>
        /// DayToDay service client shared by every request to that service (setup parameters,
        /// market rate, refresh, save, beneficiary holdings, closing market). Each request assigns
        /// a new client here, and each completion handler unsubscribes from whatever client this
        /// field holds at that moment.
        /// </summary>
        DayToDayProxy.DayToDayServiceClient day = null;
        /// <summary>
        /// Settlement-master client, created in CallSettlementDetails when the transaction date
        /// loses focus.
        /// </summary>
        MainReportProxy.MainReportsServiceClient loMainWebSrv = null;
        /// <summary>
        /// Master service client for client lookups, created by the search radio handler and by a
        /// client-code cell edit; mClient_GetMainClientCompleted detaches from it.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// One search window reused for both client search (Flagserach 1) and scrip search
        /// (Flagserach 2); its columns are rebuilt each time it opens.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        AppControls.SearchBox mSearchBox = null;
        Uploader objUploader = null;
        /// <summary>
        /// Set to true before a settlement lookup; when true, the settlement reply restores only
        /// the saved dates rather than every saved setting.
        /// </summary>
        bool islostfocus = false;
        /// <summary>
        /// Setup parameter rows from the first service reply; Validate reads the date ranges of
        /// element 0, so Refresh depends on this list being filled first.
        /// </summary>
        List<GetSetupParameters> _SetupParameter = new List<GetSetupParameters>();
        /// <summary>
        /// Last client list returned by GetMainClient, shown in the search window or used to fill
        /// the focused grid row.
        /// </summary>
        List<getClientlisttable> _MainClientDeatails = new List<getClientlisttable>();
        /// <summary>
        /// Last scrip list returned by getCompanyDetails, used the same way as the client list.
        /// </summary>
        List<MarketRateSC> _Marketrt = new List<MarketRateSC>();
        /// <summary>
        /// Backing list of the main grid: replaced by each Refresh reply, appended to by Import and
        /// ImportBen, and rebound to the grid after each change.
        /// </summary>
        List<ModOfflineOrderEntryGrid> _CashEquilItemSource = new List<ModOfflineOrderEntryGrid>();
        /// <summary>
        /// Header values read from the controls by AssignValues; Save sends it, and the beneficiary
        /// and closing-market requests read its exchange, book type, settlement and transaction
        /// date.
        /// </summary>
        ModOfflineOrderEntry objOffline = new ModOfflineOrderEntry();
        //Search Flag
        int Flagserach = 0;

        #endregion
        #region Constructor
        /// <summary>
        /// Builds the controls and then runs PageLoad, which depends on the named controls that
        /// InitializeComponent creates.
        /// </summary>
        public OfflineOrderEntry()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            // Runs only after InitializeComponent, because PageLoad touches grid, toolbar and
            // editor controls directly.
            PageLoad();
        }
        #endregion
        #region PageLoad

        /// <summary>
        /// Page load
        /// </summary>
        private void PageLoad()
        {
            // Fills the option list before any saved settings arrive, so a restored CheckOption
            // value can match its captions.
            bindCheckbox();
            ShortCutBind();
            // SetDetails makes the transaction group visible before crud runs, so crud selects
            // navCrud as the current action control.
            SetDetails();
            crud();
            RegisteredSearchEvents();
            // Starts the asynchronous setup parameter request last; its reply can overwrite the
            // defaults just set by SetDetails with saved settings.
            GetSetupParameters();
            navCrud.ShowSettings = true;
            navCrud1.ShowSettings = true;
            // Only Refresh is enabled at start; day_RefreshOfflineDataCompleted later disables
            // Refresh and enables Save, Import and Export.
            ButtonVisiblity(true, false, false, false, false);
        } 
        #endregion
        #region Function
        #region Fluctuation Method
        /// <summary>
        /// Warns when the traded rate lies outside a band of market ± fluctuation percent. For
        /// example, market 200 and fluctuation 10 give a band of 180 to 220, so rate 175 shows the
        /// "Less" message and 230 shows the "Higher" message. A rate of 0 or a zero bound skips the
        /// check. With vCalledFrom "Grid" the Price editor is reopened; otherwise focus returns to
        /// the fluctuation box.
        /// </summary>
        public void fluctuationrate(double market, double rate, string vCalledFrom)
        {
            try
            {
                double toprange = 0;
                double bottomrange = 0;

                // A null EditValue converts to 0, which makes both bounds equal to the market
                // rate; text that is not numeric throws and is only logged by the catch below.
                bottomrange = market - ((market * (Convert.ToDouble(txtFluctuation.EditValue) / 100)));
                toprange = market + ((market * (Convert.ToDouble(txtFluctuation.EditValue) / 100)));


                if (rate < bottomrange && bottomrange != 0 && rate != 0)
                {
                    AppControls.MessageHelper.Show("Market rate is Less than traded price", "Offline Order Entry");
                    // Focus changes go through Dispatcher.BeginInvoke so they run after the
                    // message box and the current grid event have finished.
                    if (vCalledFrom == "Grid")
                        Dispatcher.BeginInvoke(new Action(() => tblCashEquil.ShowEditor("Price")));
                    else
                        Dispatcher.BeginInvoke(new Action(() => txtFluctuation.Focus()));
                }
                else if (rate > toprange && toprange != 0 && rate != 0)
                {
                    AppControls.MessageHelper.Show("Market rate is Higher than traded price", "Offline Order Entry");
                    if (vCalledFrom == "Grid")
                        Dispatcher.BeginInvoke(new Action(() => tblCashEquil.ShowEditor("Price")));
                    else
                        Dispatcher.BeginInvoke(new Action(() => txtFluctuation.Focus()));
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion  
        #region Crud
        /// <summary>
        /// For Crud Actions
        /// </summary>
        private void crud()
        {
            // Chooses the toolbar that receives shortcut actions by checking which layout group is
            // showing. At load this is the transaction group, so navCrud is chosen.
            if (lygTransaction.Visibility == Visibility.Visible)
            {
                _CurrActionControl = null;
                _CurrActionControl = this.navCrud;
            }
            else
            {
                _CurrActionControl = null;
                _CurrActionControl = this.navCrud1;
            }
            // navCrud belongs to the transaction tab. Each callback returns true whatever the
            // action does, so the toolbar never sees a failure.
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            navCrud.SaveFunc = () =>
            {
                Save();
                return true;
            };
            navCrud.SettingsFunc = () =>
            {
                SaveSetting();
                return true;
            };
            navCrud.RefreshFunc = () =>
            {
                Refresh();
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                Excel();
                return true;
            };
            navCrud.ImportFunc = () =>
            {
                Import();
                return true;
            };
            // navCrud1 belongs to the beneficiary tab. Its Import copies the checked holdings into
            // the main grid, and Info and Settings use the same methods as navCrud.
            navCrud1.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            navCrud1.ImportFunc = () =>
            {
                ImportBen();
                return true;
            };
            navCrud1.RefreshFunc = () =>
            {
                RefreshBen();
                return true;
            };
            navCrud1.SettingsFunc = () =>
            {
                SaveSetting();
                return true;
            };
        } 
        #endregion
        #region Save Setting
        /// <summary>
        /// Saves the current settings under the key "DayToDay81" on Yes and deletes them on No; any
        /// other answer does nothing. Returns false on every path.
        /// </summary>
        private bool SaveSetting()
        {
            ErrorWindow.Result mst = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.OkNotUse);
            if (mst == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                IDictionary<string, string> oDic = new Dictionary<string, string>();

                // These keys must match the ones Assignsetting and setDefDate read back, or a
                // restored setting is lost.
                oDic.Add("chkMktRate", Helper.ChktoString(chkMktRate));
                oDic.Add("txtTradedPrice", txtTradedPrice.Text);
                oDic.Add("txtFluctuation", txtFluctuation.Text);
                oDic.Add("CheckOption", CheckOption.Text);
                // Packs four dates as "transaction|previous|financial|POA"; setDefDate relies on
                // this position order.
                oDic.Add("DateSetting", string.Format("{0}|{1}|{2}|{3}", Helper.DateFormat(dtTransactionDate), Helper.DateFormat(dtPreviousTxndate), Helper.DateFormat(dtFinancialDate), Helper.DateFormat(dtPoadate)));
                byte[] loSerializedData = ServerSerialization.Client.Serialize(oDic);
                new CommonAsyncMethods().SaveDefSetting("DayToDay81", loSerializedData);
                IsLoading = false;
            }
            else if (mst == ErrorWindow.Result.No)
                new CommonAsyncMethods().DeleteeDefSetting("DayToDay81");
            return false;
        } 
        #endregion
        #region DefaultSetting
        /// <summary>
        /// Restores only positions 1 to 3 of the packed date string (previous, financial and POA
        /// dates), so the transaction date the user has entered is left alone. A value with fewer
        /// than four parts changes nothing.
        /// </summary>
        private void setDefDate(IDictionary<string, string> loDic)
        {
            string[] values = Helper.getDicVal(loDic, "DateSetting").Split('|');
            if (values.Length >= 4)
            {
                Helper.DateAssign(dtPreviousTxndate, values[1]);
                Helper.DateAssign(dtFinancialDate, values[2]);
                Helper.DateAssign(dtPoadate, values[3]);
            }
        }
        /// <summary>
        /// Applies a saved settings dictionary to the header controls, then enables or locks them
        /// according to the saved DisableCtrl flag.
        /// </summary>
        private void Assignsetting(IDictionary<string, string> loDic)
        {
            setDefDate(loDic);
            Helper.getDicCheckEdit(loDic, "chkMktRate", chkMktRate);
            Helper.getDicTextEdit(loDic, "txtTradedPrice", txtTradedPrice);
            Helper.getDicTextEdit(loDic, "txtFluctuation", txtFluctuation);
            Helper.getDicTextEdit(loDic, "CheckOption", CheckOption);

            // The DisableCtrl value locks or unlocks the screen through BaseControl.DisableCtrl,
            // passing the screen key and three control names.
            bool loDisableCtrl = Convert.ToBoolean(Helper.getDicVal(loDic, "DisableCtrl"));
            AppControls.BaseControl.DisableCtrl(this, loDisableCtrl, "DayToDay81", "dtTransactionDate,cboExchangeBooktype,txtBatchNo");
            // The chained assignment gives these six controls the same enabled state, the opposite
            // of the DisableCtrl flag.
            chkMktRate.IsEnabled =
            txtTradedPrice.IsEnabled =
            txtFluctuation.IsEnabled =
            dtPreviousTxndate.IsEnabled =
            dtFinancialDate.IsEnabled =
            dtPoadate.IsEnabled = !loDisableCtrl;
            // CheckOption is made read-only instead of disabled.
            CheckOption.IsReadOnly = loDisableCtrl;
        } 
        #endregion
        /// <summary>
        /// Imports Beneficiary data on grid onto grid.
        /// </summary>
        private void ImportBen()
        {
            // Copies every checked beneficiary row into the main grid list and switches back to
            // the transaction tab. The same row objects are appended, so importing twice adds the
            // same rows again. If the beneficiary grid has no list, the Where call throws and the
            // error is only logged.
            try
            {
                List<ModOfflineOrderEntryGrid> lstClint = new List<ModOfflineOrderEntryGrid>();
                lstClint = (grdBeneficiary.ItemsSource as List<ModOfflineOrderEntryGrid>).Where(x => x.Check == true).ToList();
                _CashEquilItemSource.AddRange(lstClint);
                // The grid is set to null first, because assigning the same List instance again
                // would not count as a change and the new rows would not appear.
                grdCashEquil.ItemsSource = null;
                grdCashEquil.ItemsSource = _CashEquilItemSource;
                Tab1();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        private void RefreshBen()
        {

        }
        #region GetSetupParameter
        /// <summary>
        /// Get the From and to Date form the SetupParameter.
        /// </summary>
        private void GetSetupParameters()
        {
            try
            {
                // Creates a new client, subscribes the completion handler, and then starts the
                // call. The completion handler clears IsLoading and unsubscribes.
                day = ServiceFactory.CreateDayToDayClient();
                day.getSetupParameterCompleted += new EventHandler<DayToDayProxy.getSetupParameterCompletedEventArgs>(day_getSetupParameterCompleted);
                day.getSetupParameterAsync("brDayToDay81");
                IsLoading = true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        } 
        #endregion
        #region Search
        /// <summary>
        /// RegisteringSearch window shows 
        /// </summary>
        private void RegisteredSearchEvents()
        {

            // Registered once at load. search_Closed removes SearchDone and adds it back, so one
            // subscription stays attached across openings.
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        } 
        #endregion
        #region ButtonVisiblity
        /// <summary>
        /// Enables or disables the navCrud buttons in the order Refresh, Save, Import, Export.
        /// </summary>
        private void ButtonVisiblity(bool Refresh, bool save, bool import, bool export, bool browse)
        {
            navCrud.EnableButton(AppControls.ButtonType.Refresh, Refresh);
            navCrud.EnableButton(AppControls.ButtonType.Save, save);
            navCrud.EnableButton(AppControls.ButtonType.Import, import);
            navCrud.EnableButton(AppControls.ButtonType.Export_Excel, export);
        } 
        #endregion
        #region AssignValues
        /// <summary>
        /// Copies the header controls into objOffline. Each option flag is 1 when CheckOption's
        /// text contains the matching caption from bindCheckbox, and 0 otherwise. A conversion
        /// failure stops the remaining assignments: fields set before it keep their new values and
        /// later ones keep their old values. The error is only logged.
        /// </summary>
        private void AssignValues()//Sending The Values To service from Property
        {
            try
            {
                objOffline.Fluctuation = Convert.ToDouble(txtFluctuation.Text);
                objOffline.FinancialDate = Convert.ToDateTime(dtFinancialDate.EditValue);
                objOffline.POADate = Convert.ToDateTime(dtPoadate.EditValue);
                objOffline.TransactionDate = Convert.ToDateTime(dtTransactionDate.EditValue);
                objOffline.TransactionDate = Convert.ToDateTime(dtTransactionDate.EditValue);
                objOffline.IgnoreSpanMargin = CheckOption.Text.Contains("Ignore Span Margin") == true ? 1 : 0;
                objOffline.IgnoreFirmNumber = CheckOption.Text.Contains("Ignore Firmnumber") == true ? 1 : 0;
                objOffline.IncludeMarginStock = CheckOption.Text.Contains("Include Margin Stock") == true ? 1 : 0;
                objOffline.ExportFile = CheckOption.Text.Contains("ODIN Export File") == true ? 1 : 0;
                objOffline.TriggerPrice = CheckOption.Text.Contains("Trigger Price") == true ? 1 : 0;
                // When no settlement is selected, the exchange, settlement and book type fields
                // keep their previous values.
                getSettlementMaster GrpID = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                if (GrpID != null)
                {
                    objOffline.Exchcode = GrpID.EXCHCODE;
                    objOffline.Settlement = GrpID.VALLAN;
                    objOffline.BookType = GrpID.GROUPCODE;
                    string str = string.Concat(GrpID.EXCHCODE, ",", GrpID.GROUPCODE, ",", GrpID.VALLAN);
                }
                // Batch number and traded price are read as whole numbers; text such as "12.5"
                // throws FormatException here.
                objOffline.BatchNumber = Convert.ToInt32(txtBatchNo.Text);
                objOffline.tradedPrice = Convert.ToInt32(txtTradedPrice.Text);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        } 
        #endregion
        #region SetDetails()
        private void SetDetails()//SetDetails
        {
            // Default dates: today for transaction, previous and POA, and two days ahead for the
            // financial date.
            dtTransactionDate.DateTime = System.DateTime.Now;
            dtPreviousTxndate.DateTime = System.DateTime.Now;
            dtFinancialDate.DateTime = System.DateTime.Now.AddDays(2);
            dtPoadate.DateTime = System.DateTime.Now;
            chkMktRate.IsChecked = true;
            txtFluctuation.Text = "10.00";
            txtTradedPrice.Text = "0";
            // Focus is deferred so it is applied after the control has finished loading.
            Dispatcher.BeginInvoke(new Action(() => dtTransactionDate.Focus()));
            lygTransaction.Visibility = Visibility.Visible;
            lygBeneficiary.Visibility = Visibility.Collapsed;
        }
        #endregion
        /// <summary>
        /// Used For MarketRate Value
        /// </summary>
        private void MarketRate(string cScripCode, string criteria)
        {
            try
            {
                // The first argument is a filter fragment built by the callers (a letter filter or
                // an oowncode match). The second is a tag that day_getCompanyDetailsCompleted
                // reads back from e.UserState: "SearchWindow" fills the search list and "LostF"
                // fills the focused row.
                day = ServiceFactory.CreateDayToDayClient();
                day.getCompanyDetailsCompleted += new EventHandler<DayToDayProxy.getCompanyDetailsCompletedEventArgs>(day_getCompanyDetailsCompleted);
                day.getCompanyDetailsAsync(cScripCode, criteria);
                this.IsLoading = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #region Combobox
        //Gridcombobind
        private void ComboboxBind()
        {
            try
            {
                // Builds two fixed lookups, C/P and B/S, and attaches them to grid columns 5 and 6
                // by position, so reordering the columns in markup moves these editors. Str1
                // serves as both display and value, so each cell stores the letter itself.
                List<tblld> source = new List<tblld>();
                source.Add(new tblld() { Str1 = "C" });
                source.Add(new tblld() { Str1 = "P" });

                ComboBoxEditSettings comboBoxEditSource = new ComboBoxEditSettings();
                comboBoxEditSource.DisplayMember = "Str1";
                comboBoxEditSource.ValueMember = "Str1";
                comboBoxEditSource.ItemsSource = source;
                comboBoxEditSource.AutoComplete = true;
                comboBoxEditSource.ImmediatePopup = true;
                grdCashEquil.Columns[5].EditSettings = comboBoxEditSource;


                List<tblld> option = new List<tblld>();
                option.Add(new tblld() { Str1 = "B" });
                option.Add(new tblld() { Str1 = "S" });

                ComboBoxEditSettings BuySell = new ComboBoxEditSettings();
                BuySell.DisplayMember = "Str1";
                BuySell.ValueMember = "Str1";
                BuySell.ItemsSource = option;
                BuySell.AutoComplete = true;
                BuySell.ImmediatePopup = true;
                grdCashEquil.Columns[6].EditSettings = BuySell;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Refresh
        private void Refresh()//Refresh the Data
        {
            try
            {
                // Loads rows only when Validate passes. The previous transaction date is the only
                // value sent, and day_RefreshOfflineDataCompleted fills the grid.
                if (Validate())
                {

                    day = ServiceFactory.CreateDayToDayClient();
                    IsLoading = true;
                    day.RefreshOfflineDataCompleted += new EventHandler<DayToDayProxy.RefreshOfflineDataCompletedEventArgs>(day_RefreshOfflineDataCompleted);
                    day.RefreshOfflineDataAsync(Convert.ToDateTime(this.dtPreviousTxndate.EditValue));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        } 
        #endregion
        #region Validation
        /// <summary>
        /// Checks are made in order and stop at the first failure, which shows a message and
        /// focuses the field named in the third argument. Non-numeric fluctuation text, or an empty
        /// setup parameter list, throws instead; Refresh catches and logs it, and no request is
        /// sent.
        /// </summary>
        private bool Validate()
        {
            // The fluctuation must be positive only while the market-rate check box is ticked; "0"
            // with the box cleared passes.
            if (Convert.ToDouble(txtFluctuation.Text) <= 0 && chkMktRate.IsChecked == true)
            {
                MessageHelper.Show("Fluctuation cannot be Less than or equal to Zero", "Offline Order Entry", txtFluctuation);
                return false;
            }
            else if (txtBatchNo.Text == string.Empty)
            {
                MessageHelper.Show("Batch Number cannot be Left Empty", "Offline Order Entry", txtBatchNo);
                return false;
            }
            else if (Convert.ToDateTime(dtFinancialDate.EditValue) < _SetupParameter[0].DGlobalStartDate || Convert.ToDateTime(dtFinancialDate.EditValue) > _SetupParameter[0].DGlobalEndDate)
            {
                MessageHelper.Show("Financial Date cannot be less than or Greater than End Date in Setup Parameters", "Offline Order Entry", dtFinancialDate);
                return false;
            }
            else if (Convert.ToDateTime(dtPoadate.EditValue) < _SetupParameter[0]._DLDStartDate || Convert.ToDateTime(dtPoadate.EditValue) > _SetupParameter[0]._DLDEndDate)
            {
                MessageHelper.Show("Setup Date cannot be less than or Greater than End Date in Setup Parameters", "Offline Order Entry", dtPoadate);
                return false;
            }
            else
                return true;
        }
        #endregion
        #region Import
        /// <summary>
        /// Imports the data from a CSV file onto the grid.
        /// </summary>
        private void Import()//Import the Data to DataGrid from the CSV file
        {

            // Appends CSV lines to the grid list. Only lines with exactly nine comma-separated
            // fields are used: code, client name, scrip code, security name, price, OT, BS,
            // quantity, market. Other lines are skipped without notice. Fields are split on every
            // comma, so a quoted value that contains a comma changes the count and its line is
            // skipped.
            StreamReader reader = null;
            Stream stream = null;
            try
            {
                OpenFileDialog openFileDialog = new OpenFileDialog();
                openFileDialog.Multiselect = false;
                openFileDialog.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*";
                if (openFileDialog.ShowDialog() == true)
                {
                    stream = openFileDialog.OpenFile();
                    // The second argument turns off byte-order-mark detection, so the file is read
                    // with the reader's default UTF-8 encoding.
                    reader = new StreamReader(stream, false);
                    string Alltext = reader.ReadLine();
                    List<ModOfflineOrderEntryGrid> objclientdataGriditem = new List<ModOfflineOrderEntryGrid>();
                    while (Alltext != null)
                    {
                        string[] objAccRow = Alltext.Split(',');

                        // For example "A1,Name,S1,Sec,100,C,B,10,100" gives Price 100, OT "C", BS
                        // "B", Quantity 10 and Market 100. A non-integer price, quantity or market
                        // such as "100.5" throws. That abandons the rest of the file, leaves the
                        // lines already appended in the list without rebinding the grid, and shows
                        // "Invalid file".
                        if (objAccRow.Length == 9)
                        {
                            _CashEquilItemSource.Add(new ModOfflineOrderEntryGrid()
                            {
                                clientCode = Convert.ToString(objAccRow[0]),
                                clientName = Convert.ToString(objAccRow[1]),
                                ScriptCode = Convert.ToString(objAccRow[2]),
                                SecurityName = Convert.ToString(objAccRow[3]),
                                Price = Convert.ToInt32(objAccRow[4]),
                                OT = Convert.ToString(objAccRow[5]),
                                BS = Convert.ToString(objAccRow[6]),
                                Quantity = Convert.ToInt32(objAccRow[7]),
                                Market = Convert.ToInt32(objAccRow[8])



                            });
                        }
                        Alltext = reader.ReadLine();
                    }
                    // Rebinding through null makes the grid show the rows appended to the same
                    // list instance.
                    grdCashEquil.ItemsSource = null;
                    grdCashEquil.ItemsSource = _CashEquilItemSource;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("Invalid file !!", "Bad File");
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
            finally
            {
                stream = null;
                reader = null;
            }
        }
        #endregion
        #region Export
        /// <summary>
        /// Exports the main grid to Excel. AssignValues runs first, so the header line shows the
        /// dates currently in the controls. Does nothing when the grid has no list.
        /// </summary>
        private void Excel()//For Exporting the grid to excel
        {
            try
            {
                AssignValues();
                if (grdCashEquil.ItemsSource != null)
                {
                    Cursor = Cursors.Wait;


                    // Export
                    GridControl grdDrid1 = grdCashEquil;
                    // The '|' characters separate the header lines that ExportDataGrid writes
                    // above the data.
                    string FilterCriteria1 = "Offline Transaction Entry For Financial Year : " + CurrentCompany.FinancialYear + "|" + "Dates : " + objOffline.TransactionDate.ToString() + " Financial Date : " + objOffline.FinancialDate.ToString() + "|";
                    // Merge columns and their colours are paired by position: clientName with the
                    // first Cyan and SecurityName with the second.
                    string strMergeColumn = "clientName|SecurityName";
                    string strmergecolor = "Cyan|Cyan";

                    string Status = ExportToExcel.ExportDataGrid(grdDrid1, "ModOfflineSecurity", "ModOfflineSecurity", FilterCriteria1, CurrentCompany.Telnofen, strMergeColumn, strmergecolor, AppResources.XLVersion);

                    // A non-blank status string from the export is shown to the user.
                    if (!string.IsNullOrWhiteSpace(Status))
                    {
                        MessageHelper.Show(Status, "Excel");
                    }
                    Cursor = Cursors.Arrow;
                }
                else
                    return;

            }
            catch (Exception ex)
            {
                // Restores the cursor on failure too, since the success path resets it only after
                // the export returns.
                Cursor = Cursors.Arrow;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Save
        /// <summary>
        /// After confirmation, sends objOffline and the grid rows to the service. Save does not
        /// call AssignValues, so it sends the header as last read by Refresh or Excel.
        /// </summary>
        private void Save()//For Saving the data to Table
        {
            try
            {
                ErrorWindow.Result msgRslt = MessageHelper.Show("Would you like to Save?", "Offline Order Entry", MsgBoxBtnType.YesNo);

                if (msgRslt == ErrorWindow.Result.Yes)
                {
                    List<ModOfflineOrderEntryGrid> item = (List<ModOfflineOrderEntryGrid>)grdCashEquil.ItemsSource;
                    // Drops rows whose client code is exactly "", such as the blank row that
                    // CreateRow appends; a row with a null client code is still sent.
                    item = item.Where(x => x.clientCode != "").ToList();
                    IsLoading = true;
                    day = ServiceFactory.CreateDayToDayClient();
                    day.SaveOfflineEntryCompleted += new EventHandler<DayToDayProxy.SaveOfflineEntryCompletedEventArgs>(day_SaveOfflineEntryCompleted);
                    day.SaveOfflineEntryAsync(objOffline, item);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region InfoClick()
        //Info
        private void InfoClick()
        {
            // Raises the base control's flag that shows the shortcut list filled in ShortCutBind.
            ShowShortcutKeyInfo = true;
        }
        #endregion
        #region ShortcutBind
        //ShortCut
        private void ShortCutBind()
        {
            // Each row gives the action name, its key combination and a description, and Save
            // carries one extra value; FillGrid shows them in the info panel.
            List<tbllds> shortcuts = new List<tbllds>();
            shortcuts.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Record" });
            shortcuts.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            shortcuts.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "OFFLINEORDERENTRY/OFFLINESAUDA" });
            shortcuts.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import" });
            shortcuts.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(shortcuts);
        }
        #endregion
        #region Bind checkbox on CheckOptions
        /// <summary>
        /// Fills the caption in the CheckOption LookUpEdit box.
        /// </summary>
        private void bindCheckbox()
        {
            // These captions are the exact strings AssignValues looks for in CheckOption's text,
            // so changing one here also changes which flag it sets.
            List<FilterCrit> filt = new List<FilterCrit>();
            filt.Add(new FilterCrit
            {
                FilterData = "Ignore Span Margin"
            });
            filt.Add(new FilterCrit
            {
                FilterData = "Ignore Firmnumber"
            });
            filt.Add(new FilterCrit
            {
                FilterData = "Include Margin Stock"
            });
            filt.Add(new FilterCrit
            {
                FilterData = "ODIN Export File"
            });
            filt.Add(new FilterCrit
            {
                FilterData = "Trigger Price"
            });

            this.CheckOption.ItemsSource = filt;
            this.CheckOption.DisplayMember = "FilterData";

            // Preselects the first option; saved settings restored later can replace it.
            this.CheckOption.SelectedIndex = 0;

        }
        #endregion
        #region SettlementDetails
        private void CallSettlementDetails()
        {
            try
            {
                // Set before the call so the reply restores only the saved dates.
                islostfocus = true;
                IsLoading = true;
                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                loMainWebSrv.getSettlementmasterCompleted += new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                // The last argument, "LostFocus", comes back as e.UserState in
                // loMainWebSrv_getSettlementmasterCompleted.
                loMainWebSrv.getSettlementmasterAsync(9, "DayToDay81", "", 0, dtTransactionDate.DateTime, "LostFocus");
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        } 
        #endregion

        #region CreateNewRow
        /// <summary>
        /// Creates new row in the Offline entry grid.
        /// </summary>
        private void CreateRow()
        {
            try
            {
                // Adds a row through the view and fills its blank defaults, with BS set to "B". It
                // then commits the edit, moves to the last row and opens the client code editor
                // after the current event. The null check covers calls made after Dispose.
                if (grdCashEquil != null)
                {
                    tblCashEquil.AddNewRow();
                    // Right after AddNewRow the grid's current item is the new row, so this cast
                    // reaches the row just added.
                    ModOfflineOrderEntryGrid row = (ModOfflineOrderEntryGrid)grdCashEquil.CurrentItem;
                    row.clientCode = string.Empty;
                    row.clientName = string.Empty;
                    row.ScriptCode = string.Empty;
                    row.SecurityName = string.Empty;
                    row.Market = 0;
                    row.BS = "B";
                    row.OT = string.Empty;
                    row.Price = 0;
                    grdCashEquil.View.CommitEditing();
                    tblCashEquil.MoveLastRow();
                    grdCashEquil.RefreshData();
                    Dispatcher.BeginInvoke(new Action(() => tblCashEquil.ShowEditor("clientCode")));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region SearchGridColumnGenerator
        /// <summary>
        /// Customizes the search window in runtime.
        /// </summary>
        private void SearchGridColumnGenerator()
        {
            try
            {
                // Clears old columns and any filter before the new column set is built.
                search.Columns.Clear();
                search.GridControl.FilterString = string.Empty;

                string strColumnHAdrColumnNameAlignType = string.Empty;
                string strVisible = string.Empty;
                string strWidth = string.Empty;
                string strfieldName = string.Empty;
                string strAlignment = string.Empty;
                string strEdit = string.Empty;
                search.Title = "Account Search";

                // Each string is a '|' list where one position describes one column across all six
                // strings. For example, position 2 of the client set is header "Client Name",
                // field FIBSACCT and width 320. Any other Flagserach value leaves every string
                // empty.
                if (Flagserach == 1)//For Cash Equlibrium
                {

                    strColumnHAdrColumnNameAlignType = "Client Code|Client Name|Branch Code|Terminal Code";
                    strfieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                    strVisible = "Y|Y|Y|Y";
                    strWidth = "150|320|100|100";
                    strAlignment = "C|C|C|C";
                    strEdit = "N|N|N|N";
                }
                else if (Flagserach == 2)// For Collateral
                {
                    strColumnHAdrColumnNameAlignType = "Scrip Code|Security Name|Hair Cut|Market Rate";
                    strfieldName = "CSCRIPCODE|CSCRIPNAME|NHAIRCUT|NMARKETRATE";
                    strVisible = "Y|Y|Y|Y";
                    strWidth = "150|350|100|100";
                    strAlignment = "C|C|N2|N2";
                    strEdit = "N|N|N|N";
                }

                mSearchBox = new SearchBox();
                mSearchBox.Generate(strColumnHAdrColumnNameAlignType, strfieldName, strVisible, strWidth, strAlignment, strEdit, search.GridControl, "");

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Beneficiary check all
        /// <summary>
        /// Ticks every beneficiary row, then assigns a new List holding the same rows so the grid
        /// rebinds and shows the new check states. If the grid has no list, ForEach throws and the
        /// error is only logged.
        /// </summary>
        private void ChkCheck_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<ModOfflineOrderEntryGrid> lstItems = new List<ModOfflineOrderEntryGrid>();
                List<ModOfflineOrderEntryGrid> lstNew = new List<ModOfflineOrderEntryGrid>();
                lstItems = grdBeneficiary.ItemsSource as List<ModOfflineOrderEntryGrid>;
                lstItems.ForEach(x => x.Check = true);
                lstNew = new List<ModOfflineOrderEntryGrid>(lstItems);
                grdBeneficiary.ItemsSource = lstNew;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Same as the check-all handler but clears every Check flag.
        /// </summary>
        private void ChkCheck_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<ModOfflineOrderEntryGrid> lstItems = new List<ModOfflineOrderEntryGrid>();
                List<ModOfflineOrderEntryGrid> lstNew = new List<ModOfflineOrderEntryGrid>();
                lstItems = grdBeneficiary.ItemsSource as List<ModOfflineOrderEntryGrid>;
                lstItems.ForEach(x => x.Check = false);
                lstNew = new List<ModOfflineOrderEntryGrid>(lstItems);
                grdBeneficiary.ItemsSource = lstNew;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Tabselect
        private void TabSelection_GotFocus(object sender, RoutedEventArgs e)
        {
            Tab1();
        }
        private void TabSelection1_GotFocus(object sender, RoutedEventArgs e)
        {
            Tab2();
        }
        /// <summary>
        /// Displays Tab1
        /// </summary>
        private void Tab1()
        {
            try
            {
                tabControl.SelectedIndex = 0;
                lygTransaction.Visibility = Visibility.Visible;
                lygBeneficiary.Visibility = Visibility.Collapsed;
                #region CrudTransaction
                if (lygTransaction.Visibility == Visibility.Visible)
                {
                    _CurrActionControl = null;
                    _CurrActionControl = this.navCrud;
                }
                else
                {
                    _CurrActionControl = null;
                    _CurrActionControl = this.navCrud1;
                }
                #endregion
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Displays Tab2
        /// </summary>
        private void Tab2()
        {
            try
            {
                tabControl.SelectedIndex = 1;
                lygTransaction.Visibility = Visibility.Collapsed;
                lygBeneficiary.Visibility = Visibility.Visible;
                _CurrActionControl = null;
                #region GridTransaction
                if (lygTransaction.Visibility == Visibility.Visible)
                {
                    _CurrActionControl = this.navCrud;
                }
                else
                {
                    _CurrActionControl = this.navCrud1;
                }
                #endregion
                string strClientCode = string.Empty;
                DateTime dtTransDate = new DateTime();
                day = ServiceFactory.CreateDayToDayClient();
                day.getBenHoldingCompleted += new EventHandler<DayToDayProxy.getBenHoldingCompletedEventArgs>(day_getBenHoldingCompleted);
                // Uses the exchange code and transaction date last stored by AssignValues, which
                // hold defaults until a Refresh or Excel has run. The client code is empty and the
                // date is default(DateTime).
                day.getBenHoldingAsync(1, objOffline.Exchcode, objOffline.TransactionDate, strClientCode, dtTransDate);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion
        #endregion
        #region Event
        #region Method "ButtonInfo_Click(object sender, RoutedEventArgs e)" for Offline Entry
        /// <summary>
        /// Opens the search window in client mode. The radio handler added here is removed again in
        /// search_Closed.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            Flagserach = 1;
            search.RadioButtonChecked += new System.EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();

        }
        #endregion
        #region Method "ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)" for Collateral
        /// <summary>
        /// Opens the search window in scrip mode. Flagserach is set before the columns are
        /// generated because the column set depends on it.
        /// </summary>
        private void ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            Flagserach = 2;
            search.RadioButtonChecked += new System.EventHandler(search_RadioButtonChecked);
            SearchGridColumnGenerator();
            search.ShowDialog();
        }
        #endregion
        #region Search window EventHandler Method
        /// <summary>
        /// closes search window
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            // Removing SearchDone and then adding it back leaves the single subscription from
            // RegisteredSearchEvents in place. Removing the radio handler stops it from piling up
            // across openings.
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new System.EventHandler(search_RadioButtonChecked);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
        }
        #endregion
        #region Method "pAddRowItem_ItemClick"
        /// <summary>
        /// Add row in Grid
        /// </summary>
        private void pAddRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            CreateRow();
        }
        #endregion
        #region Method "pDeleteRowItem_ItemClick"
        /// <summary>
        /// Deletes row in Grid
        /// </summary>
        private void pDeleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                // After confirmation, deletes the focused row. Row handle 0, the first row, is
                // refused.
                ErrorWindow.Result result = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    if (tblCashEquil.FocusedRowHandle == 0)
                    {
                        MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                        return;
                    }
                    ModOfflineOrderEntryGrid focusedSET = (ModOfflineOrderEntryGrid)grdCashEquil.SelectedItem;
                    tblCashEquil.DeleteRow(tblCashEquil.FocusedRowHandle);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region grdCashEquil_PreviewKeyDown
        /// <summary>
        /// Adds a new row when Tab or Enter is pressed in the last visible column, but only if the
        /// current row has a client code, a scrip code and a non-zero quantity. A row with quantity
        /// 0 gets no new row. The key is not marked handled, so the grid still processes it.
        /// </summary>
        private void grdCashEquil_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (grdCashEquil.ItemsSource == null) return;
            try
            {
                if (grdCashEquil.CurrentColumn.VisibleIndex == tblCashEquil.VisibleColumns.Count - 1 && (e.Key == Key.Tab || e.Key == Key.Enter))
                {
                    ModOfflineOrderEntryGrid row = grdCashEquil.CurrentItem as ModOfflineOrderEntryGrid;
                    if (row == null) return;
                    if (!string.IsNullOrWhiteSpace(row.clientCode) && !string.IsNullOrWhiteSpace(row.ScriptCode) && row.Quantity != 0)
                        CreateRow();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }
        #endregion
        #region Search window event handler
        /// <summary>
        /// On search done method.
        /// </summary>
        private void search_SearchDone(bool completedWork)
        {
            // Only a completed search copies a selection into the grid. In client mode OOWNCODE
            // and FIBSACCT go into the focused row's code and name; in scrip mode CSCRIPCODE and
            // CSCRIPNAME do. In either case the window is then hidden and its data cleared.
            try
            {
                if (completedWork)
                {
                    if (Flagserach == 1)
                    {
                        getClientlisttable obj = search.TableView.DataControl.SelectedItem as getClientlisttable;
                        if (obj != null)
                        {
                            grdCashEquil.SetCellValue(tblCashEquil.FocusedRowHandle, grdCashEquil.Columns["clientCode"], obj.OOWNCODE);
                            grdCashEquil.SetCellValue(tblCashEquil.FocusedRowHandle, grdCashEquil.Columns["clientName"], obj.FIBSACCT);
                            grdCashEquil.CurrentColumn = grdCashEquil.Columns["clientName"];
                        }
                    }
                    else if (Flagserach == 2)
                    {
                        MarketRateSC obj = search.TableView.DataControl.SelectedItem as MarketRateSC;
                        if (obj != null)
                        {
                            grdCashEquil.SetCellValue(tblCashEquil.FocusedRowHandle, grdCashEquil.Columns["ScriptCode"], obj.CSCRIPCODE);
                            grdCashEquil.SetCellValue(tblCashEquil.FocusedRowHandle, grdCashEquil.Columns["SecurityName"], obj.CSCRIPNAME);
                            grdCashEquil.CurrentColumn = grdCashEquil.Columns["SecurityName"];
                        }
                    }
                }

                // These lines run whether or not the search completed, so the window is emptied
                // before the next opening.
                search.Hide();
                search.ItemsSource = null;
                search.DataContext = null;

                completedWork = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Search Window Radio button event handler
        /// <summary>
        /// Search events for radio button.
        /// </summary>
        private void search_RadioButtonChecked(object sender, System.EventArgs e)
        {
            // Turns the caption of the clicked radio button into a filter fragment. "All" gives no
            // filter. "0-9" selects names whose first character's ASCII code is below 65 or above
            // 90, that is, outside uppercase A–Z. Any other caption becomes a prefix match, so "M"
            // gives FIBSACCT like 'M%'. Single quotes in the caption are doubled. "Confirm" sends
            // nothing.
            try
            {
                search.DataContext = null;
                search.ItemsSource = null;
                string strCriteria = string.Empty;
                string ch = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                mClient = ServiceFactory.CreateMasterClient();
                if (Flagserach == 1)
                {
                    if (ch != "Refresh" && ch != "Confirm")
                    {
                        if (ch == "All")
                        {
                            strCriteria = string.Empty;
                        }
                        else if (ch == "0-9")
                            strCriteria = " and (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        else
                            strCriteria = strCriteria + " and FIBSACCT like '" + ch.Replace("'", "''") + "%' and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";

                        mClient.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClient.GetMainClientAsync(strCriteria, "ClientSerch");
                        this.search.GridControl.ShowLoadingPanel = true;
                    }

                    // "Refresh" reloads with an empty filter; strCriteria is still empty at this
                    // point, so the inner "All" test changes nothing.
                    if (ch == "Refresh")
                    {
                        if (ch == "All")
                            strCriteria = string.Empty;

                        mClient.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClient.GetMainClientAsync(strCriteria, "ClientSerch");
                        this.search.GridControl.ShowLoadingPanel = true;
                    }
                }
                else if (Flagserach == 2)
                {
                    // Scrip mode builds the same letter filters without the Fibstype condition and
                    // sends them through MarketRate with the tag "SearchWindow".
                    if (ch != "Refresh" && ch != "Confirm")
                    {
                        if (ch == "All")
                        {
                            strCriteria = string.Empty;
                        }
                        else if (ch == "0-9")
                            strCriteria = " And (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) ";
                        else
                            strCriteria = strCriteria + "And FIBSACCT like '" + ch.Replace("'", "''") + "%' ";

                        MarketRate(strCriteria, "SearchWindow");
                        this.search.GridControl.ShowLoadingPanel = true;
                    }

                    if (ch == "Refresh")
                    {
                        if (ch == "All")
                            strCriteria = string.Empty;

                        MarketRate(strCriteria, "SearchWindow");
                        this.search.GridControl.ShowLoadingPanel = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Reacts to edits in the main grid by column name. A scrip code starts a name lookup and a
        /// closing market lookup. A client code starts a client lookup. A zero quantity only warns
        /// and keeps the value. A non-zero market value runs the fluctuation check against Price.
        /// </summary>
        private void tblCashEquil_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                double Market = 0;
                double Rate = 0;
                ModOfflineOrderEntryGrid row = e.Row as ModOfflineOrderEntryGrid;

                if (e.Column == null)
                    return;

                // Sends two requests. MarketRate with tag "LostF" fills the scrip name. The
                // closing-market request uses objOffline's exchange, book type and settlement.
                if (e.Column.Name == "gcScripCode" && !string.IsNullOrWhiteSpace(row.ScriptCode))
                {
                    string strCriteria = " And oowncode='" + row.ScriptCode.Trim().Replace("'", "''") + "' ";
                    MarketRate(strCriteria, "LostF");


                    this.IsLoading = true;
                    day = ServiceFactory.CreateDayToDayClient();
                    // This handler writes to whichever row has focus when the reply arrives. On
                    // success it stores the result as the Market value; otherwise it clears the
                    // scrip code and name.
                    day.getExchnageAndClosingMarketCompleted += (src, e2) =>
                    {
                        this.IsLoading = false;
                        if (DeCompressor.ErrorHandle(e2.Error))//For Handing Any Error
                        {
                            grdCashEquil.SetCellValue(tblCashEquil.FocusedRowHandle, grdCashEquil.Columns["Market"], Convert.ToDouble(e2.Result.ToString()));
                        }
                        else
                        {
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["ScriptCode"], string.Empty);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["SecurityName"], string.Empty);
                        }
                    };
                    day.getExchnageAndClosingMarketAsync(objOffline.Exchcode, objOffline.BookType, objOffline.Settlement, row.ScriptCode);
                }
                if (e.Column.Name == "gcClientCode" && !string.IsNullOrWhiteSpace(row.clientCode))
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                    // Quotes are doubled in the trimmed code. The tag "ClientLost" makes the reply
                    // fill the focused row rather than the search window.
                    mClient.GetMainClientAsync(" and oowncode='" + row.clientCode.Trim().Replace("'", "''") + "' ", "ClientLost");
                    IsLoading = true;
                }
                if (e.Column.Name == "gcQuantity")
                {
                    if (row.Quantity == 0)
                    {
                        MessageHelper.Show("Quantity Should Not be Zero", Title, grdCashEquil);
                    }
                }
                // For example, Market 500, Price 560 and fluctuation 10 give an upper bound of
                // 550, so the "Higher" message appears and the Price editor reopens.
                if (e.Column.Name == "gcMarket" && row.Market != 0)
                {
                    Market = Convert.ToDouble(grdCashEquil.GetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["Market"]));
                    Rate = Convert.ToDouble(grdCashEquil.GetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["Price"]));
                    fluctuationrate(Market, Rate, "Grid");
                }
            }
            catch (Exception ex)
            {
                // Clears the busy state in case a lookup had already set it before the failure.
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        private void cboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Reloads settlements when the combo has no list, or when no loaded row has OP_DATE equal
        /// to the chosen date with GROUPCODE NM, NN or RN. A list that is present but empty
        /// triggers no reload.
        /// </summary>
        private void dtTransactionDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboExchangeBooktype.ItemsSource != null)
                {
                    List<getSettlementMaster> lstr = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                    if (lstr.Count > 0)
                    {
                        int checking = lstr.Where(p => p.OP_DATE.Equals(dtTransactionDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        if (checking == 0)
                            CallSettlementDetails();
                    }
                }
                else
                    CallSettlementDetails();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #region CheckOptionKeyDown
        /// <summary>
        /// Space opens or closes the CheckOption popup.
        /// </summary>
        private void CheckOption_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (this.CheckOption.IsPopupOpen)
                {
                    this.CheckOption.ClosePopup();
                }
                else
                {
                    this.CheckOption.ShowPopup();
                }
            }
        }
        #endregion

        #endregion
        #region Service CallBack
        #region Service Call for getBenHoldingCompleted
        /// <summary>
        /// Binds the returned holdings to the beneficiary grid; when the reply fails to pass, the
        /// previous list stays.
        /// </summary>
        private void day_getBenHoldingCompleted(object sender, DayToDayProxy.getBenHoldingCompletedEventArgs e)
        {
            IsLoading = false;
            day.getBenHoldingCompleted -= new EventHandler<DayToDayProxy.getBenHoldingCompletedEventArgs>(day_getBenHoldingCompleted);
            try
            {
                List<ModOfflineOrderEntryGrid> str = new List<ModOfflineOrderEntryGrid>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out str))
                {
                    grdBeneficiary.ItemsSource = str;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Service Call for getSetupParameterCompleted
        /// <summary>
        /// Element 0 of the reply holds the setup parameter rows. Element 1, when present, holds
        /// the saved settings dictionary, which Assignsetting applies over the defaults from
        /// SetDetails.
        /// </summary>
        private void day_getSetupParameterCompleted(object sender, DayToDayProxy.getSetupParameterCompletedEventArgs e)
        {
            IsLoading = false;
            day.getSetupParameterCompleted -= new EventHandler<DayToDayProxy.getSetupParameterCompletedEventArgs>(day_getSetupParameterCompleted);
            try
            {
                List<ListContainer> lstData = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstData))
                    _SetupParameter = DeCompressor.Execute<List<GetSetupParameters>>(lstData[0].ListItem);
                // Runs after the error check, but lstData stays null unless the reply was
                // unpacked, so a failed reply skips this block.
                if (lstData != null && lstData.Count > 1 && lstData[1] != null && lstData[1].ListItem != null)
                {
                    var loSetting = ServerSerialization.Client.Deserialize(lstData[1].ListItem) as Dictionary<string, string>;
                    Assignsetting(loSetting);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Service Call for SaveOfflineEntryCompleted
        /// <summary>
        /// Re-enables Refresh, which day_RefreshOfflineDataCompleted had disabled; Save, Import and
        /// Export stay enabled.
        /// </summary>
        private void day_SaveOfflineEntryCompleted(object sender, DayToDayProxy.SaveOfflineEntryCompletedEventArgs e)
        {
            day.SaveOfflineEntryCompleted -= new EventHandler<DayToDayProxy.SaveOfflineEntryCompletedEventArgs>(day_SaveOfflineEntryCompleted);
            IsLoading = false;
            navCrud.EnableButton(AppControls.ButtonType.Refresh, true);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record Saved Successfully", "Offline Entry", dtTransactionDate);
            }
        }
        #endregion
        #region Service Call for RefreshOfflineDataCompleted
        /// <summary>
        /// Replaces the grid list with the returned rows, which discards earlier imports. It then
        /// reads the header, attaches the column lookups, appends a blank row and switches the
        /// buttons: Refresh off; Save, Import and Export on.
        /// </summary>
        private void day_RefreshOfflineDataCompleted(object sender, DayToDayProxy.RefreshOfflineDataCompletedEventArgs e)
        {
            IsLoading = false;
            day.RefreshOfflineDataCompleted -= new EventHandler<DayToDayProxy.RefreshOfflineDataCompletedEventArgs>(day_RefreshOfflineDataCompleted);
            List<ListContainer> lstData = null;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstData))
                {
                    _CashEquilItemSource = DeCompressor.Execute<List<ModOfflineOrderEntryGrid>>(lstData[0].ListItem);
                    grdCashEquil.ItemsSource = _CashEquilItemSource;
                    AssignValues();
                    ComboboxBind();
                    // CreateRow runs after the list is bound, so its blank row goes into the new
                    // list.
                    CreateRow();
                    ButtonVisiblity(false, true, true, true, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion


        #region  Client details call

        /// <summary>
        /// The tag given to GetMainClientAsync selects the branch. "ClientSerch" fills the search
        /// window and reports an empty result. "ClientLost" writes the first match's OOWNCODE and
        /// FIBSACCT into the focused row, or clears the code and name when nothing matches.
        /// </summary>
        private void mClient_GetMainClientCompleted(object sender, MasterProxy.GetMainClientCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> lstUserControls = null;
                this.search.GridControl.ShowLoadingPanel = false;
                mClient.GetMainClientCompleted -= new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstUserControls))
                {
                    _MainClientDeatails = DeCompressor.Execute<List<getClientlisttable>>(lstUserControls[0].ListItem);
                    if (e.UserState == "ClientSerch")
                    {
                        if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                        {
                            search.ItemsSource = _MainClientDeatails;
                        }
                        else
                        {
                            search.ItemsSource = _MainClientDeatails;
                            MessageHelper.Show("No data found", "No Data", txtFluctuation);
                            return;
                        }
                    }
                    else if (e.UserState == "ClientLost")
                    {
                        if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                        {
                            // CellValueChanged is detached while the cells are written so that
                            // setting clientCode does not start another lookup; it is attached
                            // again in both branches.
                            tblCashEquil.CellValueChanged -= new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["clientCode"], _MainClientDeatails.FirstOrDefault().OOWNCODE);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["clientName"], _MainClientDeatails.FirstOrDefault().FIBSACCT);
                            grdCashEquil.Focus();
                            grdCashEquil.CurrentColumn = grdCashEquil.Columns["clientName"];
                            tblCashEquil.CellValueChanged += new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                        }
                        else
                        {
                            tblCashEquil.CellValueChanged -= new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["clientCode"], string.Empty);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["clientName"], string.Empty);
                            MessageHelper.Show("Client Code not found", "No Data", grdCashEquil);
                            grdCashEquil.CurrentColumn = grdCashEquil.Columns["clientCode"];
                            tblCashEquil.CellValueChanged += new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region MarketRate
        /// <summary>
        /// Same pattern as the client reply, for scrips. "SearchWindow" fills the search list.
        /// "LostF" writes the first scrip's CSCRIPCODE and CSCRIPNAME, or clears them and moves
        /// back to the ScriptCode column, with CellValueChanged detached during the writes. Market
        /// is filled by the separate closing-market request.
        /// </summary>
        private void day_getCompanyDetailsCompleted(object sender, DayToDayProxy.getCompanyDetailsCompletedEventArgs e)
        {
            try
            {
                day.getCompanyDetailsCompleted -= new EventHandler<DayToDayProxy.getCompanyDetailsCompletedEventArgs>(day_getCompanyDetailsCompleted);
                List<ListContainer> lstUserControls = null;
                this.search.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstUserControls))
                {
                    _Marketrt = DeCompressor.Execute<List<MarketRateSC>>(lstUserControls[0].ListItem);
                    if (e.UserState.Equals("SearchWindow"))
                    {
                        search.GridControl.ShowLoadingPanel = false;
                        if (_Marketrt.Count > 0)
                        {
                            search.ItemsSource = _Marketrt;
                        }
                        else
                        {
                            search.ItemsSource = _Marketrt;
                            MessageHelper.Show("No data found", "Data", search);
                            return;
                        }
                    }
                    else if (e.UserState.Equals("LostF"))
                    {
                        if (_Marketrt.Count > 0)
                        {

                            tblCashEquil.CellValueChanged -= new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["ScriptCode"], _Marketrt.First().CSCRIPCODE);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["SecurityName"], _Marketrt.First().CSCRIPNAME);
                            grdCashEquil.Focus();
                            grdCashEquil.CurrentColumn = grdCashEquil.Columns["SecurityName"];
                            tblCashEquil.CellValueChanged += new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                        }
                        else
                        {
                            tblCashEquil.CellValueChanged -= new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["ScriptCode"], string.Empty);
                            grdCashEquil.SetCellValue(grdCashEquil.View.FocusedRowHandle, grdCashEquil.Columns["SecurityName"], string.Empty);
                            grdCashEquil.CurrentColumn = grdCashEquil.Columns["ScriptCode"];
                            tblCashEquil.CellValueChanged += new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
                            return;
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                this.search.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Settlement Details
        /// <summary>
        /// A service error shows its message and returns focus to the date. A reply with rows fills
        /// the combo, keyed and shown by EXCHGRPVal, selects the first row and moves focus to it. A
        /// reply that cannot be unpacked clears the combo.
        /// </summary>
        private void loMainWebSrv_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            IsLoading = false;
            List<getSettlementMaster> lstSettlementList = new List<getSettlementMaster>();
            List<ListContainer> lstContainer = new List<ListContainer>();
            loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
            lstSettlementList = new List<getSettlementMaster>();
            IDictionary<string, string> loSetting = null;

            try
            {

                if (e.Error != null)
                {
                    MessageHelper.Show(e.Error.Message, "Message Box");
                    Dispatcher.BeginInvoke(new Action(() => dtTransactionDate.Focus()));
                    return;
                }

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstContainer))
                {
                    lstSettlementList = DeCompressor.Execute<List<getSettlementMaster>>(lstContainer[0].ListItem);
                    if (lstSettlementList.Count > 0)
                    {
                        if (lstSettlementList.Count > 0)
                        {
                            cboExchangeBooktype.ItemsSource = lstSettlementList;
                            cboExchangeBooktype.DisplayMember = "EXCHGRPVal";
                            cboExchangeBooktype.ValueMember = "EXCHGRPVal";
                            cboExchangeBooktype.SelectedIndex = 0;
                        }
                        else
                            MessageHelper.Show("Settlement does not exist for Commoditiy.");
                        Dispatcher.BeginInvoke(new Action(() => cboExchangeBooktype.Focus()));
                    }
                    // Element 1 carries saved settings. CallSettlementDetails always sends the
                    // "LostFocus" tag and sets islostfocus, so from there only setDefDate runs.
                    if (lstContainer[1].ListItem != null)
                    {
                        loSetting = ServerSerialization.Client.Deserialize(lstContainer[1].ListItem) as Dictionary<string, string>;
                        if (loSetting != null)
                        {
                            if (Convert.ToString(e.UserState) == "LostFocus" || islostfocus)
                                setDefDate(loSetting);
                            else
                                Assignsetting(loSetting);
                        }
                    }
                }
                else
                {
                    cboExchangeBooktype.ItemsSource = null;
                    Dispatcher.BeginInvoke(new Action(() => dtTransactionDate.Focus()));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion
        #region IBaseControl Members
        public string GetTitle()
        {
            return "Offline Order Entry";
        }
        /// <summary>
        /// The control the host focuses first when this screen opens.
        /// </summary>
        public Control DefaultFocusableControl { get { return dtTransactionDate; } }
        #endregion
        #region IDisposable Members
        /// <summary>
        /// Aborts each service client and detaches this class's completion handlers, detaches the
        /// control event handlers, then releases the data lists and control references. After this,
        /// most methods would dereference null fields; CreateRow checks the grid first.
        /// </summary>
        public void Dispose()
        {
            if (loMainWebSrv != null)
            {
                loMainWebSrv.Abort();
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);

            }
            loMainWebSrv = null;

            if (day != null)
            {
                day.Abort();
                day.getBenHoldingCompleted -= new EventHandler<DayToDayProxy.getBenHoldingCompletedEventArgs>(day_getBenHoldingCompleted);
                day.RefreshOfflineDataCompleted -= new EventHandler<DayToDayProxy.RefreshOfflineDataCompletedEventArgs>(day_RefreshOfflineDataCompleted);
                day.getSetupParameterCompleted -= new EventHandler<DayToDayProxy.getSetupParameterCompletedEventArgs>(day_getSetupParameterCompleted);
                day.SaveOfflineEntryCompleted -= new EventHandler<DayToDayProxy.SaveOfflineEntryCompletedEventArgs>(day_SaveOfflineEntryCompleted);
                day.getCompanyDetailsCompleted -= new EventHandler<DayToDayProxy.getCompanyDetailsCompletedEventArgs>(day_getCompanyDetailsCompleted);
            }
            day = null;
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetMainClientCompleted -= new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
            }
            mClient = null;

            if (search != null)
            {
                search.Closed -= new EventHandler(search_Closed);
                search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
                search = null;
            }

            // Detaches the handlers that the screen's controls raise into this class.
            TabSelection.GotFocus -= new RoutedEventHandler(TabSelection_GotFocus);
            TabSelection1.GotFocus -= new RoutedEventHandler(TabSelection1_GotFocus);
            ctxtScripCode.DefaultButtonClick -= new RoutedEventHandler(ctxtScripCode_DefaultButtonClick);
            grdCashEquil.PreviewKeyDown -= new KeyEventHandler(grdCashEquil_PreviewKeyDown);
            tblCashEquil.CellValueChanged -= new CellValueChangedEventHandler(tblCashEquil_CellValueChanged);
            cboExchangeBooktype.SelectedIndexChanged -= new RoutedEventHandler(cboExchangeBooktype_SelectedIndexChanged);
            dtTransactionDate.LostFocus -= new RoutedEventHandler(dtTransactionDate_LostFocus);
            CheckOption.KeyDown -= new KeyEventHandler(CheckOption_KeyDown);
            ButtonInfo.Click -= new RoutedEventHandler(ButtonInfo_Click);
            pAddRowItem.ItemClick -= new ItemClickEventHandler(pAddRowItem_ItemClick);
            pDeleteRowItem.ItemClick -= new ItemClickEventHandler(pDeleteRowItem_ItemClick);
            pDeleteRowItem.ItemClick -= new ItemClickEventHandler(pDeleteRowItem_ItemClick);
            pAddRowItem.ItemClick -= new ItemClickEventHandler(pAddRowItem_ItemClick);

            _SetupParameter = null;
            _MainClientDeatails = null;
            _Marketrt = null;
            _CashEquilItemSource = null;
            objOffline = null;


            // Sources and texts are cleared on each control before its reference is dropped.
            mSearchBox = null;
            lytclienttype = null;
            txtStartClient.Text = null;
            txtStartClient = null;
            txtToClient.Text = null;
            txtToClient = null;
            layoutItem1 = null;
            leBranch.ItemsSource = null;
            leBranch.DisplayMember = null;
            leBranch.ValueMember = null;
            leBranch = null;
            txtScriptCode.Text = null;
            txtScriptCode = null;
            navCrud1 = null;
            tabControl = null;
            TabSelection = null;
            grdCashEquil.ItemsSource = null;
            grdCashEquil.Columns.Clear();
            grdCashEquil = null;

            gcClientCode = null;
            ctxtgcClientCode = null;
            gcClientName = null;
            gcScripCode = null;
            ctxtScripCode = null;
            gcScriptName = null;
            gcPrice = null;

            gcMarket = null;

            tblCashEquil = null;
            pDeleteRowItem = null;
            pAddRowItem = null;


            TabSelection1 = null;
            grdBeneficiary = null;
            gceCheck = null;
            gcClientCode1 = null;
            gcClientName1 = null;
            gcScripCode1 = null;
            gcScriptName1 = null;
            Market = null;

            dtTransactionDate = null;
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype.DisplayMember = null;
            cboExchangeBooktype.ValueMember = null;
            cboExchangeBooktype = null;
            txtTradedPrice.Text = null;
            txtTradedPrice = null;
            txtFluctuation.Text = null;
            txtFluctuation = null;
            txtBatchNo.Text = null;
            txtBatchNo = null;
            dtPreviousTxndate = null;
            dtFinancialDate = null;
            dtPoadate = null;
            CheckOption.ItemsSource = null;
            CheckOption.DisplayMember = null;
            CheckOption.ValueMember = null;
            CheckOption = null;
            chkLasClient = null;
            txtAgiengAmount.Text = null;
            txtAgiengAmount = null;
            txtNoOfDays.Text = null;
            txtNoOfDays = null;
            txtMaximumAmount.Text = null;
            txtMaximumAmount = null;
            cboSelection.ItemsSource = null;
            cboSelection.DisplayMember = null;
            cboSelection.ValueMember = null;
            cboSelection = null;
            tblCashEquil = null;
        }
        #endregion
        #region Filter Crit
        /// <summary>
        /// Item type for the CheckOption list; FilterData is its DisplayMember, so renaming the
        /// property breaks the captions.
        /// </summary>
        public class FilterCrit
        {
            public string FilterData { get; set; }

        }
        #endregion
    }
}
