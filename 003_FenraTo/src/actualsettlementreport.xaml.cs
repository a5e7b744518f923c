/*
 * Drives a WPF screen that shows actual settlement figures, lets permitted users save edited
 * deposit amounts and exports the figures to Excel; a value converter for cell colours sits
 * alongside it. The screen's state is one parameter object held as its DataContext, and each
 * service reply replaces it wholesale, so the bound controls always show the latest reply. On
 * construction it requests deposit figures for today and the user's role, which decides whether
 * Save can be enabled. Refresh fetches settlement totals and merges in the deposit figures already
 * on screen. Each asynchronous call subscribes its completion handler just before sending, and the
 * handler unsubscribes itself.
 */
using System;
using System.Collections.Generic;

namespace FenraTo
{
    /// <summary>
    /// Turns a bound cell value into a brush, with the converter parameter choosing background or
    /// foreground; values that need no colour pass through unchanged.
    /// </summary>
    public class GlbalvalToClrConverter1 : System.Windows.Data.IValueConverter
    {
        /// <summary>
        /// Compares the value only by its string form against "0". With parameter "BackGr", a value
        /// of 5 yields the green brush. With "ForGr", 0 under the dark theme yields white, while 5
        /// yields black. With "BackGr" and 0, the value 0 itself is returned.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            System.Windows.Media.SolidColorBrush Brushes = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 0, 255, 0));
            System.Windows.Media.SolidColorBrush whitebrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            System.Windows.Media.SolidColorBrush blackbrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
            // A zero value with "BackGr" fails this test and is not "ForGr", so it drops to the
            // last branch and is returned as is rather than as a brush.
            if (System.Convert.ToString(value) != "0" && parameter != null && parameter.ToString() == "BackGr")
                return Brushes;
            else if (parameter != null && parameter.ToString() == "ForGr")
            {
                // White text only under the "MetropolisDark" theme and only for a zero value;
                // every other combination gets black text.
                if (DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName.ToString() == "MetropolisDark" && System.Convert.ToString(value) == "0")
                    return whitebrush;
                else
                    return blackbrush;
            }
            else
                return value;
        }

        /// <summary>
        /// The conversion is one-way; any attempt to write a colour back to the source throws.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
    /// <summary>
    /// Interaction logic for ActualsettlementReport.xaml
    /// </summary>
    public partial class ActualsettlementReport : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Reads and writes the DataContext, so assigning a new object here rebinds every control
        /// on the screen to it.
        /// </summary>
        private Model.ActualSettlementReportParam _DataParam { get { return this.DataContext as Model.ActualSettlementReportParam; } set { this.DataContext = value; } }

        /// <summary>
        /// Created once in CheckRole with the application's endpoint address, but replaced by a
        /// fresh client whenever an export goes ahead.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient _proxyaddon = null;

        FenraTo.QueryDataProxy.QuanevoDataServiceClient objClient = null;

        /// <summary>
        /// Holds the six display rows built for export; cleared and rebuilt on each Excel click.
        /// </summary>
        List<Model.ActualSettlementReportSC> mActualSettlementReportlist = null;

        private Model.ActualSettlementReportSC mRow1 = null;
        private Model.ActualSettlementReportSC mRow2 = null;
        private Model.ActualSettlementReportSC mRow3 = null;
        private Model.ActualSettlementReportSC mRow4 = null;
        private Model.ActualSettlementReportSC mRow5 = null;
        private Model.ActualSettlementReportSC mRow6 = null;
        private App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Caches the Save permission from the role reply so that Refresh can re-enable Save later
        /// without asking again.
        /// </summary>
        bool lOptionEnable = false;
        /// <summary>
        /// Token for the latest date-triggered lookup; replies carrying any other token are
        /// ignored.
        /// </summary>
        private object mDateRequest = null;
        /// <summary>
        /// Sets both dates to today, wires the toolbar callbacks, then fires the deposit lookup and
        /// the role check; both replies arrive later and may change the bound object and the Save
        /// button.
        /// </summary>
        public ActualsettlementReport()
        {
            InitializeComponent();

            objClient = ServiceFactory.CreateQuanevoDataClient();

            _DataParam = new Model.ActualSettlementReportParam();

            // Formatting today and parsing it back in en-GB gives today's date at midnight.
            _DataParam.DTRANDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            _DataParam.DMARKETDATE = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            this._CurrActionControl = navCrud;
            ShortCutBind();
            // Each toolbar callback runs its action and then reports true.
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.SaveFunc = () => { SaveClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };

            mActualSettlementReportlist = new List<Model.ActualSettlementReportSC>();

            // Save stays disabled until the role reply says the user may use it.
            navCrud.EnableButton(AppControls.ButtonType.Save, false);
            Validate();

            CheckRole();
        }

