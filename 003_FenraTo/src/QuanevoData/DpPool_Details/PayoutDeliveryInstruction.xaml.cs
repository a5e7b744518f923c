/*
 * Collects payout delivery instruction settings (exchange, DP, execution date, last slip number,
 * serial range, output target), asks a reports service for the matching instruction rows, shows
 * them in a grid, and then either opens two report previews or requests print or file output. The
 * constructor starts an asynchronous load of exchanges, depositories and slip books. Selection
 * handlers then fill the shared Depository, Operation and Address fields and derive the last slip
 * number from the slip books. Ok validates the form, CallFunc sends the request, and its
 * completion handler fills _listInterSettle and listFileName, which the output step and the SMS
 * button both read. Dispose aborts both service clients, detaches the handlers and nulls every
 * field and control, so nothing may be called on the instance afterwards.
 */
using AppControls;
using DevExpress.Xpf.Core;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using System.Windows.Markup;
using Model;
using FenraTo.Web.Reports;

namespace FenraTo.QuanevoData.DpPool_Details
{
    /// <summary>
    /// Interaction logic for PayoutDeliveryInstruction.xaml
    /// </summary>
    public partial class PayoutDeliveryInstruction : BaseControl, IBaseControl, IComponentConnector
    {
        QuanevoDataServiceClient mclient = null;
        MyServiceClient mobject = null;
        LDSendSMS gcSendSMS = null;
        SearchBox grdColumnGenerate = null;
        private DevExpress.Xpf.Printing.DocumentPreview docDetails = null;
        private DevExpress.Xpf.Printing.DocumentPreview docRestricted = null;
        string Depository = string.Empty;
        string Operation = string.Empty;
        string listFileName = string.Empty;
        string Address = string.Empty;
        string lestring = string.Empty;
        string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        List<GetInterSettlementTransfer> _listInterSettle = null;
        List<getSlipBookMaster> _listSlip = null;
        List<SMSSEND> _lcSortedList = null;
        List<getSlipBookMaster> _listtemp = null;
        List<ListContainer> _listExchanges = null;
        List<tbllds> lstShortcutInfo = null;
        List<ExchangeMaster> _list = null;
        List<GetInterSettlementTransfer> _listSerachDepository = null;
        List<ListContainer> _lstContainer = null;

        public PayoutDeliveryInstruction()
        {
            InitializeComponent();
            // The navigation bar is registered with the base control before LoadData assigns its
            // Ok, SMS and Info delegates.
            _CurrActionControl = navCrud;
            LoadData();
            ShortCutBind();
        }

        private void btnbasic_SMSClick(object sender, BasicButtonArgs e)
        {
            // ItemsSource stays null until a payout request has completed, so the SMS list can
            // only be built after a successful Ok run.
            if (gcInterSettlement.ItemsSource != null)
            {
                _lcSortedList = null;
                // Only rows with a mobile number, a send flag of exactly "Y" and a non-empty
                // message are kept, ordered by client name, with every entry preselected.
                _lcSortedList = (from a in _listInterSettle.Where(a => a.CMobile != "" && a.CSendSMS == "Y" && a.CSMSMessage != "")
                                 select new SMSSEND
                                 {
                                     CCLIENTCODE = a.ClientCode,
                                     CCLIENTNAME = a.ClientName,
                                     CMOBILE = a.CMobile,
                                     CMESSAGE = a.CSMSMessage,
                                     CSTATUS = "",
                                     NSelect = true
                                 }).OrderBy(a => a.CCLIENTNAME).ToList();

                // When no row qualifies, no dialog opens and no message is shown.
                if (_lcSortedList.Count > 0)
                {
                    gcSendSMS = new LDSendSMS();
                    gcSendSMS.Width = 1060;
                    gcSendSMS.Height = 600;
                    gcSendSMS.nReportCode = 9;
                    gcSendSMS.IsSizable = true;
                    gcSendSMS.btnSrchCnfm.IsEnabled = true;
                    gcSendSMS.btnSrchCncl.IsEnabled = true;
                    gcSendSMS.btnSrchCnfm.IsChecked = false;
                    gcSendSMS.GridControl.ShowLoadingPanel = true;
                    gcSendSMS.GridControl.ItemsSource = _lcSortedList;
                    gcSendSMS.GridControl.ShowLoadingPanel = false;
                    gcSendSMS.ShowDialog();
                }
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Ok Button to Download the Data");
            }

        }

