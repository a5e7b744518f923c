/*
 * Builds one of three outputs, depending on the option name passed to the constructor: an
 * inter-settlement transfer, pledge instructions or unpledge instructions. Each is shown either as
 * an on-screen report or as a DOS-style file sent to preview, file or printer. The constructor
 * starts one lookup call whose result fills the exchange list, the depository list and the slip
 * books; picking a DP or an exchange then works out the next slip number from those books. Ok
 * checks the file name, the serial range and, for inter-settlement, the last slip, then starts one
 * report request on a fresh report client. Its completion handler binds the rows to a grid built
 * from pipe-separated column specs, then either opens a report for Window Preview or chains a
 * second call whose result goes to PrintFactory. Each completion handler detaches itself, and
 * Dispose detaches whatever is left and releases the controls.
 */
using Model;
using FenraTo.ReportDataProxy;
using FenraTo.QueryDataProxy;
using FenraTo.AddonProxy;
using AppControls;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Linq;

namespace FenraTo.QuanevoData.DpPool_Details
{
    public partial class InterSettlementTransfer : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Lookup client, used once, by the constructor, for exchanges, depositories and slip
        /// books.
        /// </summary>
        private QuanevoDataServiceClient mclient = null;
        /// <summary>
        /// Report client; CallFunc and the Window-less branches replace it with a new instance per
        /// request, so the handlers are always attached to the newest one.
        /// </summary>
        private MyServiceClient mobject = null;
        /// <summary>
        /// Role-check client; only created for the inter-settlement option.
        /// </summary>
        private AddonServiceClient _AddonProxy = null;

        private AppControls.SearchBox grdColumnGenerate = null;
        private DevExpress.Xpf.Printing.DocumentPreview docDetails = null;

        /// <summary>
        /// Book type of the chosen DP row; it filters the slip books and is sent with the
        /// inter-settlement request.
        /// </summary>
        private string Depository = string.Empty;
        /// <summary>
        /// Second part of the chosen exchange's CODE~OPERATION pair, sent as the operation argument
        /// of the inter-settlement request.
        /// </summary>
        private string Operation = string.Empty;
        /// <summary>
        /// Zip name returned by the first report call; it names the downloaded file and is handed
        /// to the DOS file call and to the report parameters.
        /// </summary>
        private string FileName = null;
        /// <summary>
        /// Six DP address parts joined by '#', built when a DP row is chosen.
        /// </summary>
        private string Address = null;
        private string OptionName = string.Empty;
        /// <summary>
        /// Scratch for the CODE~OPERATION pair in ccboExchange_SelectedIndexChanged; cleared right
        /// after use.
        /// </summary>
        private string lestring = string.Empty;

        /// <summary>
        /// Parallel pipe-separated column specs filled and cleared by GridColumnGenerator; the i-th
        /// entry of each string describes the same grid column.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;

        /// <summary>
        /// Starts empty so that a slip lookup made before the books arrive finds no book and yields
        /// 0.
        /// </summary>
        private List<getSlipBookMaster> _listSlip = new List<getSlipBookMaster>();
        private List<ListContainer> _listExchanges = null;
        private List<getSlipBookMaster> _listtemp = null;
        private List<AppControls.tbllds> lstShortcutInfo = null;
        private List<ExchangeMaster> _list = null;
        private List<GetInterSettlementTransfer> _listSerachDepository = null;
        private List<GetInterSettlementTransfer> _listInterSettle = null;

        /// <summary>
        /// Takes the option name that picks the mode. "brDpPoolDeta322" means inter-settlement,
        /// "brDpPoolDeta1571" means pledge and "brDpPoolDeta1573" means unpledge. Any other value
        /// gets the unpledge header and title, but CallFunc sends no request for it.
        /// </summary>
        public InterSettlementTransfer(string OptName)
        {
            InitializeComponent();
            _CurrActionControl = navCrud;
            OptionName = OptName;

            this.TabDetails.Header = (OptionName.Equals("brDpPoolDeta322") ? "Inter Settlement Transfer" :
                                          (OptionName.Equals("brDpPoolDeta1571") ? "Pledge Instructions" : "Unpledge Instructions"));

            this.chkEntireSerial.IsChecked = true;
            this.dtExecutionDate.DateTime = System.DateTime.Now;
            // The lookup call starts before the mode-specific layout is set; its handler fills the
            // combos later, on completion.
            mclient = ServiceFactory.CreateQuanevoDataClient();
            mclient.GetExchangesCompleted += new EventHandler<GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
            mclient.GetExchangesAsync(null);

            // Pledge: sets the default text file name, hides the exchange, reinitialize, last-slip
            // and club panels, and shows the bank confirmation and market date panels.
            if (OptionName.Equals("brDpPoolDeta1571"))
            {
                this.ctxtFileName.Text = "PLEDPRT";
                this.dtMarketDate.DateTime = System.DateTime.Now;
                this.LayExchange.Visibility = this.LayReinitailize.Visibility = this.LayLastSlip.Visibility = this.LayClubExtra.Visibility = Visibility.Collapsed;
                this.LayBankConfirm.Visibility = this.LayMarketDate.Visibility = Visibility.Visible;
            }


            // Unpledge: hides the bank confirmation panel along with the slip-related ones but
            // keeps the exchange panel visible; the market date panel's visibility is left as the
            // markup sets it.
            if (OptionName.Equals("brDpPoolDeta1573"))
            {
                this.ctxtFileName.Text = "UNPLEDGE";
                this.dtMarketDate.DateTime = System.DateTime.Now;
                this.LayBankConfirm.Visibility = this.LayReinitailize.Visibility = this.LayLastSlip.Visibility = this.LayClubExtra.Visibility = Visibility.Collapsed;
            }

            // The toolbar Ok runs the same validation path as the Ok button and always reports the
            // action as handled.
            this.navCrud.OkFunc = () => { btnbasic_OkClick(null, null); return true; };
            this.navCrud.InfoFunc = () => { InfoClick(); return true; };

            ShortCutBind();
            // Runs last, so the role result can disable Ok after the shortcut grid is in place.
            CheckRole();
        }