        private void Validate()
        {
            objClient.getDateforFundAndSecurityCompleted += new EventHandler<FenraTo.QueryDataProxy.getDateforFundAndSecurityCompletedEventArgs>(objClient_getDateforFundAndSecurityCompleted);
            // Sent without a token, so its reply passes the handler's token check only while
            // mDateRequest has not yet been replaced by a date edit.
            objClient.getDateforFundAndSecurityAsync(_DataParam.DTRANDATE);
        }
        private void CheckRole()
        {
            // The client is built only on the first call; later calls reuse it and just add the
            // handler again.
            if (_proxyaddon == null)
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress add = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _proxyaddon.Endpoint.Address = add;
            }
            _proxyaddon.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            // The reply handler treats the first element of the result as the Save permission.
            _proxyaddon.GetRolesDetailsAsync("ACTUALSETTLEMENT", "", "");
        }
        /// <summary>
        /// Flattens the bound figures into six two-sided rows: an item and amount on the left, and
        /// a matching item and amount on the right.
        /// </summary>
        private void GenerateExcelList()
        {
            mActualSettlementReportlist.Clear();
            mRow1 = new Model.ActualSettlementReportSC();
            mRow1.Header1 = "Client Bank(Funds)";
            mRow1.Healder1Value = _DataParam.NCLRCLIENTBANKBAL;
            mRow1.Header2 = "Funds Payable(Creditors)";
            mRow1.Header2Value = _DataParam.NTOTALCREDITOR;
            mActualSettlementReportlist.Add(mRow1);
            mRow2 = new Model.ActualSettlementReportSC();
            // Both sides of this row take the same value.
            mRow2.Header1 = "Client Ben Sec";
            mRow2.Healder1Value = _DataParam.NBENVALUE;
            mRow2.Header2 = "Securities Payable";
            mRow2.Header2Value = _DataParam.NBENVALUE;
            mActualSettlementReportlist.Add(mRow2);
            mRow3 = new Model.ActualSettlementReportSC();
            mRow3.Header1 = "Settlement Bank(Funds)";
            mRow3.Healder1Value = _DataParam.NCLRSETTLEBANKBAL;
            // Rows three to five have no right-hand item, so the right amount is null and those
            // cells export blank.
            mRow3.Header2 = string.Empty; mRow3.Header2Value = null;
            mActualSettlementReportlist.Add(mRow3);
            mRow4 = new Model.ActualSettlementReportSC();
            mRow4.Header1 = "Deposits With Exchange(Funds)";
            mRow4.Healder1Value = _DataParam.NDEPOSITEFUND;
            mRow4.Header2 = string.Empty; mRow4.Header2Value = null;
            mActualSettlementReportlist.Add(mRow4);
            mRow5 = new Model.ActualSettlementReportSC();
            mRow5.Header1 = "Deposits with Exchange(Securities)";
            mRow5.Healder1Value = _DataParam.NDEPOSITEEXCHANGE;
            mRow5.Header2 = string.Empty; mRow5.Header2Value = null;
            mActualSettlementReportlist.Add(mRow5);
            mRow6 = new Model.ActualSettlementReportSC();
            // The last row carries both totals, so the export shows the left and right sums side
            // by side.
            mRow6.Header1 = "Total";
            mRow6.Healder1Value = _DataParam.NTOTAL1;
            mRow6.Header2 = "Total"; mRow6.Header2Value = _DataParam.NTOTAL2;
            mActualSettlementReportlist.Add(mRow6);

        }
        private void RefreshClick()
        {
            // The loading indicator is cleared in the completion handler, whatever the outcome.
            IsLoading = true;
            objClient.getActualsettlementofclfundCompleted += new EventHandler<FenraTo.QueryDataProxy.getActualsettlementofclfundCompletedEventArgs>(objClient_getActualsettlementofclfundCompleted);
            objClient.getActualsettlementofclfundAsync(_DataParam.DTRANDATE, _DataParam.DMARKETDATE);
        }

        private void SaveClick()
        {
            objClient.SaveUpdateActualsettlementofclFundCompleted += new EventHandler<FenraTo.QueryDataProxy.SaveUpdateActualsettlementofclFundCompletedEventArgs>(objClient_SaveUpdateActualsettlementofclFundCompleted);
            // Sends the whole bound object, including the deposit figures the user has edited.
            objClient.SaveUpdateActualsettlementofclFundAsync(_DataParam);
        }
        private void ExcelClick()
        {
            GenerateExcelList();
            // Export proceeds only when both totals are nonzero; a zero on either side shows the
            // no-data message instead.
            if (_DataParam.NTOTAL1 != 0 && _DataParam.NTOTAL2 != 0)
            {
                // The new client replaces the field, so Dispose later aborts this client and not
                // the one used for the role check.
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "Actual Settlement Report - Excel Click", 2393);
                // The wait cursor is reset only after the export path has been handled.
                this.Cursor = System.Windows.Input.Cursors.Wait;
                AppControls.SearchBox sr1 = new AppControls.SearchBox();
                DevExpress.Xpf.Grid.GridControl excel = new DevExpress.Xpf.Grid.GridControl();
                excel.Columns.Clear();
                // Each pipe-separated list gives one entry per column, in the same order: four
                // columns, amounts formatted as N2, and totals only on the two amount columns.
                string header = "Particulars|Amount|Particulars|Amount";
                string fname = "Header1|Healder1Value|Header2|Header2Value";
                string columnwidth = "90|90|90|90";
                string columntype = "C|N2|C|N2";
                string columnvisible = "Y|Y|Y|Y";
                string columntotal = "N|Y|N|Y";
                sr1.Generate(header, fname, columnvisible, columnwidth, columntype, columntotal, excel, "", false, "", "");
                // The rows built above become the grid's data before it is exported.
                excel.ItemsSource = mActualSettlementReportlist;
                // Pipe characters separate the header lines that are written above the exported
                // data.
                string Header = @"Actual Settlement Report for the Financial Year : " + CurrentCompany.FinancialYear + "|" + "Transaction Date:" + _DataParam.DTRANDATE.ToString("dd/MM/yyyy") + "|" +
                                "Deposits With Exchange( Funds): " + _DataParam.NTEMPDEPOSITEFUND + "|" +
                                "Deposits with Exchange (Securities): " + _DataParam.NTEMPDEPOSITEEXCHANGE;

                string strsearch = string.Empty;
                string Param = string.Empty;
                string path = TalteTra.ExportToExcel.ExportDataGrid(excel, "ActualSettlement", "ActualSettlement", Header, CurrentCompany.Telnofen, strsearch, Param, AppResources.XLVersion);
                // A blank path produces no message.
                if (!string.IsNullOrWhiteSpace(path))
                    AppControls.MessageHelper.Show(path, "Excel");
                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
            else
            {
                AppControls.MessageHelper.Show("Data does not Exist to export Excel");
            }
        }
        private void ShortCutBind()
                {
                    List<AppControls.tbllds> mShortcut = new List<AppControls.tbllds>();
                    mShortcut.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                    // The Save entry carries the same option key used for the role check.
                    mShortcut.Add(new AppControls.tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "ACTUALSETTLEMENT" });
                    ShortcutKeyInfo.FillGrid(mShortcut, true);
                }

            private void InfoClick()
            {
                base.ShowShortcutKeyInfo = true;
            }
            /// <summary>
            /// Fires on every date change while the user is still editing, not only on commit.
            /// </summary>
            private void dtTranDate_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
            {
                // Only a non-null value from the ValueChanging source starts a lookup.
                if (e.Value != null && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
                {
                    // A fresh token marks this request as the newest; any earlier request still in
                    // flight will carry an old token and be dropped.
                    mDateRequest = new object();
                    // Removing before adding keeps exactly one handler attached, no matter how
                    // many edits came before.
                    objClient.getDateforFundAndSecurityCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDateforFundAndSecurityCompletedEventArgs>(objClient_getDateforFundAndSecurityCompleted);
                    objClient.getDateforFundAndSecurityCompleted += new EventHandler<FenraTo.QueryDataProxy.getDateforFundAndSecurityCompletedEventArgs>(objClient_getDateforFundAndSecurityCompleted);
                    objClient.getDateforFundAndSecurityAsync(Convert.ToDateTime(e.Value), mDateRequest);
                }
            }

            /// <summary>
            /// On error the message is shown and Save keeps its current state; an empty result also
            /// leaves it unchanged.
            /// </summary>
            void _proxyaddon_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
            {
                // Detached at once, so the next CheckRole call can attach it again without a
                // duplicate.
                _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                if (e.Error != null)
                    AppControls.MessageHelper.Show(e.Error);
                else if (e.Result != null && e.Result.Count > 0)
                {
                    // The same converted value both sets the cache and enables or disables Save.
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    navCrud.EnableButton(AppControls.ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                }
            }
            /// <summary>
            /// Merges the server's settlement figures with the deposit figures currently on screen,
            /// adds those deposits into the left-hand total and decides whether Save should be
            /// offered.
            /// </summary>
            void objClient_getActualsettlementofclfundCompleted(object sender, FenraTo.QueryDataProxy.getActualsettlementofclfundCompletedEventArgs e)
            {
                objClient.getActualsettlementofclfundCompleted -= new EventHandler<FenraTo.QueryDataProxy.getActualsettlementofclfundCompletedEventArgs>(objClient_getActualsettlementofclfundCompleted);

                IsLoading = false;
                Model.ActualSettlementReportParam _Data = null;
                // Continues only when there is no error and the result unpacks into a parameter
                // object; otherwise the screen keeps its old data.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<Model.ActualSettlementReportParam>(e.Result, out _Data))
                {
                    double ntotal = 0;
                    double NDEPOSITEEXCHANGE = 0;
                    double NDEPOSITEFUND = 0;
                    // Keeps the server's own deposit figures so they can be compared with the
                    // on-screen ones after the merge.
                    NDEPOSITEEXCHANGE = _Data.NTEMPDEPOSITEEXCHANGE;
                    NDEPOSITEFUND = _Data.NTEMPDEPOSITEFUND;


                    // On-screen deposit values win over the server's, so unsaved edits survive a
                    // refresh.
                    _Data.NTEMPDEPOSITEEXCHANGE = _DataParam.NTEMPDEPOSITEEXCHANGE;
                    _Data.NTEMPDEPOSITEFUND = _DataParam.NTEMPDEPOSITEFUND;



                    // Example: on-screen fund 120 and securities 50 give ntotal 170, which is
                    // added to the server's NTOTAL1 below.
                    ntotal = _Data.NTEMPDEPOSITEEXCHANGE + _Data.NTEMPDEPOSITEFUND;
                    _Data.DTRANDATE = _DataParam.DTRANDATE;
                    _Data.DMARKETDATE = _DataParam.DMARKETDATE;
                    _Data.NDEPOSITEFUND = _DataParam.NTEMPDEPOSITEFUND;
                    _Data.NDEPOSITEEXCHANGE = _DataParam.NTEMPDEPOSITEEXCHANGE;
                    _Data.NTOTAL1 = _Data.NTOTAL1 + ntotal;
                    // Funds payable turn red when the client bank balance is below total
                    // creditors; otherwise they are blue.
                    if (_Data.NCLRCLIENTBANKBAL < _Data.NTOTALCREDITOR)
                    {
                        txtFundPaybale.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red);
                    }
                    else
                    {
                        txtFundPaybale.Foreground = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue);
                    }
                    // Rebinds the screen to the merged object.
                    _DataParam = _Data;
                    // Save is offered, subject to role, only when the on-screen deposits differ
                    // from the server's. Example: server fund 100 against on-screen fund 120
                    // differ, so Save follows lOptionEnable; if both figures match, Save is
                    // disabled.
                    if (NDEPOSITEEXCHANGE != _DataParam.NDEPOSITEEXCHANGE || NDEPOSITEFUND != _DataParam.NDEPOSITEFUND)
                    {
                        navCrud.EnableButton(AppControls.ButtonType.Save, lOptionEnable);
                    }
                    else
                    {
                        navCrud.EnableButton(AppControls.ButtonType.Save, false);
                    }



                }


            }
            /// <summary>
            /// Runs after a save request completes.
            /// </summary>
            void objClient_SaveUpdateActualsettlementofclFundCompleted(object sender, FenraTo.QueryDataProxy.SaveUpdateActualsettlementofclFundCompletedEventArgs e)
            {
                objClient.SaveUpdateActualsettlementofclFundCompleted -= new EventHandler<FenraTo.QueryDataProxy.SaveUpdateActualsettlementofclFundCompletedEventArgs>(objClient_SaveUpdateActualsettlementofclFundCompleted);

                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // Only a result starting with "99" is shown, and it also disables Save; any
                    // other result produces no message and leaves Save as it is.
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        AppControls.MessageHelper.Show(e.Result);
                        navCrud.EnableButton(AppControls.ButtonType.Save, false);
                    }
                }

            }
            /// <summary>
            /// Applies the deposit figures for a newly chosen transaction date.
            /// </summary>
            void objClient_getDateforFundAndSecurityCompleted(object sender, FenraTo.QueryDataProxy.getDateforFundAndSecurityCompletedEventArgs e)
            {
                // Stale replies return here before unsubscribing, so the handler stays attached
                // for the newest request.
                if (e.UserState != mDateRequest)
                    return;
                objClient.getDateforFundAndSecurityCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDateforFundAndSecurityCompletedEventArgs>(objClient_getDateforFundAndSecurityCompleted);

                Model.ActualSettlementReportParam _Data = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<Model.ActualSettlementReportParam>(e.Result, out _Data))
                {
                    // The reply's dates are overwritten with the ones on screen, so the rebinding
                    // below does not disturb the date editors.
                    _Data.DMARKETDATE = _DataParam.DMARKETDATE;
                    _Data.DTRANDATE = _DataParam.DTRANDATE;
                    _DataParam.NTEMPDEPOSITEEXCHANGE = _Data.NTEMPDEPOSITEEXCHANGE;
                    _DataParam.NTEMPDEPOSITEFUND = _Data.NTEMPDEPOSITEFUND;
                    // After this the screen shows the reply's deposit figures with the current
                    // dates.
                    _DataParam = _Data;
                }
            }

            #region Iformfunction impl+++

            /// <summary>
            /// Shuts down both clients and detaches every completion handler, so a reply that
            /// arrives late cannot reach the controls and fields nulled below.
            /// </summary>
            public void Dispose()
            {
                if (_proxyaddon != null)
                {
                    _proxyaddon.Abort();
                    _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                    _proxyaddon = null;
                }
                if (objClient != null)
                {
                    objClient.getDateforFundAndSecurityCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDateforFundAndSecurityCompletedEventArgs>(objClient_getDateforFundAndSecurityCompleted);
                    objClient.getActualsettlementofclfundCompleted -= new EventHandler<FenraTo.QueryDataProxy.getActualsettlementofclfundCompletedEventArgs>(objClient_getActualsettlementofclfundCompleted);
                    objClient.SaveUpdateActualsettlementofclFundCompleted -= new EventHandler<FenraTo.QueryDataProxy.SaveUpdateActualsettlementofclFundCompletedEventArgs>(objClient_SaveUpdateActualsettlementofclFundCompleted);
                    objClient.Abort();
                    objClient = null;
                }

                // Detaches the date validation handler before the editor references are dropped.
                dtTranDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTranDate_Validate);
                dtTranDate.DataContext = dtMarketDate.DataContext = null;
                dtTranDate = dtMarketDate = null;
                _DataParam = null;
                navCrud = null;

                txtdepositandFund.DataContext = txtFundPaybale.DataContext = null;
                txtdepositandFund = txtFundPaybale = null;

                if (mActualSettlementReportlist != null)
                {
                    mActualSettlementReportlist.Clear();
                    mActualSettlementReportlist = null;
                }


                this.mRow1 = this.mRow2 = this.mRow3 = this.mRow4 = this.mRow5 = this.mRow6 = null;
                // Removing the content releases the visual tree held by the control.
                this.Content = null;
            }

            /// <summary>
            /// The fixed title shown for this screen.
            /// </summary>
            public string GetTitle()
            {
                return "Actual Settlement Report";
            }
            /// <summary>
            /// Nominates no control for initial focus.
            /// </summary>
            public System.Windows.Controls.Control DefaultFocusableControl
            {
                get { return null; }
            }

            #endregion
        }


    }
