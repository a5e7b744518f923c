/*
 * A WPF control that raises a payment request for one client. The constructor wires the toolbar
 * functions, asks the addon service for role buttons and builds the payment grid's columns. A
 * client is chosen either by typing a code or through a search window whose radio buttons filter a
 * service-fed list. Both paths end in GetClientDetails, whose completion handler unpacks five
 * lists into the grid, the combo boxes and the date labels, and binds a copy of the first row as
 * the form model. Selection handlers then write bank and pay-mode choices into that model. Save
 * validates the amount against the balances, serializes and compresses the request, and uploads
 * it; the upload handler then calls the save service. The token and file name pass between these
 * steps through shared fields.
 */
using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Core.ConditionalFormatting;
using FenraTo.ServiceReference1;
using DevExpress.Xpf.Printing;
using System.Reflection;
using DevExpress.Xpf.Data;
using System.Globalization;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo
{
    public partial class ABMSClPayReq : BaseControl, IBaseControl
    {
        /// <summary>
        /// The getter returns null when the DataContext is not a modABMSCIPayReq. The setter clears
        /// the DataContext first, so bindings refresh even when the same instance is assigned
        /// again.
        /// </summary>
        public Model.modABMSCIPayReq ABMSCIPayReq
        {
            get
            {
                return LayoutRoot.DataContext as modABMSCIPayReq;
            }
            set
            {
                LayoutRoot.DataContext = null;
                LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// Returns null whenever the grid's ItemsSource is not a List&lt;modABMSCIPayReq&gt;, for
        /// example after the save handler assigns a fresh list or before any client is loaded.
        /// </summary>
        public List<Model.modABMSCIPayReq> ABMSCIPayReqGrid
        {
            get
            {
                return dgvPaymentRequest.ItemsSource as List<Model.modABMSCIPayReq>;
            }
            set
            {
                // Resetting to null before assigning forces the grid to rebind, even for the same
                // list instance.
                dgvPaymentRequest.ItemsSource = null;
                dgvPaymentRequest.ItemsSource = value;
            }
        }


        #region Global Declaration
        /// <summary>
        /// Each service call replaces this with a new client. The unsubscriptions in the completion
        /// handlers and in Dispose act on whichever instance the field holds at that moment.
        /// </summary>
        AddonServiceClient _ProxyAddon = null;
        MasterServiceClient Proxy = null;
        Service1Client mClient = null;

        string TempCode = string.Empty;
        /// <summary>
        /// Created only in getClientList. GridColumnGenerator with an empty argument dereferences
        /// it, so it must exist before that call.
        /// </summary>
        LDSearchWindow gcUds = null;
        /// <summary>
        /// Set by Save and read later by the upload-completed handler, which sends it to the save
        /// service.
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Also set in Save and forwarded to the save service once the upload finishes.
        /// </summary>
        string cUserState = string.Empty;
        Uploader objUploader = null;
        /// <summary>
        /// Supplies the first date label and the header of grid column 4 in the client-details
        /// handler.
        /// </summary>
        DateTime srvDate = System.DateTime.Today;
        DateTime srvDate1 = System.DateTime.Today;
        DateTime srvDate2 = System.DateTime.Today;

        List<Model.modWELTEZAClientlist> _clientList = null;
        List<string> Roles = new List<string>();
        List<Model.tblPay> TempPic = new List<Model.tblPay>();
        List<Model.modABMSCIPayReq> _ABMSCIPayReq = new List<Model.modABMSCIPayReq>();
        List<Model.GetPayMode> _PayMode = new List<Model.GetPayMode>();
        List<Model.GetFirmBank> _FirmBank = new List<Model.GetFirmBank>();
        List<Model.GetClientBank> _ClientBank = new List<Model.GetClientBank>();
        /// <summary>
        /// Only its first element is read; it provides the FOPAYINDATE and CASHPAYINDATE texts used
        /// as labels and column headers.
        /// </summary>
        List<Model.tblDates> _NextTradedDate = new List<tblDates>();

        /// <summary>
        /// Container list from the client-details service. Positions 0 to 4 hold, in fixed order,
        /// rows, pay modes, firm banks, dates and client banks.
        /// </summary>
        List<ListContainer> lo = new List<ListContainer>();

        /// <summary>
        /// getClientList opens the search window only while this is 1. ButtonInfo_Click_1 sets it,
        /// and gcUds_SearchDone resets it to 0.
        /// </summary>
        int SearchShow = 0;
        /// <summary>
        /// Taken from the second element of tnLastReqAmtToken in the details handler. Save sends it
        /// as the request token, and the save handler resets it to 0.
        /// </summary>
        double lnLastTokenNo = 0;

        #endregion

        #region Constructor
        public ABMSClPayReq()
        {
            InitializeComponent();
            // The CRUD toolbar is registered as the current action control before Load wires its
            // functions.
            _CurrActionControl = CRUDD;
            Load();
        }

        #endregion
        #region Methods

        /// <summary>
        /// Any non-empty argument to GridColumnGenerator selects the payment-grid branch;
        /// "MainGrid" is just such a value.
        /// </summary>
        private void Load()
        {
            this.CrudCall();
            this.AllowMultipleInstance = false;
            RolesFlipInitalized();
            GridColumnGenerator("MainGrid");
        }

        /// <summary>
        /// Each toolbar function returns true whatever the outcome. Save and Excel report problems
        /// through their own messages instead.
        /// </summary>
        private void CrudCall()
        {
            this.CRUDD.SaveFunc = () =>
                                    {
                                        Save();
                                        return true;
                                    };

            this.CRUDD.ExportToExcelFunc = () =>
                                    {
                                        Excel();
                                        return true;
                                    };

           


            this.CRUDD.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };


        }

        /// <summary>
        /// IsLoading stays set until the roles call returns, and the Roles list is then replaced by
        /// the returned role buttons.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += (src, s) =>
            {
                IsLoading = false;
                Roles = s.RoleButton;
            };
            _ProxyAddon.CommonRolesDetailsAsync("PAYMENTREQUEST","PAYMENTREQUEST", "PAYMENTREQUEST");
        }
        /// <summary>
        /// Each row describes one shortcut: STr1 is the action, STr2 the key combination and STr3
        /// the description. Only the Save row carries the form key in STr4.
        /// </summary>
        private void ShortCutBind()
        {

            List<tbllds> keys = new List<tbllds>();

            keys.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "PAYMENTREQUEST" });   
            keys.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });   


            ShortcutKeyInfo.FillGrid(keys, true);
        }

        /// <summary>
        /// Picks two day offsets from the current culture's day name; the defaults 1 and 2 give
        /// today, tomorrow and the day after. The "Thu" branch, for example, gives today, today+1
        /// and today+4, each written as dd/MM/yyyy into the three labels.
        /// </summary>
        void Datecolumn()
        {
            int nRua = 1;
            int nRua2 = 2;
            DateTime now = DateTime.Today;

            string strDay = CultureInfo.CurrentCulture.DateTimeFormat.DayNames[(int)System.DateTime.Now.DayOfWeek];
            if (strDay == "Sat")
            {
                nRua = 2;
                nRua2 = 3;
            }
            else if (strDay == "Thu")
            {
                nRua = 1;
                nRua2 = 4;
            }
            else if (strDay == "Fri")
            {
                nRua = 3;
                nRua2 = 4;
            }

            srvDate = System.DateTime.Today;
            srvDate1 = System.DateTime.Today.AddDays(nRua);
            srvDate2 = System.DateTime.Today.AddDays(nRua2);

            lytMaxPay.Label = this.srvDate.ToString("dd/MM/yyyy");
            lytLedBal.Label = this.srvDate1.ToString("dd/MM/yyyy");
            lytclBal.Label = this.srvDate2.ToString("dd/MM/yyyy");
            dgvPaymentRequest.ItemsSource = ABMSCIPayReqGrid;
        }

        /// <summary>
        /// An empty argument configures the search window's grid; anything else configures the
        /// payment grid. Each pipe-delimited string lists one entry per column, so all six strings
        /// must have the same count (15 here). The details handler overwrites the headers of
        /// Columns[4] to [6], which in the payment list are MaxPayout, LedgerBal and ClearBalance.
        /// Reordering these names therefore changes which columns receive date headers.
        /// </summary>
        public void GridColumnGenerator(string OptionCalled = "")
        {

            if (OptionCalled == "")
            {
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";

                string columnsCaption = "Sr. No| Client Code|Client Name|Branch Code|Family Code|Group Code|Sub Code|Terminal Code|Dealer Code|Introducer Code|TeamLeader Code|Relationship Code|Email ID|Email CC|Email BCC";
                string columnsNames = "RECORDNUMBER|CCLIENTCODE|CCLIENTNAME|BRCODE|FAMILY|SUBFAMILY|SUBCODE|CTERMCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|CEMAILID|CEMAILIDCC|CEMAILIDBCC";
                // Only the first four columns are shown by default; the rest stay available to
                // SearchBox but hidden.
                string columnsVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
                string columnswidth = "60|120|250|100|100|100|100|100|100|100|100|100|100|100|100";
                string columnFormat = "N|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                string columnFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                SearchBox sb = new SearchBox();
                sb.Generate(columnsCaption, columnsNames, columnsVisible, columnswidth, columnFormat, columnFixed, gcUds.GridControl);
            }
            else
            {
                string columnsCaption = "Client Code|Client Name|Product Code|Product Desc.|MaxPayout|Ledger Bal.|Clear Balance|Received Amt|TokenNo|Bank Code|Bank Name|Payment Mode|Firm Bank|Bank A/c Number|Request Processed";
                string columnsNames = "ClientCode|ClientName|ProductCode|ProductDesc|MaxPayout|LedgerBal|ClearBalance|ReceivedAmt|TokenNo|BankCode|BankName|PaymentMode|FirmBank|BankAccNumber|RequestProcessed";
                // ClientName is hidden in the grid because the form shows it in cTxtClientName.
                string columnsVisible = "Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string columnswidth = "100|120|100|100|100|100|100|100|100|100|100|100|100|100|100";
                string columnFormat = "C|C|C|C|N2|N2|N2|N2|N|C|C|C|C|C|C";
                string columnFixed = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                SearchBox sb = new SearchBox();
                sb.Generate(columnsCaption, columnsNames, columnsVisible, columnswidth, columnFormat, columnFixed, dgvPaymentRequest);
            }


        }


        /// <summary>
        /// Each call builds a new window and attaches fresh handlers. The window must be assigned
        /// before GridColumnGenerator(), which configures gcUds.GridControl.
        /// </summary>
        private void getClientList()
        {
            if (SearchShow == 1)
            {
                gcUds = new LDSearchWindow();
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.Closed += new EventHandler(gcUds_Closed);
                GridColumnGenerator();
                gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
                gcUds.ShowDialog();
                gcUds.Focus();
            }
        }

        /// <summary>
        /// Turns the radio button's caption into a filter fragment appended to the service query.
        /// "All" sends no filter. "0-9" keeps accounts whose first character's code is outside
        /// 65–90, that is, not an uppercase A–Z. Any other letter becomes a prefix match; for
        /// example "B" gives " And fibsacct like 'B%' ". Single quotes are doubled before being
        /// embedded. "Refresh" and "Confirm" leave the filter empty, so they reload the full list.
        /// </summary>
        void gcUds_RadioButtonChecked(object sender, EventArgs e1)
        {
            gcUds.GridControl.ShowLoadingPanel = true;
            gcUds.DataContext = null;
            gcUds.ItemsSource = null;
            string s = string.Empty;
            string FilterBy = (sender as RadioButton).Content.ToString();
            if (FilterBy != "Refresh" & FilterBy != "Confirm")
            {
                if (FilterBy == "All")
                    s = string.Empty;
                else if (FilterBy == "0-9")
                    s = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                else
                    s = " And fibsacct like '" + FilterBy.Replace("'", "''") + "%' ";
            }
            // A new proxy is created for every filter change, and the completion handler detaches
            // itself from whichever proxy the field then holds.
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.PaymentRequest_Britevan_ClientListCompleted +=
                new EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs>(_ProxyAddon_PaymentRequest_Britevan_ClientListCompleted);
            _ProxyAddon.PaymentRequest_Britevan_ClientListAsync(s,null);
        }

        /// <summary>
        /// The grid is filled only when both the error check and the decompression succeed.
        /// Otherwise the loading panel is hidden but the items are not replaced.
        /// </summary>
        void _ProxyAddon_PaymentRequest_Britevan_ClientListCompleted(object sender, PaymentRequest_Britevan_ClientListCompletedEventArgs e)
        {

            _ProxyAddon.PaymentRequest_Britevan_ClientListCompleted -=
               new EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs>(_ProxyAddon_PaymentRequest_Britevan_ClientListCompleted);
            gcUds.GridControl.ShowLoadingPanel = false;
            _clientList = new List<Model.modWELTEZAClientlist>();
            if (DeCompressor.ErrorHandle(e.Error, String.Empty) && DeCompressor.Execute<List<Model.modWELTEZAClientlist>>(e.Result, out _clientList))
            {
                gcUds.GridControl.ItemsSource = _clientList;
            }
        }

        #region Search Event

        /// <summary>
        /// Only SearchDone is detached here; Closed and RadioButtonChecked stay attached until
        /// Dispose.
        /// </summary>
        void gcUds_Closed(object sender, EventArgs e)
        {
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
        }

        /// <summary>
        /// Expects a selected row of type modWELTEZAClientlist. Resetting SearchShow stops the
        /// window from reopening until the search button is clicked again. The details load is then
        /// started for the chosen code.
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            cboClientCode.Text = (gcUds.GridControl.SelectedItem as Model.modWELTEZAClientlist).CCLIENTCODE;
            cTxtClientName.Text = (gcUds.GridControl.SelectedItem as Model.modWELTEZAClientlist).CCLIENTNAME;

            gcUds.Close();
            SearchShow = 0;
            GetClientDetails(cboClientCode.Text);
        }

        /// <summary>
        /// The numeric client code is always passed as 0, so the service identifies the client by
        /// the text code alone. The result arrives in _ProxyAddon_PaymentRequest_BritevanCompleted.
        /// </summary>
        void GetClientDetails(string tcClientCode)
        {
            
            IsLoading = true;
            int nClientCode = 0;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();

            _ProxyAddon.PaymentRequest_BritevanCompleted += new EventHandler<PaymentRequest_BritevanCompletedEventArgs>(_ProxyAddon_PaymentRequest_BritevanCompleted);
                    _ProxyAddon.PaymentRequest_BritevanAsync(tcClientCode, nClientCode,0);

        }

        /// <summary>
        /// Builds a separate instance so edits in the bound form do not change the grid row object.
        /// IntraDay and cIfsccode are not copied, so they start at their defaults in the copy;
        /// cIfsccode is later filled by the pay-mode handler when NEFT is chosen.
        /// </summary>
        private modABMSCIPayReq fnPayRequpdate(modABMSCIPayReq payReq)
        {
            return new modABMSCIPayReq
            {
                ClientCode = payReq.ClientCode,
                ClientName = payReq.ClientName,
                ProductCode = payReq.ProductCode,
                ProductDesc = payReq.ProductDesc,
                MaxPayout = payReq.MaxPayout,
                LedgerBal = payReq.LedgerBal,
                ClearBalance = payReq.ClearBalance,
                ReceivedAmt = payReq.ReceivedAmt,
                TokenNo = payReq.TokenNo,
                BankCode = payReq.BankCode,
                BankName = payReq.BankName,
                PaymentMode = payReq.PaymentMode,
                FirmBank = payReq.FirmBank,
                BankAccNumber = payReq.BankAccNumber,
                RequestProcessed = payReq.RequestProcessed,
                BankcdAcNo = payReq.BankcdAcNo,
                AccountNo = payReq.AccountNo
            };
        }

        /// <summary>
        /// All cached lists and the form model are reset before unpacking, so data from a
        /// previously loaded client does not survive a failed call.
        /// </summary>
        private void _ProxyAddon_PaymentRequest_BritevanCompleted(object sender, PaymentRequest_BritevanCompletedEventArgs e)
        {

            IsLoading = false;
            _ProxyAddon.PaymentRequest_BritevanCompleted -= new EventHandler<PaymentRequest_BritevanCompletedEventArgs>(_ProxyAddon_PaymentRequest_BritevanCompleted);
            _ABMSCIPayReq = new List<modABMSCIPayReq>();
            _PayMode = new List<GetPayMode>();
            _FirmBank = new List<GetFirmBank>();
            _ClientBank = new List<Model.GetClientBank>();
            _NextTradedDate = new List<tblDates>();
            lo = new List<ListContainer>();
            ABMSCIPayReq = new modABMSCIPayReq();

            if (DeCompressor.ErrorHandle(e.Error, String.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lo))
            {
                // Each container entry is decompressed separately into its own model type,
                // following the fixed positions 0 to 4.
                _ABMSCIPayReq = DeCompressor.Execute<List<Model.modABMSCIPayReq>>(lo[0].ListItem);
                _PayMode = DeCompressor.Execute<List<Model.GetPayMode>>(lo[1].ListItem);
                _FirmBank = DeCompressor.Execute<List<Model.GetFirmBank>>(lo[2].ListItem);
                _NextTradedDate = DeCompressor.Execute<List<tblDates>>(lo[3].ListItem);
                _ClientBank = DeCompressor.Execute<List<Model.GetClientBank>>(lo[4].ListItem);
               
                ABMSCIPayReqGrid = _ABMSCIPayReq;
                cboBankAcc.ItemsSource = _FirmBank;
                cboClientBank.ItemsSource = _ClientBank;
                if (_ABMSCIPayReq.Count > 0)
                {
                    txtBankName.Text = _ABMSCIPayReq[0].BankName;
                    // The bank fields are seeded from the first row, which is the same row the
                    // form binds to below.
                    cboClientBank.Text = _ABMSCIPayReq[0].BankcdAcNo;
                    txtBank.Text = _ABMSCIPayReq[0].AccountNo;
                }
                cboPayMode.ItemsSource = _PayMode;

                // The first element is the last requested amount: it overwrites the first row's
                // ReceivedAmt and fills the request box. The second element is kept as the token
                // that Save will send.
                if (e.tnLastReqAmtToken != null && e.tnLastReqAmtToken.Count > 0 && ABMSCIPayReqGrid != null && ABMSCIPayReqGrid.Count > 0)
                {
                    ABMSCIPayReqGrid[0].ReceivedAmt = Convert.ToDouble(e.tnLastReqAmtToken[0]);
                    txtReqPayout.Text = Convert.ToString(e.tnLastReqAmtToken[0]);
                    lnLastTokenNo = e.tnLastReqAmtToken[1];
                }
                lytMaxPay.Label = this.srvDate.ToString("dd/MM/yyyy");
                // These lines read the first date row, so the service must return at least one
                // date entry.
                lytLedBal.Label =this._NextTradedDate[0].FOPAYINDATE;
                lytclBal.Label = this._NextTradedDate[0].CASHPAYINDATE;
                
                dgvPaymentRequest.Columns[4].Header = this.srvDate.ToString("dd/MM/yyyy");
                dgvPaymentRequest.Columns[5].Header = this._NextTradedDate[0].FOPAYINDATE;
                dgvPaymentRequest.Columns[6].Header = this._NextTradedDate[0].CASHPAYINDATE;
                
                // The first row already carries the amount set above, so the bound copy shows it.
                // With no rows, every client field is cleared and the user is told.
                if(ABMSCIPayReqGrid.Count > 0)
                    ABMSCIPayReq = fnPayRequpdate(ABMSCIPayReqGrid[0]);
                else
                {
                    cboClientCode.Text = cTxtClientName.Text =  txtBankName.Text = txtBank.Text = String.Empty;
                    ABMSCIPayReq = new modABMSCIPayReq();
                    MessageHelper.Show("No Data Exist for this Client");
                }
            }

        }

        /// <summary>
        /// Toggles the Close and Save toolbar buttons together; the save handler re-enables them
        /// after a successful save.
        /// </summary>
        private void EnableButtons(bool isEnable)
        {
            CRUDD.EnableButton(ButtonType.Close, isEnable);
              CRUDD.EnableButton(ButtonType.Save, isEnable);
        }

        private void Excel()
        { 
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            // Records the menu action with a fixed option id. No completion handler is attached,
            // so the export continues without waiting for it.
            _ProxyAddon.OptionHistoryAsync("Personal Addon I", "Payment Request - Single Payment Request - Excel Click", 2375);
            // Only a null ItemsSource counts as "no records"; an empty list still goes through
            // export.
            if (dgvPaymentRequest.ItemsSource != null)
            {
                this.Cursor = Cursors.Wait;
                string strHeaderMid = "Payment Request For F.Y." + CurrentCompany.FinancialYear;
                // ColText and ColColor are parallel pipe-delimited lists that pair each named
                // column with a highlight colour.
                string ColText = "NTOKEN|ClientCode";
                string ColColor = @"Cyan|Yellow";
                string strMgs = ExportToExcel.ExportDataGrid(dgvPaymentRequest, "Payment Request -" + ABMSCIPayReq.ClientCode, "PaymentRequest", strHeaderMid, CurrentCompany.Telnofen, ColText, ColColor, AppResources.XLVersion);
                if (!String.IsNullOrWhiteSpace(strMgs))
                {
                    MessageHelper.Show(strMgs, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        private void Refresh()
        {
            if (!string.IsNullOrEmpty(cboClientCode.Text))
                GetClientDetails(cboClientCode.Text);
        }

        #region CalApportionLatest
        /// <summary>
        /// Returns the negative value nearest to zero among the three balances, or 0 when none is
        /// negative. A null compared with a number yields false, so null values are skipped.
        /// Example: (-500, -200, 100) starts at -500, moves to -200 because -500 &lt; -200, and
        /// ignores 100, giving -200. The sentinel -99999999999.99 marks the case where no value was
        /// taken. Any exception is logged and 0 is returned.
        /// </summary>
        double fnLiest(double? srv1, double? srv2,double? srv3)
        {
            try
            {

                double lmaxval =         -99999999999.99;
                if(srv1 < 0 && srv1 != null)
                {
                    lmaxval = Convert.ToDouble(srv1);
                }
                if(lmaxval < srv2 && srv2 != null && srv2 < 0)
                {
                    lmaxval = Convert.ToDouble(srv2);

                }
                if(lmaxval < srv3 && srv3 != null && srv3 < 0)
                {
                    lmaxval = Convert.ToDouble(srv3);

                }

                return lmaxval == -99999999999.99 ? 0 : lmaxval;
            }
            catch (Exception xe)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(xe.Message, xe.StackTrace, MethodBase.GetCurrentMethod().Name);
                return 0;
            }
        }
        #endregion
        #region Update and Save
        /// <summary>
        /// Works only on the bound form model; the grid rows are not read here.
        /// </summary>
        private void Save()
        {

            if (ABMSCIPayReq != null)
            {

                // Negating the result turns the smallest debit into an available amount. Balances
                // of (-500, -200, 100) give 200 available, while all non-negative balances give 0,
                // so any positive request is then refused.
                double _clear = fnLiest(ABMSCIPayReq.MaxPayout, ABMSCIPayReq.LedgerBal, ABMSCIPayReq.ClearBalance) * -1;
                string Strformat = "{0:0.00}";
                // The minus sign is stripped from the text, so the comparison uses the absolute
                // requested amount. For example, 150 against 200 available passes, while 250 is
                // refused.
                double ldPaid = Convert.ToDouble(string.Format(Strformat, ABMSCIPayReq.ReceivedAmt.ToString().Replace("-", "")));
                if (ldPaid > _clear)
                {
                    MessageHelper.Show("Pay Request cannot be Greater than Available Balance");
                }
                else if (ABMSCIPayReq.ReceivedAmt <= 0)
                {
                    MessageHelper.Show("Pay Request cannot be less than or equal to zero", "Message", txtReqPayout);
                }
                else
                {
                    ErrorWindow.Result MSGR = MessageHelper.Show("Do you want to Save Request?", "Payment Request", MsgBoxBtnType.YESNO);

                    if (MSGR == ErrorWindow.Result.Yes)
                    {
                        string bankCode = string.Empty;
                        List<Model.modPayReq> _payReq = new List<Model.modPayReq>();
                        TempPic = new List<Model.tblPay>();

                        // Both checks run only after the user confirms. Save is re-enabled before
                        // returning so the user can correct the field and try again.
                        if (string.IsNullOrEmpty(ABMSCIPayReq.FirmBank))
                        {
                            MessageHelper.Show("Firm Bank cannot be Left Empty", "Payment Request", ABMSCIPayReq.FirmBank);
                            CRUDD.EnableButton(ButtonType.Save, true);
                            return;
                        }
                        if (string.IsNullOrEmpty(ABMSCIPayReq.PaymentMode))
                        {
                            MessageHelper.Show("PayMode cannot be Left Empty", "Payment Request", ABMSCIPayReq.PaymentMode);
                            CRUDD.EnableButton(ButtonType.Save, true);
                            return;
                        }

                        // A single request row is built. The token comes from lnLastTokenNo, which
                        // is 0 when the service returned no last token. The source is fixed at 7.
                        TempPic.Add(new tblPay
                        {
                            Token = lnLastTokenNo.ToString().Trim(),
                            ClientBank = ABMSCIPayReq.BankCode,
                            ClientCode = ABMSCIPayReq.ClientCode,
                            PayReq = Convert.ToDouble(ABMSCIPayReq.ReceivedAmt),
                            FirmBank = ABMSCIPayReq.FirmBank,
                            PayMode = ABMSCIPayReq.PaymentMode,
                            ClientAcNo = ABMSCIPayReq.BankAccNumber,
                            IntraDay = ABMSCIPayReq.IntraDay,
                            cIfsccode = ABMSCIPayReq.cIfsccode,
                            nSource = 7
                        });

                        // The projection maps the tblPay field names onto modPayReq. The token
                        // string is parsed back to an int, so it must hold a whole number.
                        _payReq = TempPic.Select(x => new modPayReq
                        {
                            Token = Convert.ToInt32(x.Token),
                            BankCode = x.ClientBank,
                            ClientCode = x.ClientCode,
                            ReceivedAmt = x.PayReq,
                            FirmBank = x.FirmBank,
                            PaymentMode = x.PayMode,
                            BankAccNumber = x.ClientAcNo,
                            NIntraDay = x.IntraDay,
                            cIfsccode = x.cIfsccode,
                            nSource = x.nSource
                        }).ToList();

                        if (_payReq != null && _payReq.Count > 0)
                        {
                            IsLoading = true;
                            // A GUID makes every upload file name unique. The same name is later
                            // passed to the save service, so it must stay in the field until
                            // upload completes.
                            lcXmlFileName = "PayReqTransfer_" + Guid.NewGuid().ToString() + ".zip";
                            // The request list is serialized and then compressed before upload,
                            // and the result is handled by the two uploader events attached next.
                            byte[] pbyteArray = ServerSerialization.Client.Serialize(_payReq);
                            byte[] buff = DeCompressor.GetCompressedByteArray(pbyteArray);
                            cUserState = "PersonalAddonPayReqSingle";
                            objUploader = new Uploader(lcXmlFileName, buff);
                            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                        else
                            MessageHelper.Show("Please Select atleast One Record for Transaction Transfer", "Single Payment Request", dgvPaymentRequest);
                    }
            }
            }
        }

        #endregion

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        #endregion
        #endregion

        #region Events of Completed
        /// <summary>
        /// Setting SearchShow to 1 before getClientList is what allows the window to open. The code
        /// box is emptied so the search result can fill it.
        /// </summary>
        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {
            SearchShow = 1;
            cboClientCode.Text = String.Empty;
            getClientList();
            MyControlManager.SetIsRequired(cboClientCode, false);
        }

        /// <summary>
        /// The bank sources and texts are cleared on every focus loss. An empty code leaves the
        /// form cleared without calling the service.
        /// </summary>
        private void cboClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
                cboBankAcc.ItemsSource = null;
                cboClientBank.ItemsSource = null;
                _ABMSCIPayReq = new List<modABMSCIPayReq>();
                txtBankName.Text = txtBank.Text = String.Empty;
                if (!string.IsNullOrEmpty(cboClientCode.Text))
                    GetClientDetails(cboClientCode.Text);
        }

        private void btnClient_Click(object sender, MouseButtonEventArgs e)
        {
            if (!string.IsNullOrEmpty(cboClientCode.Text))
                GetClientDetails(cboClientCode.Text);
        }

        /// <summary>
        /// NEFT needs an IFSC code. If the form model has none, the code is copied from the
        /// selected client bank. With no client bank selected, the combo is moved to index 1 and
        /// PaymentMode is left unchanged in this pass. Any other mode, or NEFT with an IFSC already
        /// present, is stored directly.
        /// </summary>
        private void cboPayMode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboPayMode.SelectedItem != null)
            {
                var pMode = Convert.ToString((cboPayMode.SelectedItem as GetPayMode).STR1);
                if (pMode == "NEFT" && string.IsNullOrWhiteSpace(ABMSCIPayReq.cIfsccode))
                {
                    if (cboClientBank.SelectedItem != null)
                    {
                        ABMSCIPayReq.cIfsccode = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).IFSCCode);
                        ABMSCIPayReq.PaymentMode = pMode;
                    }
                    else 
                    {
                        cboPayMode.SelectedIndex = 1;
                        MessageHelper.Show("IFSC Code does not exist so you cannot change Pay mode as NEFT");
                    }

                }
                else
                    ABMSCIPayReq.PaymentMode = Convert.ToString((cboPayMode.SelectedItem as GetPayMode).STR1);
            }
        }

        /// <summary>
        /// Only the firm bank's code is stored in the model; that is the value Save checks for
        /// emptiness.
        /// </summary>
        private void cboBankAcc_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboBankAcc.SelectedItem != null)
                ABMSCIPayReq.FirmBank = Convert.ToString((cboBankAcc.SelectedItem as GetFirmBank).BankCode);
        }

        /// <summary>
        /// Writes the same model fields as cboClientBank_SelectedIndexChanged, but takes
        /// BankAccNumber from BankcdAcNo instead of AccountNo. Whichever handler runs last
        /// determines the stored value.
        /// </summary>
        private void cboClientBank_EditValueChanged(object sender, EventArgs e)
        {
            if ((e as DevExpress.Xpf.Editors.EditValueChangedEventArgs).NewValue as GetClientBank != null)
            {
                ABMSCIPayReq.BankCode = ((e as DevExpress.Xpf.Editors.EditValueChangedEventArgs).NewValue as GetClientBank).BankCode;
                ABMSCIPayReq.BankName = ((e as DevExpress.Xpf.Editors.EditValueChangedEventArgs).NewValue as GetClientBank).ClientBankName;
                ABMSCIPayReq.BankAccNumber = ((e as DevExpress.Xpf.Editors.EditValueChangedEventArgs).NewValue as GetClientBank).BankcdAcNo;
                txtBankName.Text = ((e as DevExpress.Xpf.Editors.EditValueChangedEventArgs).NewValue as GetClientBank).ClientBankName;
                txtBank.Text = ((e as DevExpress.Xpf.Editors.EditValueChangedEventArgs).NewValue as GetClientBank).BankcdAcNo;
                cboClientBank.Text = ((e as DevExpress.Xpf.Editors.EditValueChangedEventArgs).NewValue as GetClientBank).BankCode;
            }
        }

        /// <summary>
        /// Setting EditValue at the end can raise cboClientBank_EditValueChanged, which rewrites
        /// the same fields from the chosen bank.
        /// </summary>
        private void cboClientBank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboClientBank.SelectedItem != null)
            {
                ABMSCIPayReq.BankCode = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).BankCode);
                ABMSCIPayReq.BankName = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).ClientBankName);
                ABMSCIPayReq.BankAccNumber = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).AccountNo);
                txtBankName.Text = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).ClientBankName);
                txtBank.Text = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).AccountNo);
                cboClientBank.Text = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).BankcdAcNo);
                cboClientBank.EditValue = Convert.ToString((cboClientBank.SelectedItem as GetClientBank).BankcdAcNo);
            }
        }

        /// <summary>
        /// Negative row handles are not data rows, so only a real focused row is copied into the
        /// form model.
        /// </summary>
        private void vwPaymentRequest_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            if (vwPaymentRequest.FocusedRowHandle >= 0 && dgvPaymentRequest.CurrentItem != null)
                ABMSCIPayReq = fnPayRequpdate(dgvPaymentRequest.CurrentItem as modABMSCIPayReq);
        }
        #endregion

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {

                // The save service is called only when the upload state text is "Uploaded".
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    // The caller is reported as "Branch" or "H.O." depending on
                    // CurrentUser.OleClass.
                    string strBranch = CurrentUser.OleClass ? "Branch" : "H.O.";

                    mClient = ServiceFactory.CreateService1Client();
                    mClient.LD_SavePayrequestCompleted += new EventHandler<LD_SavePayrequestCompletedEventArgs>(mClient_LD_SavePayrequestCompleted);
                    // The file name ends in ".zip", so the Replace leaves it unchanged and the
                    // service receives the uploaded name as is.
                    mClient.LD_SavePayrequestAsync(lcXmlFileName.Replace(".txt", ".xml"), ABMSCIPayReq.ProductCode, strBranch, cUserState);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The token is reset whatever the outcome, so a later Save without reloading the client
        /// sends token 0.
        /// </summary>
        private void mClient_LD_SavePayrequestCompleted(object sender, LD_SavePayrequestCompletedEventArgs e)
        {
            IsLoading = false;
            lnLastTokenNo = 0;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                // Only the exact string "True" counts as success; the grid and form are then
                // emptied and the toolbar buttons re-enabled.
                if (e.Result != null && e.Result == "True")
                {
                    List<modABMSCIPayReq> _PayReq = new List<modABMSCIPayReq>();
                    dgvPaymentRequest.ItemsSource = _PayReq;
                    ABMSCIPayReq = new modABMSCIPayReq();
                    EnableButtons(true);
                    MessageHelper.Show(" Record Saved Successfully", "Save");
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Transfered");
                }
            }
        }

        /// <summary>
        /// Only the error handler is detached here; the completed handler stays attached until it
        /// fires or Dispose runs.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {

            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        /// <summary>
        /// The text this control supplies through IBaseControl as its title.
        /// </summary>
        public string GetTitle()
        {
            return "Single Client Payment Request";
        }

        /// <summary>
        /// Null means the control names no element to receive initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Detaches handlers, aborts service clients and drops references to controls and lists.
        /// ABMSCIPayReqGrid and ABMSCIPayReq read dgvPaymentRequest and LayoutRoot, so they must be
        /// cleared before those controls are set to null below.
        /// </summary>
        public void Dispose()
        {
            if(_ProxyAddon != null)
            { 
                _ProxyAddon.PaymentRequest_Britevan_ClientListCompleted -= new EventHandler<PaymentRequest_Britevan_ClientListCompletedEventArgs>(_ProxyAddon_PaymentRequest_Britevan_ClientListCompleted);
                _ProxyAddon.PaymentRequest_BritevanCompleted -= new EventHandler<PaymentRequest_BritevanCompletedEventArgs>(_ProxyAddon_PaymentRequest_BritevanCompleted);
                _ProxyAddon.Abort();
                _ProxyAddon = null;
            }
            if (Proxy != null)
            {
                Proxy.Abort();
                Proxy = null;
            }
            if (mClient != null)
            {
                mClient.LD_SavePayrequestCompleted -= new EventHandler<LD_SavePayrequestCompletedEventArgs>(mClient_LD_SavePayrequestCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader = null;
            }
            if (gcUds != null)
            {
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.Closed -= new EventHandler(gcUds_Closed);
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds = null;
            }
            cboClientCode.LostFocus -= new RoutedEventHandler(cboClientCode_LostFocus);
            cboClientCode = null;
            btnClient.Click -= new MouseButtonEventHandler(btnClient_Click);
            btnClient = null;
            cboPayMode.SelectedIndexChanged -= new RoutedEventHandler(cboPayMode_SelectedIndexChanged);
            cboPayMode.ItemsSource = null;
            cboPayMode = null;
            cboBankAcc.SelectedIndexChanged -= new RoutedEventHandler(cboBankAcc_SelectedIndexChanged);
            cboBankAcc.ItemsSource = null;
            cboBankAcc = null;
            vwPaymentRequest.FocusedRowChanged -= new FocusedRowChangedEventHandler(vwPaymentRequest_FocusedRowChanged);
            vwPaymentRequest = null;
            _clientList = null;
            Roles = null;
            TempPic = null;
            _ABMSCIPayReq = null;
            _PayMode = null;
            _FirmBank = null;
            _NextTradedDate = null;
            lo = null;
            SearchShow = 0;
            TempCode = lcXmlFileName = cUserState = null;
            CRUDD = null;
            lySearch = null;
            txtProductDesc = null;
            lytMaxPay = lytLedBal = lytclBal = null;
            txtMaxPayOut = txtLedgerBalance = txtClearBalance = txtReqPayout = null;
            cTxtClientName = null;
            cboClientBank.ItemsSource = null;
            cboClientBank = null;
            txtBankName = txtBank = null;
            if (_ClientBank != null)
            {
                _ClientBank.Clear();
                _ClientBank = null;
            }
            ButtonInfo = null;
            if (ABMSCIPayReq != null)
            {
                ABMSCIPayReq = new modABMSCIPayReq();
                ABMSCIPayReq = null;
            }
            if (ABMSCIPayReqGrid != null)
            {
                // Clearing empties the list the grid is bound to before the property is reset to
                // null.
                ABMSCIPayReqGrid.Clear();
                ABMSCIPayReqGrid = null;
            }
            dgvPaymentRequest.Columns.Clear();
            dgvPaymentRequest.ItemsSource = null;
            dgvPaymentRequest = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