        /// <summary>
        /// Each output change resets the copy count to 1. The three preview or printer choices lock
        /// the copy count and file name, while "File" unlocks both. Any other text leaves their
        /// state as it was.
        /// </summary>
        private void cboSlctOtput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            this.spnNosCopy.Text = "1";
            if (this.cboSlctOtput.Text.Equals("Printer") || this.cboSlctOtput.Text.Equals("Dos Preview") ||
                this.cboSlctOtput.Text.Equals("Window Preview"))
            {
                this.spnNosCopy.IsEnabled = this.ctxtFileName.IsEnabled = false;
                this.spnNosCopy.IsReadOnly = this.ctxtFileName.IsReadOnly = true;

            }
            else if (this.cboSlctOtput.Text.Equals("File"))
            {
                this.spnNosCopy.IsEnabled = this.ctxtFileName.IsEnabled = true;
                this.spnNosCopy.IsReadOnly = this.ctxtFileName.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Takes the DP row the user picked and copies its code, name and book type into the form.
        /// It also joins the six address parts with '#', so a row with parts A1, A2, A3, City,
        /// State, Pin gives "A1#A2#A3#City#State#Pin". A missing part leaves an empty segment
        /// between two '#'.
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            GetInterSettlementTransfer _GetInterSettlementTransfer = this.leDpDetails.SelectedItem as GetInterSettlementTransfer;
            if (_GetInterSettlementTransfer == null)
                return;
            this.leDpDetails.Text = _GetInterSettlementTransfer.CDPCODE;
            this.ctxtDPName.Text = _GetInterSettlementTransfer.DepositoryName;
            Depository = _GetInterSettlementTransfer.CDepository;
            Address = _GetInterSettlementTransfer.Address1 + "#" + _GetInterSettlementTransfer.Address2 + "#" + _GetInterSettlementTransfer.Address3 + "#" + _GetInterSettlementTransfer.City + "#" + _GetInterSettlementTransfer.State + "#" + _GetInterSettlementTransfer.PinCode;
            _GetInterSettlementTransfer = null;
        }