        /// <summary>
        /// Checking "entire serial" disables and clears the range boxes, and CallFunc then sends 0
        /// for both bounds.
        /// </summary>
        private void chkEntireSerial_Checked(object sender, RoutedEventArgs e)
        {
            ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = false;
            ctxtSerialNoFrom.Text = ctxtSerialNoTo.Text = string.Empty;
        }

        /// <summary>
        /// Unchecking enables the range boxes and clears them, so an earlier range is never carried
        /// over.
        /// </summary>
        private void chkEntireSerial_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = true;
            ctxtSerialNoFrom.Text = ctxtSerialNoTo.Text = string.Empty;
        }

        private void cboSlctOtput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The copy count is reset to 1 on every output change, and CallFunc's DOS-file request
            // parses it as an integer.
            spnNosCopy.Text = "1";
            // Only File enables the file name and copy count. Any other value not listed leaves
            // both controls as they were.
            if (cboSlctOtput.Text.Equals("Printer") || (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("Window Preview")))
            {
                spnNosCopy.IsEnabled = ctxtFileName.IsEnabled = false;
                ctxtFileName.IsReadOnly = spnNosCopy.IsReadOnly = true;
            }
            else if (cboSlctOtput.Text.Equals("File"))
            {
                spnNosCopy.IsEnabled = ctxtFileName.IsEnabled = true;
                ctxtFileName.IsReadOnly = spnNosCopy.IsReadOnly = false;
            }
        }

        private void btnbasic_OkClick(object sender, BasicButtonArgs e)
        {
            // The loading flag is raised first. Each validation failure clears it here, while a
            // valid request leaves it raised until the payout completion handler clears it.
            base.IsLoading = true;
            // This check runs for every output choice, including those where the file name box is
            // disabled.
            if (string.IsNullOrWhiteSpace(ctxtFileName.Text))
            {
                MessageHelper.Show("Text File Name cannot be Empty.");
                base.IsLoading = false;
            }
            else
            {
                if (!string.IsNullOrEmpty(ctxtSerialNoFrom.Text) && !string.IsNullOrEmpty(ctxtSerialNoTo.Text))
                {
                    // Both bounds are parsed as Int64, so non-numeric text makes Convert.ToInt64
                    // throw. Equal bounds pass, e.g. 50 to 50.
                    if (Convert.ToInt64(ctxtSerialNoFrom.Text) > Convert.ToInt64(ctxtSerialNoTo.Text))
                    {
                        MessageHelper.Show("Start Serial Number cannot be greater than To Serial Number.");
                        base.IsLoading = false;
                    }
                    else
                        CallFunc();
                }
                else
                    CallFunc();
            }
        }

        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A selection that is not a GetInterSettlementTransfer, or no selection at all, leaves
            // the stored depository and address unchanged.
            GetInterSettlementTransfer lePosition = leDpDetails.SelectedItem as GetInterSettlementTransfer;
            if (lePosition == null)
                return;
            leDpDetails.Text = lePosition.CDPCODE;
            ctxtDPName.Text = lePosition.DepositoryName;
            Depository = lePosition.CDepository;
            // The six address parts are joined with '?' and passed to both output paths. Null
            // parts concatenate as empty, e.g. "L1?L2??City?State?400001".
            Address = lePosition.Address1 + "?" + lePosition.Address2 + "?" + lePosition.Address3 + "?" + lePosition.City + "?" + lePosition.State + "?" + lePosition.PinCode;
        }

        private void leDpDetails_LostFocus(object sender, RoutedEventArgs e)
        {
            if (leDpDetails.Text != "")
            {
                _listtemp = new List<getSlipBookMaster>();
                // Slip books must match the current Depository, the "PS" slip book type and the
                // exchange text, so both must already hold the current choice.
                _listtemp = _listSlip.Where(p => p.CBOOKTYPE.Equals(Depository) & p.CSLIPBOOK.Equals("PS") & p.CEXCHCODE.Equals(ccboExchange.Text)).ToList();
                Int32 nUSED = 0;
                Int64 lan = 0;
                // Takes the first book whose next slip, start plus used, is still within its end.
                // Example: start 1000, used 25, end 1100 gives 1025 ≤ 1100, so 1025 is shown.
                for (int i = 0; i < _listtemp.Count; i++)
                {
                    Int64 ln = Convert.ToInt64(_listtemp[i].NUSED) + Convert.ToInt64(_listtemp[i].NSTARTSLIPNUMBER);
                    if (ln <= Convert.ToInt64(_listtemp[i].NENDSLIPNUMBER))
                    {
                        nUSED = Convert.ToInt32(_listtemp[i].NUSED);
                        lan = _listtemp[i].NSTARTSLIPNUMBER + nUSED;
                        break;
                    }

                }

                // Called on focus loss and after an exchange change rather than on DP selection,
                // so Depository and the exchange text must already hold the current choice for
                // the filter to match.
                ctxtLastSlip.Text = Convert.ToString(lan);
            }
        }

        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the exchange popup and Return closes it, giving keyboard-only selection.
            if (e.Key == Key.Space)
                ccboExchange.IsPopupOpen = true;
            if (e.Key == Key.Return)
                ccboExchange.IsPopupOpen = false;
        }

        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            // Re-closes the popup as soon as it opens while the combo is read-only.
            if (ccboExchange.IsReadOnly)
                ccboExchange.IsPopupOpen = false;
            else
                ccboExchange.IsPopupOpen = true;
        }

        private void ccboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboExchange.SelectedItem != null)
            {
                // The code is shown as the combo text and the operation is kept for both service
                // requests.
                lestring = (ccboExchange.SelectedItem as ExchangeMaster).CODE + "~" + (ccboExchange.SelectedItem as ExchangeMaster).OPERATION;
                string[] lestrings = lestring.Split('~');
                ccboExchange.Text = lestrings[0];
                Operation = lestrings[1];
                // The last-slip calculation ignores its arguments, so nulls are passed to
                // recompute it for the newly chosen exchange.
                leDpDetails_LostFocus(null, null);
            }
        }

        private void cmbOrderDataBy_KeyDown(object sender, KeyEventArgs e)
        {
            // Same keyboard handling as the exchange combo, applied to the order-by combo.
            if (e.Key == Key.Space)
                cmbOrderDataBy.IsPopupOpen = true;
            if (e.Key == Key.Return)
                cmbOrderDataBy.IsPopupOpen = false;
        }

        private void cmbOrderDataBy_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cmbOrderDataBy.IsReadOnly)
                cmbOrderDataBy.IsPopupOpen = false;
            else
                cmbOrderDataBy.IsPopupOpen = true;
        }

        #region Member_Functions

        public void LoadData()
        {
            // Each toolbar delegate calls the matching button handler with null arguments and
            // reports success.
            navCrud.OkFunc = () =>
            {
                btnbasic_OkClick(null, null);
                return true;
            };
            navCrud.SMSFunc = () =>
            {
                btnbasic_SMSClick(null, null);
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            dtExecutionDate.DateTime = System.DateTime.Now;
            // Starts in "entire serial" mode with the range boxes disabled, matching the Checked
            // handler's state.
            chkEntireSerial.IsChecked = true;
            // An empty list is kept from the start so the field holds a list before any request
            // has run.
            _listInterSettle = new List<GetInterSettlementTransfer>();
            ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = false;
            _listExchanges = new List<ListContainer>();
            mclient = ServiceFactory.CreateQuanevoDataClient();
            // The handler detaches itself on completion, so each LoadData call adds exactly one
            // subscription.
            mclient.GetExchangesCompleted += new EventHandler<GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
            mclient.GetExchangesAsync();
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // The shortcut grid lists only the Alt + O binding for Ok.
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        void CallFunc()
        {
            // A blank last slip is rejected and the loading flag cleared, because the request
            // needs a numeric starting slip.
            if (string.IsNullOrWhiteSpace(ctxtLastSlip.Text))
            {
                MessageHelper.Show("Last Slip Number cannot be left Empty.");
                base.IsLoading = false;
            }
            else
            {
                mobject = ServiceFactory.CreateMyReportsClient();
                mobject.GetPayoutInstructionCompleted += new EventHandler<GetPayoutInstructionCompletedEventArgs>(mobject_GetPayoutInstructionCompleted);
                // Nullable checkbox states are sent as integers (checked 1, unchecked or null 0),
                // and blank serial bounds as 0. The order-by text goes as typed.
                mobject.GetPayoutInstructionAsync(string.IsNullOrEmpty(ctxtLastSlip.Text) ? 0 : Convert.ToInt64(ctxtLastSlip.Text), "", leDpDetails.Text, Depository, 1, ccboExchange.Text, dtExecutionDate.DateTime, Convert.ToInt32(chkEntireSerial.IsChecked), string.IsNullOrEmpty(ctxtSerialNoFrom.Text) ? 0 : Convert.ToInt64(ctxtSerialNoFrom.Text), string.IsNullOrEmpty(ctxtSerialNoTo.Text) ? 0 : Convert.ToInt64(ctxtSerialNoTo.Text), " ", Operation, Convert.ToInt32(chkReinitializeSlip.IsChecked), Convert.ToInt32(chkClubCommonISIN.IsChecked), cmbOrderDataBy.Text);
            }
        }

        void GridColumnGenerator()
        {
            try
            {
                gcInterSettlement.ShowLoadingPanel = true;
                grdColumnGenerate = new SearchBox();
                // The six pipe-delimited strings are parallel lists of 27 entries each. Position n
                // in every string describes the same column, so adding or removing a column means
                // editing all six at the same index.
                lcFieldHeader = "Exchange|DP Code|DP ID|Book Type|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|" +
                                    "Quantity|Serial #|ISIN Code|Give depository|Term Code|Dir Client|Active|Total Id|" +
                                    "Restrict Out Going|Unknown ID|Principal|Send SMS|Indicator|Value|Mobile|SMSMessage|Prefix|NDSL Client ID";

                lnColumnWidth = "90|100|100|100|90|100|200|100|200|100|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Quantity, the tenth column, is the only one typed N2. All others are C.
                lcDataType = "C|C|C|C|C|C|C|C|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcFieldName = "Exchcode|CDPCODE|CDPID|CBookType|Vallan|ClientCode|ClientName|Compcode|Shortscrip|Givqtys|InterSerial|" +
                                "Isincode|Givdepository|CTermCode|DirClint|Active|NTOTID|CRestrictOutGoing|CUnknownID|CPrincipal|CSendSMS|CIndicator|NValue|CMobile|CSMSMessage|ICPREFIX|NSDLClientID";

                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Only the last column, NSDL client ID, carries the summary flag Y.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcInterSettlement, "", false, "", "");
                gcInterSettlement.ShowLoadingPanel = false;
                // The SMS message column is looked up by field name, so this must follow Generate.
                // Any exception here or above is logged and not rethrown.
                gcInterSettlement.Columns["CSMSMessage"].DisplayTemplate = (System.Windows.Controls.ControlTemplate)this.Resources["SMSColumnTemplate"];
            }
            catch (Exception lcex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcex.Message, lcex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion Member_Functions

        #region Events

        private void mclient_GetExchangesCompleted(object sender, GetExchangesCompletedEventArgs e)
        {
            // Detaching first keeps a later GetExchangesAsync on the same client from running this
            // handler twice.
            mclient.GetExchangesCompleted -= new EventHandler<GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
            _listSlip = new List<getSlipBookMaster>();
            _listExchanges = new List<ListContainer>();
            _list = new List<ExchangeMaster>();
            _listSerachDepository = new List<GetInterSettlementTransfer>();
            // && stops at a failed ErrorHandle, so nothing is deserialized on a service error. The
            // container is read by position: 0 exchanges, 1 depositories, 2 slip books.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _listExchanges, true, "", ""))
            {
                _list = DeCompressor.Execute<List<ExchangeMaster>>(_listExchanges[0].ListItem, "");
                this.ccboExchange.DisplayMember = "CODE";
                this.ccboExchange.ValueMember = "CODE";
                this.ccboExchange.ItemsSource = _list;
                // Selecting the first exchange runs the last-slip calculation, which at this point
                // filters the empty _listSlip created above and yields 0.
                ccboExchange.SelectedIndex = 0;

                _listSerachDepository = DeCompressor.Execute<List<GetInterSettlementTransfer>>(_listExchanges[1].ListItem, "");
                this.leDpDetails.DisplayMember = "CDPCODE";
                this.leDpDetails.ValueMember = "CDPCODE";
                this.leDpDetails.ItemsSource = _listSerachDepository;
                leDpDetails.SelectedIndex = 0;

                // Slip books arrive last. A correct last slip number appears once the DP lookup
                // loses focus or the exchange changes again.
                _listSlip = DeCompressor.Execute<List<getSlipBookMaster>>(_listExchanges[2].ListItem, "");

                // The focus change is queued on the dispatcher so it runs after the current
                // binding work has finished.
                Dispatcher.BeginInvoke(() =>
                {
                    cboSlctOtput.Focus();
                });
            }

        }

        private void mobject_GetPayoutInstructionCompleted(object sender, GetPayoutInstructionCompletedEventArgs e1)
        {
            base.IsLoading = false;
            // The handler is detached from this client, and the DOS-file branch below creates a
            // new client, so each run subscribes once.
            mobject.GetPayoutInstructionCompleted -= new EventHandler<GetPayoutInstructionCompletedEventArgs>(mobject_GetPayoutInstructionCompleted);
            _listInterSettle = new List<GetInterSettlementTransfer>();
            _lstContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e1.Error, "", null, "") && DeCompressor.Execute(e1.Result, out _lstContainer, true, "", ""))
            {
                // The server-side file name is kept for both report parameter sets and for the
                // DOS-file request.
                listFileName = e1.Result.ZipName;
                GridColumnGenerator();
                // Rows come from container item 0. Item 2 replaces the slip books, so later
                // last-slip values use the data returned by this run.
                _listInterSettle = DeCompressor.Execute<List<GetInterSettlementTransfer>>(_lstContainer[0].ListItem, "");
                _listSlip = DeCompressor.Execute<List<getSlipBookMaster>>(_lstContainer[2].ListItem, "");
                gcInterSettlement.ItemsSource = _listInterSettle;
                if (cboSlctOtput.Text.Equals("Window Preview"))
                {
                    clsZipFile zipClient;
                    if (!string.IsNullOrWhiteSpace(listFileName))
                    {
                        // The zip is downloaded, unzipped, then renamed to listFileName in the
                        // download folder. File.Move throws if that destination file already
                        // exists.
                        zipClient = mobject.DownloadFile(listFileName);
                        if (zipClient != null)
                        {
                            DeCompressor.UnZipFile(zipClient, ".txt", false);
                            File.Move(bllBase.getDownloadPath() + zipClient.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + listFileName);
                        }
                    }
                    PayoutDeliveryInstructionRPT report = new PayoutDeliveryInstructionRPT();
                    report.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    report.Parameters["Address"].Value = Address;
                    report.Parameters["ExecutionDate"].Value = dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                    report.Parameters["DPID"].Value = leDpDetails.Text;
                    // The settlement value comes from the first row only, and is empty when the
                    // result has no rows.
                    report.Parameters["settlementvallan"].Value = _listInterSettle.Count > 0 ? _listInterSettle[0].Vallan.ToString() : string.Empty;
                    report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["lcFirmName"].Value = CurrentCompany.Telnofen;
                    // Both checkbox states travel as one "True|False" style string, e.g. extra
                    // line on and DP name off gives "True|False". A null state converts to an
                    // empty part.
                    report.Parameters["ExtraLineDpName"].Value = Convert.ToString(chkExtraBlankLine.IsChecked) + "|" + Convert.ToString(chkPrintDpName.IsChecked);
                    report.Parameters["FileName"].Value = listFileName;
                    report.Parameters["OrderBy"].Value = Convert.ToString(cmbOrderDataBy.Text);
                    new ReportModel(report, this, "Pay-Out Instruction", true);

                    // A second preview for restricted clients is opened from the same file name
                    // and company values.
                    RestrictedPayoutInstructionRPT reportRestricted = new RestrictedPayoutInstructionRPT();

                    reportRestricted.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    reportRestricted.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    reportRestricted.Parameters["FileName"].Value = listFileName;
                    new ReportModel(reportRestricted, this, "Restricted Clients", true);
                }
                else if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
                {
                    // The flag was cleared on entry to this handler and is raised again for the
                    // second request. The new client replaces mobject.
                    base.IsLoading = true;
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.getPayoutInstructionDosFileCompleted += new EventHandler<getPayoutInstructionDosFileCompletedEventArgs>(mobject_getPayoutInstructionDosFileCompleted);
                    // File name and order-by travel as one '~'-joined argument, e.g. "name~text".
                    // Copy count and both checkbox values are read here.
                    mobject.getPayoutInstructionDosFileAsync(listFileName + "~" + cmbOrderDataBy.Text, ctxtDPName.Text, leDpDetails.Text, dtExecutionDate.DateTime, ctxtFileName.Text.Trim(), Convert.ToInt32(spnNosCopy.Text), Convert.ToString(cboSlctOtput.Text), Address, chkExtraBlankLine.IsChecked.Value, chkPrintDpName.IsChecked.Value);
                }
            }
        }

        void mobject_getPayoutInstructionDosFileCompleted(object sender, getPayoutInstructionDosFileCompletedEventArgs e2)
        {
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e2.Error, "", null, ""))
            {
                // File maps to 2, Printer to 1 and every other choice to 4. That number selects
                // both the PrintFactory mode and the entries filter below.
                int nSlctForm = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                foreach (clsZipFile zip in e2.Result)
                {
                    // For File, only entries whose name contains ".zip" are passed on. For Printer
                    // and Dos Preview, only the other entries are.
                    if(nSlctForm == 2)
                    {
                        if (zip.ZipName.Contains(".zip"))
                            PrintFactory.PrintData(zip.ZipName, zip.ZipStream, nSlctForm, null, true);
                    }
                    else
                    {
                        if (!zip.ZipName.Contains(".zip"))
                            PrintFactory.PrintData(zip.ZipName, zip.ZipStream, nSlctForm, null, true);
                    }
                }
            }
        }

        #endregion Events

        public string GetTitle()
        {
            return "Payout Delivery Instruction";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return cboSlctOtput;
            }
        }

        public void Dispose()
        {
            // Each client is aborted before its handlers are removed, so a pending call cannot
            // reach the nulled controls below.
            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetExchangesCompleted -= new EventHandler<GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
                mclient = null;
            }
            if (mobject != null)
            {
                mobject.Abort();
                mobject.GetPayoutInstructionCompleted -= new EventHandler<GetPayoutInstructionCompletedEventArgs>(mobject_GetPayoutInstructionCompleted);
                mobject.getPayoutInstructionDosFileCompleted -= new EventHandler<getPayoutInstructionDosFileCompletedEventArgs>(mobject_getPayoutInstructionDosFileCompleted);
                mobject = null;
            }

            // Handlers are detached while the controls are still referenced. After the controls
            // are nulled they can no longer be removed.
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            ccboExchange.PopupOpened -= new RoutedEventHandler(ccboExchange_PopupOpened);
            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
            chkEntireSerial.Checked -= new RoutedEventHandler(chkEntireSerial_Checked);
            chkEntireSerial.Unchecked -= new RoutedEventHandler(chkEntireSerial_Unchecked);
            cmbOrderDataBy.KeyDown -= new KeyEventHandler(cmbOrderDataBy_KeyDown);
            cmbOrderDataBy.PopupOpened -= new RoutedEventHandler(cmbOrderDataBy_PopupOpened);
            leDpDetails.LostFocus -= new RoutedEventHandler(leDpDetails_LostFocus);
            leDpDetails.SelectedIndexChanged -= new RoutedEventHandler(leDpDetails_SelectedIndexChanged);
            cboSlctOtput.SelectedIndexChanged -= new RoutedEventHandler(cboSlctOtput_SelectedIndexChanged);

            // Data lists and bindings are released before the control references, because the grid
            // and combo resets below still need the live controls.
            _listSlip = null;
            _listInterSettle = null;
            _lcSortedList = null;
            _listtemp = null;
            _listExchanges = null;
            lstShortcutInfo = null;
            _list = null;
            _listSerachDepository = null;
            _lstContainer = null;
            ccboExchange.ItemsSource = null;
            leDpDetails.ItemsSource = null;
            grInterSettlement.DataContext = null;
            gcInterSettlement.ItemsSource = null;
            gcInterSettlement.DataContext = null;
            cboSlctOtput.ItemsSource = null;

            Depository = null;
            Operation = null;
            listFileName = null;
            Address = null;
            lestring = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            gcSendSMS = null;
            grdColumnGenerate = null;
            docDetails = null;
            docRestricted = null;

            tabControl = null;
            TabSelection = null;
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
            cmbOrderDataBy = null;
            dtExecutionDate = null;
            navCrud = null;
            TabLdDetails = null;
            gcInterSettlement = null;
            grInterSettlement = null;

        }
    }
}