        /// <summary>
        /// Only the inter-settlement mode reacts. The handler joins the exchange's CODE and
        /// OPERATION with '~' and splits them back, putting the code in the combo text and the
        /// operation in Operation. It then reruns the slip lookup so the last-slip field matches
        /// the new exchange.
        /// </summary>
        private void ccboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (OptionName.Equals("brDpPoolDeta322") && this.ccboExchange.SelectedItem != null)
            {
                lestring = (this.ccboExchange.SelectedItem as ExchangeMaster).CODE + "~" + (this.ccboExchange.SelectedItem as ExchangeMaster).OPERATION;
                var arr = lestring.Split('~');
                this.ccboExchange.Text = arr[0];
                Operation = arr[1];
                leDpDetails_LostFocus(null, null);
                lestring = null;
                arr = null;
            }
        }

        /// <summary>
        /// Works out the next free slip number for the chosen DP and exchange. It does nothing
        /// while the DP text is empty, so the field keeps its previous value.
        /// </summary>
        private void leDpDetails_LostFocus(object sender, RoutedEventArgs e)
        {
            if (this.leDpDetails.Text != "")
            {
                _listtemp = new System.Collections.Generic.List<getSlipBookMaster>();
                // Only "IS" slip books whose book type equals the chosen DP's Depository and whose
                // exchange code equals the combo text count.
                _listtemp = _listSlip.Where(p => p.CBOOKTYPE.Equals(Depository) & p.CSLIPBOOK.Equals("IS") & p.CEXCHCODE.Equals(this.ccboExchange.Text)).ToList();
                int lnUsed = 0;
                Int64 llstSlipNo = 0;
                // Takes the first book, in list order, that still has room. Example: a book with
                // start 900, used 100 and end 999 gives 1000, which is above 999, so it is
                // skipped. Then a book with start 1000, used 25 and end 1049 gives 1025, which is
                // within range, so 1025 becomes the last slip. With no fitting book the field
                // shows 0.
                for (int i = 0; i < _listtemp.Count; i++)
                {
                    var nlastSlip = (Convert.ToInt64(_listtemp[i].NUSED) + Convert.ToInt64(_listtemp[i].NSTARTSLIPNUMBER));
                    if (nlastSlip <= Convert.ToInt64(_listtemp[i].NENDSLIPNUMBER))
                    {
                        lnUsed = Convert.ToInt32(_listtemp[i].NUSED);
                        llstSlipNo = _listtemp[i].NSTARTSLIPNUMBER + lnUsed;
                        break;
                    }
                }
                _listtemp = null;
                this.ctxtLastSlip.Text = Convert.ToString(llstSlipNo);
            }
        }

        /// <summary>
        /// Whole-range mode: both serial fields are disabled and cleared, so CallFunc sends 0 for
        /// both bounds along with the checked flag.
        /// </summary>
        private void chkEntireSerial_Checked(object sender, RoutedEventArgs e)
        {
            this.ctxtSerialNoFrom.IsEnabled = this.ctxtSerialNoTo.IsEnabled = false;
            this.ctxtSerialNoFrom.Text = this.ctxtSerialNoTo.Text = "";
        }

        /// <summary>
        /// Range mode: both fields are enabled and cleared for fresh entry.
        /// </summary>
        private void chkEntireSerial_Unchecked(object sender, RoutedEventArgs e)
        {
            this.ctxtSerialNoFrom.IsEnabled = this.ctxtSerialNoTo.IsEnabled = true;
            this.ctxtSerialNoFrom.Text = this.ctxtSerialNoTo.Text = "";
        }

        /// <summary>
        /// Sets IsLoading first and clears it on each validation failure. On success IsLoading
        /// stays set until a completion handler clears it.
        /// </summary>
        private void btnbasic_OkClick(object sender, AppControls.BasicButtonArgs e)
        {
            IsLoading = true;
            if (string.IsNullOrWhiteSpace(this.ctxtFileName.Text))
            {
                AppControls.MessageHelper.Show("Text File Name cannot be Empty.");
                IsLoading = false;
            }
            else
            {
                // The order check runs only when both bounds are filled. For example, from 50 to
                // 20 is rejected, while from 20 to 50, or any case with one bound empty, goes on
                // to CallFunc.
                if (!string.IsNullOrEmpty(this.ctxtSerialNoFrom.Text) && !string.IsNullOrEmpty(this.ctxtSerialNoTo.Text))
                {
                    if (Convert.ToInt64(this.ctxtSerialNoFrom.Text) > Convert.ToInt64(this.ctxtSerialNoTo.Text))
                    {
                        AppControls.MessageHelper.Show("Start Serial Number cannot be greater than To Serial Number.");
                        IsLoading = false;
                    }
                    else
                        CallFunc();
                }
                else
                    CallFunc();
            }
        }

        /// <summary>
        /// Only the inter-settlement mode asks for rights, under the "INTERSETTLETRANSF" key. The
        /// other modes leave Ok as the markup sets it.
        /// </summary>
        private void CheckRole()
        {
            if (OptionName.Equals("brDpPoolDeta322"))
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.GetRolesDetailsAsync("INTERSETTLETRANSF", "", "", null);
            }
        }

        /// <summary>
        /// Detaches itself first, so each request is handled once. If ErrorHandle returns false it
        /// stops with Ok untouched; otherwise the first result value turns into the Ok button's
        /// enabled state, and a false value also shows a message.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (!DeCompressor.ErrorHandle(e.Error))
                return;
            navCrud.EnableButton(AppControls.ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
            if (!Convert.ToBoolean(e.Result[0]))
            {
                AppControls.MessageHelper.Show("You do not have rights to access this option");
            }
        }

        /// <summary>
        /// Sets the base-control flag that shows the shortcut key grid.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut grid with one row for Ok (Alt + O). The row carries the rights key
        /// only in inter-settlement mode, the same key CheckRole uses.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new System.Collections.Generic.List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = (OptionName.Equals("brDpPoolDeta322") ? "INTERSETTLETRANSF" : "") });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        /// <summary>
        /// The last slip is mandatory only for inter-settlement. Each branch creates a new report
        /// client, attaches its completion handler, and sends the request. Checked boxes go out as
        /// 1 and unchecked as 0, and empty text fields go out as 0.
        /// </summary>
        private void CallFunc()
        {
            if (string.IsNullOrWhiteSpace(this.ctxtLastSlip.Text) && !OptionName.Equals("brDpPoolDeta1571") && !OptionName.Equals("brDpPoolDeta1573"))
            {
                AppControls.MessageHelper.Show("Last Slip Number cannot be left Empty.");
                IsLoading = false;
            }
            else
            {
                mobject = ServiceFactory.CreateMyReportsClient();
                if (OptionName.Equals("brDpPoolDeta322"))
                {
                    mobject.GetInterSettlementTransferCompleted += new EventHandler<GetInterSettlementTransferCompletedEventArgs>(mobject_GetInterSettlementTransferCompleted);
                    // The inter-settlement request parses the serials as 64-bit values; the pledge
                    // and unpledge requests below parse them as 32-bit values.
                    mobject.GetInterSettlementTransferAsync((string.IsNullOrEmpty(this.ctxtLastSlip.Text) ? 0 : Convert.ToInt64(this.ctxtLastSlip.Text)),
                                                             "", this.leDpDetails.Text, Depository,
                                                             1, this.ccboExchange.Text,
                                                             this.dtExecutionDate.DateTime, Convert.ToInt32(this.chkEntireSerial.IsChecked),
                                                             (string.IsNullOrEmpty(this.ctxtSerialNoFrom.Text) ? 0 : Convert.ToInt64(this.ctxtSerialNoFrom.Text)),
                                                             (string.IsNullOrEmpty(this.ctxtSerialNoTo.Text) ? 0 : Convert.ToInt64(this.ctxtSerialNoTo.Text)), " ", Operation,
                                                             Convert.ToInt32(this.chkReinitializeSlip.IsChecked), Convert.ToInt32(this.chkClubCommonISIN.IsChecked), " ", null);
                }
                else if (OptionName.Equals("brDpPoolDeta1571"))
                {
                    mobject.PledgeInstructionCompleted += new EventHandler<PledgeInstructionCompletedEventArgs>(mobject_PledgeInstructionCompleted);
                    mobject.PledgeInstructionAsync(Convert.ToInt32(this.chkEntireSerial.IsChecked), (string.IsNullOrEmpty(this.ctxtSerialNoFrom.Text) ? 0 : Convert.ToInt32(this.ctxtSerialNoFrom.Text)),
                                                                  (string.IsNullOrEmpty(this.ctxtSerialNoTo.Text) ? 0 : Convert.ToInt32(this.ctxtSerialNoTo.Text)),
                                                                  this.dtExecutionDate.DateTime, this.dtMarketDate.DateTime, null);
                }
                else if (OptionName.Equals("brDpPoolDeta1573")) //Unpledge Printout
                {
                    mobject.UnPledgeInstructionCompleted += new EventHandler<UnPledgeInstructionCompletedEventArgs>(mobject_UnPledgeInstructionCompleted);
                    mobject.UnPledgeInstructionAsync(Convert.ToInt32(this.chkEntireSerial.IsChecked), (string.IsNullOrEmpty(this.ctxtSerialNoFrom.Text) ? 0 : Convert.ToInt32(this.ctxtSerialNoFrom.Text)),
                                                                  (string.IsNullOrEmpty(this.ctxtSerialNoTo.Text) ? 0 : Convert.ToInt32(this.ctxtSerialNoTo.Text)), this.dtExecutionDate.DateTime, null);
                }
            }
        }

        /// <summary>
        /// Rebuilds the grid columns for the current mode from six parallel pipe-separated strings.
        /// Inter-settlement has 17 columns, three of them hidden (the two market types and the NSDL
        /// client id). Pledge and unpledge share 22 columns, with the address block hidden and
        /// totals on Quantity, Market Rate and Market Value. When adding a column, add an entry at
        /// the same position in all six strings.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // The loading panel covers the grid while columns are generated and is turned off
                // after Generate returns.
                this.gcInterSettlement.ShowLoadingPanel = true;
                grdColumnGenerate = new AppControls.SearchBox();

                lcFieldHeader = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcFieldName = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;

                if (OptionName.Equals("brDpPoolDeta322"))
                {
                    lcFieldHeader = "Exchange|From Booktype|To Booktype|Settlement|Trf Settlement|Serial|Give Depository|" +
                                    "Transaction|Sub Trans|ISIN Code|Scrip Code|Scrip Name|Give Quantity|Trf From Market Type|Trf To Market Type|NSDL Client Id|Prefix";
                    lnColumnWidth = "100|120|120|80|80|80|100|80|90|100|80|150|90|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcFieldName = "Exchcode|CFROMBOOKTYPE|CTOBOOKTYPE|Vallan|Trfvallan|Serial|Givdepository|" +
                                  "Transaction|Subtrans|Isincode|Compcode|Shortscrip|Givqty|MarketTypeFrom|MarketTypeTo|NSDLClientID|ICPREFIX";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName.Equals("brDpPoolDeta1571"))
                {
                    lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Pledgee Dp ID|Pledgee DP Code|Pledgee Name|Address 1|Address 2|Address 3|City|State|Pincode|" +
                                    "Dp ID|Agreement No.|Pledgee Serial No.|Pledgee Prefix|Quantity|Docket Number|Market Rate|Market Value";
                    lnColumnWidth = "100|200|100|200|120|100|100|200|150|150|150|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|N2|N|N2|N2";
                    lcFieldName = "CBENDPCODE|CDEPOSITORYNAME|CSCRIPCODE|CTELNOFEN|CISINCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|CPLEDGEENAME|CADDRESS1|CADDRESS2|CADDRESS3|CCITY|CSTATE|NPINCODE|CBENDPID|CAGREEMENTNO|NPLEDGESERIALNO|" +
                                   "CPLEDGEPREFIX|NQUANTITY|NDOCKETNUMBER|NMARKETRATE|NMARKETVALUE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y";
                }

                else if (OptionName.Equals("brDpPoolDeta1573"))
                {
                    lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Pledgee Dp ID|Pledgee DP Code|Pledgee Name|Address 1|Address 2|Address 3|City|State|Pincode|" +
                                    "Dp ID|Agreement No.|Pledgee Serial No.|Pledgee Prefix|Quantity|Docket Number|Market Rate|Market Value";
                    lnColumnWidth = "100|200|100|200|120|100|100|200|150|150|150|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|N2|N|N2|N2";
                    lcFieldName = "CBENDPCODE|CDEPOSITORYNAME|CSCRIPCODE|CTELNOFEN|CISINCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|CPLEDGEENAME|CADDRESS1|CADDRESS2|CADDRESS3|CCITY|CSTATE|NPINCODE|CBENDPID|CAGREEMENTNO|NPLEDGESERIALNO|" +
                                   "CPLEDGEPREFIX|NQUANTITY|NDOCKETNUMBER|NMARKETRATE|NMARKETVALUE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y";
                }

                // Generate receives the strings in header, field name, visible, width, type,
                // summary order, which differs from the order they are filled in.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.gcInterSettlement);
                this.gcInterSettlement.ShowLoadingPanel = false;
                grdColumnGenerate = null;

                lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = null;
            }
            catch (Exception ex)
            {
                // Any failure is written to the error log under this method's name; the grid is
                // left as Generate left it.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region BackEndCall
        /// <summary>
        /// Detaches itself and resets the slip list to empty before reading the result. The result
        /// holds three packed lists in fixed order: index 0 holds the exchanges, index 1 the DP
        /// rows and index 2 the slip books. On failure, _listSlip stays empty and the combos stay
        /// unfilled.
        /// </summary>
        void mclient_GetExchangesCompleted(object sender, GetExchangesCompletedEventArgs e)
        {
            mclient.GetExchangesCompleted -= mclient_GetExchangesCompleted;
            _listExchanges = new List<ListContainer>();
            _listSlip = new List<getSlipBookMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listExchanges, true))
            {
                _list = DeCompressor.Execute<List<ExchangeMaster>>(_listExchanges[0].ListItem);
                // The combo shows and stores the exchange CODE, and the first exchange is
                // preselected.
                this.ccboExchange.DisplayMember = "CODE";
                this.ccboExchange.ValueMember = "CODE";
                this.ccboExchange.ItemsSource = _list;
                this.ccboExchange.SelectedIndex = 0;
                _list = null;

                _listSerachDepository = DeCompressor.Execute<List<GetInterSettlementTransfer>>(_listExchanges[1].ListItem);
                // The DP lookup shows and stores CDPCODE, and the first row is preselected.
                this.leDpDetails.DisplayMember = "CDPCODE";
                this.leDpDetails.ValueMember = "CDPCODE";
                this.leDpDetails.ItemsSource = _listSerachDepository;
                this.leDpDetails.SelectedIndex = 0;
                _listSerachDepository = null;

                // The slip books are loaded last. The last-slip number is only worked out when the
                // DP lookup loses focus or the exchange changes, so this screen never computes it
                // on load.
                _listSlip = DeCompressor.Execute<List<getSlipBookMaster>>(_listExchanges[2].ListItem);

                // Focus moves through the dispatcher, so it runs after the current UI work has
                // finished.
                Dispatcher.BeginInvoke(() =>
                {
                    this.cboSlctOtput.Focus();
                });
            }
            // Only the local field is cleared; the items-source lists bound above stay with the
            // combos.
            _listExchanges = null;
        }

        /// <summary>
        /// Handles the unpledge result. On success it stores the zip name, rebuilds the grid and
        /// binds the rows. Window Preview downloads and unpacks the file and opens the unpledge
        /// report. Other outputs chain a DOS file request. On failure ErrorHandle gets the output
        /// combo, and focus goes back to it.
        /// </summary>
        void mobject_UnPledgeInstructionCompleted(object sender, UnPledgeInstructionCompletedEventArgs e)
        {
            mobject.UnPledgeInstructionCompleted -= mobject_UnPledgeInstructionCompleted;
            _listInterSettle = new List<GetInterSettlementTransfer>();
            if (DeCompressor.ErrorHandle(e.Error, "Error Message", cboSlctOtput) && DeCompressor.Execute<List<GetInterSettlementTransfer>>(e.Result, out _listInterSettle, true))
            {
                FileName = e.Result.ZipName;
                GridColumnGenerator();
                this.gcInterSettlement.ItemsSource = _listInterSettle;

                if (this.cboSlctOtput.Text.Equals("Window Preview"))
                {
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        // The download runs on the UI thread inside this handler. The unpacked
                        // file, found under the name that swaps ".txt" for ".zip", is then renamed
                        // to the returned zip name in the download folder.
                        Model.clsZipFile objZip = mobject.DownloadFile(FileName);
                        if (objZip != null)
                        {
                            DeCompressor.UnZipFile(objZip, ".txt");
                            System.IO.File.Move(bllBase.getDownloadPath() + objZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + FileName);
                        }
                    }

                    FenraTo.Web.Reports.QueryData.Dp_Pool_Details.RPTUnPledgeInstructionsPrintout _RPTUnPledgeInstructionsPrintout = new FenraTo.Web.Reports.QueryData.Dp_Pool_Details.RPTUnPledgeInstructionsPrintout();
                    _RPTUnPledgeInstructionsPrintout.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    _RPTUnPledgeInstructionsPrintout.Parameters["ExecutionDate"].Value =this.dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                    _RPTUnPledgeInstructionsPrintout.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _RPTUnPledgeInstructionsPrintout.Parameters["FileName"].Value = FileName;
                    _RPTUnPledgeInstructionsPrintout.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                    // The DP name, execution date (dd/MM/yyyy), financial year, file name and firm
                    // name are the only parameters this report receives.
                    new ReportModel(_RPTUnPledgeInstructionsPrintout, this, "Unpledge Instructions");
                    this.TabDetails.Visibility = System.Windows.Visibility.Collapsed;
                }
                else
                {
                    // The DOS file request goes out on a new client, sending the DP name and
                    // '#'-joined address as "name|address", plus the copy count, the
                    // extra-blank-line flag as "True" or "False", and the output choice.
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.getUnPledgeeInstructionDosFileCompleted += new EventHandler<getUnPledgeeInstructionDosFileCompletedEventArgs>(mobject_getUnPledgeeInstructionDosFileCompleted);
                    mobject.getUnPledgeeInstructionDosFileAsync(this.ctxtDPName.Text + "|" + Address, this.leDpDetails.Text,
                                                                 FileName,
                                                                 this.dtExecutionDate.DateTime, this.ctxtFileName.Text,
                                                                 System.Convert.ToInt32(this.spnNosCopy.Text), chkExtraBlankLine.IsChecked.ToString(),
                                                                 this.cboSlctOtput.Text.ToString(), null);
                }
                // Loading is cleared once the second request is sent, not when its result arrives.
                IsLoading = false;
                _listInterSettle = null;
            }
            else
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() =>
                {
                    this.cboSlctOtput.Focus();
                });
            }
        }

        /// <summary>
        /// Reads the output combo when the result arrives, not when the request was sent. Only "Dos
        /// Preview", "File" and "Printer" print. "File" maps to 2, "Printer" to 1, and "Dos
        /// Preview" falls through to 4.
        /// </summary>
        void mobject_getUnPledgeeInstructionDosFileCompleted(object sender, getUnPledgeeInstructionDosFileCompletedEventArgs e)
        {
            mobject.getUnPledgeeInstructionDosFileCompleted -= mobject_getUnPledgeeInstructionDosFileCompleted;
            if (this.cboSlctOtput.Text.Equals("Dos Preview") || this.cboSlctOtput.Text.Equals("File") || this.cboSlctOtput.Text.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int lcOutput = this.cboSlctOtput.Text.Equals("File") ? 2 : this.cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcOutput);
                }
            }
        }

        /// <summary>
        /// Same flow as the unpledge handler, but for pledge. The report tab is hidden before the
        /// pledge report is built, and the chained request is the pledge DOS file call.
        /// </summary>
        void mobject_PledgeInstructionCompleted(object sender, PledgeInstructionCompletedEventArgs e)
        {
            mobject.PledgeInstructionCompleted -= mobject_PledgeInstructionCompleted;
            _listInterSettle = new List<GetInterSettlementTransfer>();
            if (DeCompressor.ErrorHandle(e.Error, "Error Message", cboSlctOtput) && DeCompressor.Execute<List<GetInterSettlementTransfer>>(e.Result, out _listInterSettle, true))
            {
                FileName = e.Result.ZipName;
                GridColumnGenerator();
                this.gcInterSettlement.ItemsSource = _listInterSettle;

                if (this.cboSlctOtput.Text.Equals("Window Preview"))
                {
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        // Same download, unpack and rename step as the unpledge path, keyed by the
                        // returned zip name.
                        Model.clsZipFile objZip = mobject.DownloadFile(FileName);
                        if (objZip != null)
                        {
                            DeCompressor.UnZipFile(objZip, ".txt");
                            System.IO.File.Move(bllBase.getDownloadPath() + objZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + FileName);
                        }
                    }
                    this.TabDetails.Visibility = System.Windows.Visibility.Collapsed;
                    FenraTo.Web.Reports.QueryData.Dp_Pool_Details.RPTPledgeInstructionsPrintout _RPTPledgeInstructionsPrintout = new FenraTo.Web.Reports.QueryData.Dp_Pool_Details.RPTPledgeInstructionsPrintout();
                    _RPTPledgeInstructionsPrintout.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    _RPTPledgeInstructionsPrintout.Parameters["ExecutionDate"].Value = this.dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                    _RPTPledgeInstructionsPrintout.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _RPTPledgeInstructionsPrintout.Parameters["FileName"].Value = FileName;
                    _RPTPledgeInstructionsPrintout.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                    new ReportModel(_RPTPledgeInstructionsPrintout, this, "Pledge Instruction");
                }
                else
                {
                    // Chained pledge DOS file request; its handler below prints according to the
                    // output choice at that time.
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.getPledgeeInstructionDosFileCompleted += new EventHandler<getPledgeeInstructionDosFileCompletedEventArgs>(mobject_getPledgeeInstructionDosFileCompleted);
                    mobject.getPledgeeInstructionDosFileAsync(this.ctxtDPName.Text + "|" + Address, this.leDpDetails.Text,
                                                                 FileName,
                                                                 this.dtExecutionDate.DateTime, this.ctxtFileName.Text,
                                                                 System.Convert.ToInt32(this.spnNosCopy.Text), chkExtraBlankLine.IsChecked.ToString(),
                                                                 this.cboSlctOtput.Text.ToString(), null);
                }

                IsLoading = false;
                _listInterSettle = null;
            }
            else
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() =>
                {
                    this.cboSlctOtput.Focus();
                });
            }
        }

        /// <summary>
        /// Same output mapping as the unpledge DOS handler: "File" to 2, "Printer" to 1, "Dos
        /// Preview" to 4, anything else not printed.
        /// </summary>
        void mobject_getPledgeeInstructionDosFileCompleted(object sender, getPledgeeInstructionDosFileCompletedEventArgs e)
        {
            mobject.getPledgeeInstructionDosFileCompleted -= mobject_getPledgeeInstructionDosFileCompleted;
            if (this.cboSlctOtput.Text.Equals("Dos Preview") || this.cboSlctOtput.Text.Equals("File") || this.cboSlctOtput.Text.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int lcOutput = this.cboSlctOtput.Text.Equals("File") ? 2 : this.cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcOutput);
                }
            }
        }

        /// <summary>
        /// Handles the inter-settlement result. It follows the same pattern as the pledge and
        /// unpledge handlers, but its report also takes the address, the DP code, the
        /// extra-blank-line flag and group, serial and settlement values.
        /// </summary>
        void mobject_GetInterSettlementTransferCompleted(object sender, GetInterSettlementTransferCompletedEventArgs e1)
        {
            mobject.GetInterSettlementTransferCompleted -= mobject_GetInterSettlementTransferCompleted;
            _listInterSettle = new List<GetInterSettlementTransfer>();
            if (DeCompressor.ErrorHandle(e1.Error, "Error Message", cboSlctOtput) && DeCompressor.Execute<List<GetInterSettlementTransfer>>(e1.Result, out _listInterSettle, true))
            {
                FileName = e1.Result.ZipName;
                GridColumnGenerator();
                this.gcInterSettlement.ItemsSource = _listInterSettle;

                if (this.cboSlctOtput.Text.Equals("Window Preview"))
                {
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        // Same download, unpack and rename step as the other two report paths.
                        Model.clsZipFile objZip = mobject.DownloadFile(FileName);
                        if (objZip != null)
                        {
                            DeCompressor.UnZipFile(objZip, ".txt");
                            System.IO.File.Move(bllBase.getDownloadPath() + objZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + FileName);
                        }
                    }
                    this.TabDetails.Visibility = System.Windows.Visibility.Collapsed;
                    FenraTo.Web.Reports.QueryData.Dp_Pool_Details.InterSettlementTransferRPT _Printout = new FenraTo.Web.Reports.QueryData.Dp_Pool_Details.InterSettlementTransferRPT();
                    _Printout.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    _Printout.Parameters["Address"].Value = Address;
                    _Printout.Parameters["ExecutionDate"].Value = this.dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                    // Group, transfer group, serial and both settlement values all come from the
                    // first returned row.
                    _Printout.Parameters["Egroup"].Value = _listInterSettle[0].Egroup.ToString();
                    _Printout.Parameters["TrfEGroup"].Value = _listInterSettle[0].Trfegroup.ToString();
                    _Printout.Parameters["SerialNo"].Value = _listInterSettle[0].InterSerial.ToString();
                    _Printout.Parameters["CDPCODE"].Value = this.leDpDetails.Text;
                    _Printout.Parameters["Vallan1"].Value = _listInterSettle[0].Vallan.ToString();
                    _Printout.Parameters["Vallan2"].Value = _listInterSettle[0].Trfvallan.ToString();
                    _Printout.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _Printout.Parameters["FileName"].Value = FileName;
                    _Printout.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                    // The extra-blank-line flag goes to the report as the checkbox's string form.
                    _Printout.Parameters["ExtraBlankLine"].Value = System.Convert.ToString(chkExtraBlankLine.IsChecked);
                    new ReportModel(_Printout, this, "Inter Settlement Transfer");
                }
                else
                {
                    // Chained inter-settlement DOS file request, with the same argument layout as
                    // the pledge and unpledge calls.
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.getInterSettlementDosFileCompleted += new EventHandler<getInterSettlementDosFileCompletedEventArgs>(mobject_getInterSettlementDosFileCompleted);
                    mobject.getInterSettlementDosFileAsync(this.ctxtDPName.Text + "|" + Address, this.leDpDetails.Text,
                                                                 FileName,
                                                                 this.dtExecutionDate.DateTime, this.ctxtFileName.Text,
                                                                 System.Convert.ToInt32(this.spnNosCopy.Text), chkExtraBlankLine.IsChecked.ToString(),
                                                                 this.cboSlctOtput.Text.ToString(), null);
                }
                IsLoading = false;
                _listInterSettle = null;
            }
            else
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() =>
                {
                    this.cboSlctOtput.Focus();
                });
            }
        }

        /// <summary>
        /// Prints the inter-settlement DOS file with the same output-choice mapping as the other
        /// two DOS handlers.
        /// </summary>
        void mobject_getInterSettlementDosFileCompleted(object sender, getInterSettlementDosFileCompletedEventArgs e2)
        {
            mobject.getInterSettlementDosFileCompleted -= mobject_getInterSettlementDosFileCompleted;
            if (this.cboSlctOtput.Text.Equals("Dos Preview") || this.cboSlctOtput.Text.Equals("File") || this.cboSlctOtput.Text.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e2.Error))
                {
                    int lcOutput = this.cboSlctOtput.Text.Equals("File") ? 2 : this.cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e2.Result.ZipName, e2.Result.ZipStream, lcOutput);
                }
            }
        }
        #endregion

        #region INTERFACE IMPLEMENTATION
        /// <summary>
        /// The title follows the same option-name choice as the tab header, with any unknown option
        /// falling to the unpledge title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName.Equals("brDpPoolDeta322"))
                return "Inter Settlement Transfer";
            else if (OptionName.Equals("brDpPoolDeta1571"))
                return "Pledgee Instruction Printout";
            else
                return "UnPledgee Instruction Printout";
        }

        /// <summary>
        /// The output combo is the control the base screen focuses first, and the same control the
        /// load and failure paths refocus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return cboSlctOtput; }
        }


        #endregion


        /// <summary>
        /// Aborts each live client before detaching its handlers, then drops the cached lists,
        /// bound sources, XAML event hookups, strings and named controls. Event detaching comes
        /// before the controls are nulled, since each detach line dereferences its control.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetExchangesCompleted -= mclient_GetExchangesCompleted;
                mclient = null;
            }

            // Only the handlers on the current report client are detached; earlier clients were
            // replaced per request, and each of their handlers detached itself on completion.
            if (mobject != null)
            {
                mobject.Abort();
                mobject.getInterSettlementDosFileCompleted -= mobject_getInterSettlementDosFileCompleted;
                mobject.getUnPledgeeInstructionDosFileCompleted -= mobject_getUnPledgeeInstructionDosFileCompleted;
                mobject.GetInterSettlementTransferCompleted -= mobject_GetInterSettlementTransferCompleted;
                mobject.UnPledgeInstructionCompleted -= mobject_UnPledgeInstructionCompleted;
                mobject.PledgeInstructionCompleted -= mobject_PledgeInstructionCompleted;
                mobject.getPledgeeInstructionDosFileCompleted -= mobject_getPledgeeInstructionDosFileCompleted;
                mobject = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;   
            }
            
            _listSlip = null;
            _listExchanges = null;
            _listtemp = null;
            lstShortcutInfo = null;
            _list = null;
            _listSerachDepository = null;
            _listInterSettle = null;

            this.ccboExchange.ItemsSource = null;
            this.cboSlctOtput.ItemsSource = null;
            this.leDpDetails.ItemsSource = null;

            // Only the output combo is null-checked; the other detach lines assume their controls
            // still exist.
            if (cboSlctOtput != null) this.cboSlctOtput.SelectedIndexChanged -= cboSlctOtput_SelectedIndexChanged;
            this.ccboExchange.SelectedIndexChanged -= ccboExchange_SelectedIndexChanged;
            this.chkEntireSerial.Checked -= chkEntireSerial_Checked;
            this.chkEntireSerial.Unchecked -= chkEntireSerial_Unchecked;
            this.leDpDetails.LostFocus -= leDpDetails_LostFocus;
            this.leDpDetails.SelectedIndexChanged -= leDpDetails_SelectedIndexChanged;

            Depository = Operation = FileName = Address = OptionName = lestring = null;

            lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = null;

            this.leDpDetails.DataContext =
            this.grInterSettlement.DataContext =
            this.gcInterSettlement.ItemsSource =
            this.gcInterSettlement.DataContext = null;

            // After these assignments the named controls are gone, so nothing on this screen may
            // run once Dispose has finished.
            tabControl = null;
            TabSelection = null;
            biPrintPropertiesView = null;
            Layout = null;
            lytRepSlctn = null;
            cboSlctOtput = null;
            ctxtFileName = null;
            lytNosCopy = null;
            spnNosCopy = null;
            ccboExchange = null;
            leDpDetails = null;
            ctxtDPName = null;
            chkReinitializeSlip = null;
            ctxtLastSlip = null;
            chkEntireSerial = null;
            ctxtSerialNoFrom = null;
            ctxtSerialNoTo = null;
            chkClubCommonISIN = null;
            chkExtraBlankLine = null;
            chkPrintDpName = null;
            dtExecutionDate = null;
            navCrud = null;
            TabDetails = null;
            TabLdDetails = null;
            gcInterSettlement = null;
            grInterSettlement = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
