/*
 * Builds a report-filter form in code and routes the user's choices into filter-criteria objects
 * that are shared across several report screens. InitializeComponent creates four vertical blocks
 * under one root: output options, exchange/date/status details, client selection and an action
 * bar. It also wires each editor to the handlers below, so it must run before any of them can
 * fire. The search popup's letter filter either narrows a cached client list in memory or becomes
 * a query fragment passed to a loader. Dispose aborts both service proxies, detaches every wired
 * handler and releases the controls, criteria objects and lists.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;


namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    public partial class NotionalProfitLossClientFile : BaseControl, IBaseControl
    {
        #region Controls created by InitializeComponent
        /// <summary>
        /// InitializeComponent assigns every field in this region, and Dispose sets each of them
        /// back to null.
        /// </summary>
        internal LayoutControl LayoutRoot;
        internal LayoutGroup layoutGroup3;
        internal LayoutGroup layoutGroup6;
        internal LayoutGroup lytgCollDtls;
        internal ComboBoxEdit cboSendOutputto;
        internal LayoutItem layoutItem1;
        internal TextEdit txtFileName;
        internal LayoutItem layoutItem2;
        internal SpinEdit spNoOfCopies;
        internal LayoutItem layoutItem3;
        internal CheckEdit chkPageSkip;
        internal LayoutItem layoutItem5;
        internal CheckEdit chkSelectedClient;
        internal LayoutItem lcSelectedClient;
        internal CheckEdit chkIncludebf;
        internal LayoutItem lytIncludebf;
        internal CheckEdit chkOnlyMismatch;
        internal LayoutItem lytOnlyMismatch;
        internal ComboBoxEdit cmbDeliveryType;
        internal LayoutItem lytDeliveryType;
        internal ComboBoxEdit cboRptTyp;
        internal LayoutItem lytRepType;
        internal CheckEdit chkDelivery;
        internal LayoutItem lytDelivery;
        internal LayoutGroup lytgExchange;
        internal ComboBoxEdit ccboExchange;
        internal LayoutItem lblExchange;
        internal LayoutGroup lytDate;
        internal DateEdit dtxtDateFrom;
        internal DateEdit dtxtDateTo;
        internal LayoutGroup lytgStatus;
        internal ComboBoxEdit ccboStatus;
        internal LayoutItem lblStatus;
        internal LayoutGroup layoutGroup11;
        internal LayoutGroup layoutGroup12;
        internal TextEdit txtFrom;
        internal LayoutItem layoutItem18;
        internal TextEdit txtTo;
        internal LayoutItem layoutItem19;
        internal LayoutGroup layGroupRangeUDS;
        internal ButtonEdit butNameFrom;
        internal LayoutItem layItemFrom;
        internal TextEdit txtFromClientCode;
        internal LayoutItem layoutItem22;
        internal ButtonEdit butNameTo;
        internal LayoutItem layItemTo;
        internal TextEdit txtToClientCode;
        internal LayoutItem layoutItem23;
        internal ActionControl navCrud;
        #endregion

        /// <summary>
        /// Builds the whole layout in code. The checkboxes that act as group-box headers live only
        /// in local variables here, so a handler can reach one only through the sender it receives.
        /// The order of Children.Add calls sets the on-screen order, top to bottom.
        /// </summary>
        public void InitializeComponent()
        {
            LayoutRoot = new LayoutControl { Orientation = System.Windows.Controls.Orientation.Vertical };

            #region Output options

            layoutGroup3 = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };

            cboSendOutputto = new ComboBoxEdit();
            cboSendOutputto.SelectedIndexChanged += cboSendOutputto_SelectedIndexChanged;
            cboSendOutputto.KeyDown += cboSendOutputto_KeyDown;
            layoutItem1 = new LayoutItem { Content = cboSendOutputto };

            txtFileName = new TextEdit();
            layoutItem2 = new LayoutItem { Content = txtFileName };

            spNoOfCopies = new SpinEdit();
            layoutItem3 = new LayoutItem { Content = spNoOfCopies };

            chkPageSkip = new CheckEdit();
            layoutItem5 = new LayoutItem { Content = chkPageSkip };

            chkSelectedClient = new CheckEdit();
            chkSelectedClient.Checked += chkSelectedClient_Checked;
            chkSelectedClient.Unchecked += chkSelectedClient_Unchecked;
            lcSelectedClient = new LayoutItem { Content = chkSelectedClient };

            chkIncludebf = new CheckEdit();
            chkIncludebf.Checked += chkIncludebf_Checked;
            chkIncludebf.Unchecked += chkIncludebf_Unchecked;
            lytIncludebf = new LayoutItem { Content = chkIncludebf };

            chkOnlyMismatch = new CheckEdit();
            chkOnlyMismatch.Checked += chkOnlyMismatch_Checked;
            chkOnlyMismatch.Unchecked += chkOnlyMismatch_Unchecked;
            lytOnlyMismatch = new LayoutItem { Content = chkOnlyMismatch };

            cmbDeliveryType = new ComboBoxEdit();
            lytDeliveryType = new LayoutItem { Content = cmbDeliveryType };

            cboRptTyp = new ComboBoxEdit();
            lytRepType = new LayoutItem { Content = cboRptTyp };

            chkDelivery = new CheckEdit();
            lytDelivery = new LayoutItem { Content = chkDelivery };

            layoutGroup3.Children.Add(layoutItem1);
            layoutGroup3.Children.Add(layoutItem2);
            layoutGroup3.Children.Add(layoutItem3);
            layoutGroup3.Children.Add(layoutItem5);
            layoutGroup3.Children.Add(lcSelectedClient);
            layoutGroup3.Children.Add(lytIncludebf);
            layoutGroup3.Children.Add(lytOnlyMismatch);
            layoutGroup3.Children.Add(lytDeliveryType);
            layoutGroup3.Children.Add(lytRepType);
            layoutGroup3.Children.Add(lytDelivery);

            #endregion

            #region Collateral details

            lytgCollDtls = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };

            var chkEntireExchangeHeader = new CheckEdit();
            chkEntireExchangeHeader.Loaded += nchkEntireExchange_Loaded;
            chkEntireExchangeHeader.Checked += nchkEntireExchange_Checked;
            chkEntireExchangeHeader.Unchecked += nchkEntireExchange_Unchecked;
            lytgExchange = new LayoutGroup
            {
                View = LayoutGroupView.GroupBox,
                Header = chkEntireExchangeHeader,
                Orientation = System.Windows.Controls.Orientation.Vertical
            };
            ccboExchange = new ComboBoxEdit();
            ccboExchange.KeyDown += ccboExchange_KeyDown;
            lblExchange = new LayoutItem { Content = ccboExchange };
            lytgExchange.Children.Add(lblExchange);

            lytDate = new LayoutGroup();
            dtxtDateFrom = new DateEdit();
            dtxtDateTo = new DateEdit();
            lytDate.Children.Add(dtxtDateFrom);
            lytDate.Children.Add(dtxtDateTo);

            lytgStatus = new LayoutGroup { Orientation = System.Windows.Controls.Orientation.Vertical };
            ccboStatus = new ComboBoxEdit();
            ccboStatus.KeyDown += ccboStatus_KeyDown;
            lblStatus = new LayoutItem { Content = ccboStatus };
            lytgStatus.Children.Add(lblStatus);

            lytgCollDtls.Children.Add(lytgExchange);
            lytgCollDtls.Children.Add(lytDate);
            lytgCollDtls.Children.Add(lytgStatus);

            #endregion

            #region Client selection

            var chkEntireAccountsHeader = new CheckEdit();
            chkEntireAccountsHeader.Checked += chkEntireAccounts_Checked;
            chkEntireAccountsHeader.Unchecked += chkEntireAccounts_Unchecked;
            chkEntireAccountsHeader.Loaded += chkEntireAccounts_Loaded;
            layoutGroup11 = new LayoutGroup
            {
                View = LayoutGroupView.GroupBox,
                Header = chkEntireAccountsHeader,
                Orientation = System.Windows.Controls.Orientation.Vertical
            };

            var chkAlphabeticalSelectHeader = new CheckEdit();
            chkAlphabeticalSelectHeader.Loaded += chkAlphabeticalSelects_Loaded;
            chkAlphabeticalSelectHeader.Checked += chkAlphabeticalSelects_Checked;
            chkAlphabeticalSelectHeader.Unchecked += chkAlphabeticalSelects_Unchecked;
            layoutGroup12 = new LayoutGroup
            {
                View = LayoutGroupView.GroupBox,
                Header = chkAlphabeticalSelectHeader
            };
            txtFrom = new TextEdit();
            layoutItem18 = new LayoutItem { Content = txtFrom };
            txtTo = new TextEdit();
            layoutItem19 = new LayoutItem { Content = txtTo };
            layoutGroup12.Children.Add(layoutItem18);
            layoutGroup12.Children.Add(layoutItem19);

            var chkRangeHeader = new CheckEdit();
            chkRangeHeader.Checked += chkRange_Checked;
            chkRangeHeader.Loaded += chkRange_Loaded;
            chkRangeHeader.Unchecked += chkRange_Unchecked;
            var chkUDSHeader = new CheckEdit();
            chkUDSHeader.Checked += chkUDS_Checked;
            chkUDSHeader.Unchecked += chkUDS_Unchecked;
            chkUDSHeader.Loaded += chkUDS_Loaded;
            var rangeHeaderPanel = new System.Windows.Controls.StackPanel { Orientation = System.Windows.Controls.Orientation.Horizontal };
            rangeHeaderPanel.Children.Add(chkRangeHeader);
            rangeHeaderPanel.Children.Add(chkUDSHeader);
            layGroupRangeUDS = new LayoutGroup
            {
                View = LayoutGroupView.GroupBox,
                Header = rangeHeaderPanel,
                Orientation = System.Windows.Controls.Orientation.Vertical
            };

            butNameFrom = new ButtonEdit();
            var btnNameFrom = new ButtonInfo();
            btnNameFrom.Click += ButtonInfo_Click;
            butNameFrom.Buttons.Add(btnNameFrom);
            layItemFrom = new LayoutItem { Content = butNameFrom };

            txtFromClientCode = new TextEdit();
            layoutItem22 = new LayoutItem { Content = txtFromClientCode };

            butNameTo = new ButtonEdit();
            var btnNameTo = new ButtonInfo();
            btnNameTo.Click += ButtonInfo_Click_1;
            butNameTo.Buttons.Add(btnNameTo);
            layItemTo = new LayoutItem { Content = butNameTo };

            txtToClientCode = new TextEdit();
            layoutItem23 = new LayoutItem { Content = txtToClientCode };

            layGroupRangeUDS.Children.Add(layItemFrom);
            layGroupRangeUDS.Children.Add(layoutItem22);
            layGroupRangeUDS.Children.Add(layItemTo);
            layGroupRangeUDS.Children.Add(layoutItem23);

            layoutGroup11.Children.Add(layoutGroup12);
            layoutGroup11.Children.Add(layGroupRangeUDS);

            #endregion

            layoutGroup6 = new LayoutGroup();
            navCrud = new ActionControl();
            layoutGroup6.Children.Add(navCrud);

            LayoutRoot.Children.Add(layoutGroup3);
            LayoutRoot.Children.Add(lytgCollDtls);
            LayoutRoot.Children.Add(layoutGroup11);
            LayoutRoot.Children.Add(layoutGroup6);

            this.Content = LayoutRoot;
        }

        /// <summary>
        /// Checking this box sets tlIncludebf on the notional profit/loss criteria. Unchecking it,
        /// below, sets the flag back to false.
        /// </summary>
        private void chkIncludebf_Checked(object sender, RoutedEventArgs e)
        {
            _objNotionalPrfLossFilterCriteria.tlIncludebf = true;
        }

        private void chkIncludebf_Unchecked(object sender, RoutedEventArgs e)
        {
            _objNotionalPrfLossFilterCriteria.tlIncludebf = false;
        }

        /// <summary>
        /// The mismatch flag on the ultimate-status criteria is an integer: 1 when checked, 0 when
        /// unchecked.
        /// </summary>
        private void chkOnlyMismatch_Checked(object sender, RoutedEventArgs e)
        {
            _objUltimateStatusDeliveryCriteria.Onlymismatch = 1;
        }

        private void chkOnlyMismatch_Unchecked(object sender, RoutedEventArgs e)
        {
            _objUltimateStatusDeliveryCriteria.Onlymismatch = 0;
        }

        /// <summary>
        /// Stores the header checkbox that was created as a local in InitializeComponent. The field
        /// is assigned before IsChecked is set because setting it raises Checked, and that handler
        /// reads this field. The box starts checked, which disables the exchange combo. The handler
        /// then unsubscribes itself, so a later Loaded, for example when the control is shown
        /// again, does not reset the user's choice.
        /// </summary>
        private void nchkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireExchange = (CheckEdit)sender;
            nchkEntireExchange.IsChecked = true;
            nchkEntireExchange.Loaded -= nchkEntireExchange_Loaded;
        }

        private void nchkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            // The state is read again from the stored checkbox, not the sender. Checked means the
            // whole exchange is selected, so no single exchange can be picked.
            if (nchkEntireExchange.IsChecked == true)
                ccboExchange.IsEnabled = false;
        }

        private void nchkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            // Unchecking enables the combo so that specific exchanges can be chosen.
            if (nchkEntireExchange.IsChecked == false)
                ccboExchange.IsEnabled = true;
        }

        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // The space key opens the drop-down. The status combo below does the same.
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }

        private void ccboStatus_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboStatus.ShowPopup();
            }
        }

        /// <summary>
        /// Returns an empty title unless tcOption equals the one option code shown. For that code
        /// it also renames the first tab, which requires the TabControl to hold at least one
        /// DXTabItem.
        /// </summary>
        public string GetTitle()
        {
            string lReturn = string.Empty;
            if (tcOption == "brVyajBadlaS1929")
            {
                lReturn = "Client Collateral Statement";
                
                ((DXTabItem)TabControl.Items[0]).Header = "Client Collateral Statement";
            }
            return lReturn;
        }

        /// <summary>
        /// Focus lands first on the output-destination combo.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return this.cboSendOutputto; }
        }

        /// <summary>
        /// The text of the radio button that was clicked is the filter key: "All", "0-9" or a
        /// single leading character. "Confirm" is ignored.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
                if (lcFilter != "Confirm")
                {
                    // When the client list is already loaded, the filter runs in memory over
                    // _listClients. Otherwise it is turned into a query fragment and the list is
                    // reloaded.
                    if (IsClientListEmpty == false)
                    {
                        if (lcFilter == "All")
                        {
                            // The "All" key keeps every client, ordered by account code. The grid
                            // is given the list before the empty check, so an empty result also
                            // clears the grid before the message appears.
                            var ListClients = from p in _listClients orderby p.FIBSACCT select p;
                            frmSearch.ItemsSource = ListClients.ToList();
                            if (ListClients.Count() == 0)
                            {
                                MessageHelper.Show("No Data Found", "No Data");
                                return;
                            }
                        }
                        else if (lcFilter == "0-9")
                        {

                            // Character codes 65–90 are 'A'–'Z', so "0-9" keeps any account whose
                            // first character is not an uppercase letter. For example, "7X01" and
                            // "a100" are kept, but "B200" is not. An empty account code makes
                            // Substring throw, and the catch below logs the exception.
                            var ListClients = from p in _listClients
                                              let firstChar =
                                              p.FIBSACCT.Substring(0, 1).ToCharArray().First()
                                              where (firstChar < 65 || firstChar > 90)
                                              orderby p.FIBSACCT
                                              select p; frmSearch.ItemsSource = ListClients.ToList();
                            // Count() enumerates the query again instead of reusing the list built
                            // on the line above.
                            if (ListClients.Count() == 0)
                            {
                                MessageHelper.Show("No Data Found", "No Data");
                                return;
                            }
                        }
                        else
                        {
                            // Any other key matches the first character exactly, which is
                            // case-sensitive. For example, the key "C" keeps "C123" but not
                            // "c123".
                            var ListClients = from p in _listClients where
                                             p.FIBSACCT.Substring(0, 1) == lcFilter orderby p.FIBSACCT select p;
                            frmSearch.ItemsSource = ListClients.ToList();
                            if (ListClients.Count() == 0)
                            {
                                MessageHelper.Show("No Data Found", "No Data");
                                return;
                            }
                        }
                    }
                    else
                    {
                        if (lcFilter == "All")
                        {
                            // For "All", the fragment is a single space rather than an empty
                            // string, so the Trim check below skips it and no condition is added.
                            lcFilter = " ";
                        }
                        else if (lcFilter.Trim() != string.Empty)
                        {
                            // Builds the SQL-side equivalent of the in-memory "0-9" rule, using
                            // the ASCII value of the account code's first character.
                            if (lcFilter == "0-9")
                                lcFilter =
                                    " And ASCII(Ldfibs.Fibsacct) NOT BETWEEN 65 and 90  ";
                            else
                                lcFilter = " And Ldfibs.Fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                        }

                        // Six form kinds share the notional client loader, and UltimateStatus has
                        // its own loader. Any other FormName leaves the list unchanged.
                        if (FormName == FormNameDefined.Notional || FormName == FormNameDefined.Transaction ||
                            FormName == FormNameDefined.RunningBalance ||
                            FormName == FormNameDefined.DelSharesDemat || FormName == FormNameDefined.DeliveryPosition
                            || FormName == FormNameDefined.Collateral)
                        {
                            LoadNotioalClientList(lcFilter);
                        }
                        else if (FormName == FormNameDefined.UltimateStatus)
                            LoadUltimateClientList(lcFilter);
                    }

                }
            }
            catch (Exception ex)
            {
                // Failures are written to the error log with the method name and are not rethrown,
                // so the popup stays open.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        
        /// <summary>
        /// Releases everything this control holds so it can be garbage-collected. It expects
        /// InitializeComponent to have run and frmSearch to be set, because several of those
        /// members are dereferenced without a null check.
        /// </summary>
        public void Dispose()
        {
            #region Class CleanUp

            // The criteria objects are dropped, and the three flags return to false.
            _objNotionalPrfLossFilterCriteria = null;
            _objUltimateStatusDeliveryCriteria = null;
            _objClientSpanMarginCriteria = null;
            _objDelSharesDematCriteria = null;
            _NotionalProfitLossDerScreen = null;
            _TransactionsScreen = null;
            _objRunningBalanceCriteria = null;
            _DelSharesDemat = null;
            _objSpecParam = null;
            _SpanMargin = null;
            IsRangeFromSelected = false;
            IsClientListEmpty = false;
            lErrors = false;
            // Any in-flight report calls are aborted, and every completion handler is removed. The
            // proxy then no longer holds a reference back to this control.
            if(objReport != null)
            {
                objReport.Abort();
                objReport.GetUltimateReportNameCompleted -= objReport_GetUltimateReportNameCompleted;
                objReport.GetTxnReportNameCompleted -= objReport_GetTxnReportNameCompleted;
                objReport.GetNotionalReportNameCompleted -= objReport_GetNotionalReportNameCompleted;
                objReport.GetSpanMarginReportNameCompleted -= objReport_GetSpanMarginReportNameCompleted;
                objReport.GetDelSharesDematNameCompleted -= objReport_GetDelSharesDematNameCompleted;
                objReport.DeliveryPositionCompleted -= objReport_DeliveryPositionCompleted;
                objReport.GetCollStatmentRptCompleted -= objReport_GetCollStatmentRptCompleted;
                objReport.getDeliveryPositionDosFileCompleted -= objReport_getDeliveryPositionDosFileCompleted;
                objReport.GetRunningBalanceNameCompleted -= objReport_GetRunningBalanceNameCompleted;
                objReport.GetShareIOReportNameCompleted -= objReport_GetShareIOReportNameCompleted;
            }
            // Same treatment for the data proxy, including the client-list and exchange callbacks.
            if(objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSpanMarginDosFileCompleted -= objQuanevo_getSpanMarginDosFileCompleted;
                objQuanevo.getUltimateDosFileCompleted -= objQuanevo_getUltimateDosFileCompleted;
                objQuanevo.getTransactionDosFileCompleted -= objQuanevo_getTransactionDosFileCompleted;
                objQuanevo.getNotionalProfitLossDosFileCompleted -= objQuanevo_getNotionalProfitLossDosFileCompleted;
                objQuanevo.getDelSharesDematDosFileCompleted -= objQuanevo_getDelSharesDematDosFileCompleted;
                objQuanevo.getRunningBalanceDosFileCompleted -= objQuanevo_getRunningBalanceDosFileCompleted;
                objQuanevo.getNetFinalClientListCompleted -= objQuanevo_getNetFinalClientListCompleted;
                objQuanevo.getClientListCompleted -= objQuanevo_getClientListCompleted;
                objQuanevo.getClientListDetailsCompleted -= objQuanevo_getClientListDetailsCompleted;
                objQuanevo.getShareIODematDosFileCompleted -= objQuanevo_getShareIODematDosFileCompleted;
                objQuanevo.getExchCompleted -= objQuanevo_getExchCompleted;
                objQuanevo.getCollateralStatementCompleted -= objQuanevo_getCollateralStatementCompleted;
            }
            objReport = null;
            objQuanevo = null;
            // This combo is unsubscribed directly, without a null check.
            cboSendOutputto.SelectedIndexChanged -= cboSendOutputto_SelectedIndexChanged;
            cboSendOutputto.KeyDown -= cboSendOutputto_KeyDown;
            cboSendOutputto = null;
            // Null checks guard fields that may never have been assigned, or that are nulled by an
            // earlier path.
            if (chkRange != null)
            {
                chkRange.Checked -= chkRange_Checked;
                chkRange.Loaded -= chkRange_Loaded;
                chkRange.Unchecked -= chkRange_Unchecked;
                chkRange = null;
            }
            if (chkUDS != null)
            {
                chkUDS.Checked -= chkUDS_Checked;
                chkUDS.Unchecked -= chkUDS_Unchecked;
                chkUDS.Loaded -= chkUDS_Loaded;
                chkUDS = null;
            }
            if (chkEntireAccounts != null)
            {
                chkEntireAccounts.Checked -= chkEntireAccounts_Checked;
                chkEntireAccounts.Unchecked -= chkEntireAccounts_Unchecked;
                chkEntireAccounts.Loaded -= chkEntireAccounts_Loaded;
                chkEntireAccounts = null;
            }
            if (chkSelectedClient != null)
            {
                chkSelectedClient.Checked -= chkSelectedClient_Checked;
                chkSelectedClient.Unchecked -= chkSelectedClient_Unchecked;
                chkSelectedClient = null;
            }
            // The search popup is released only after both of its event subscriptions are removed.
            frmSearch.SearchDone -= frmSearch_SearchDone;
            frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
            frmSearch = null;
            if (chkAlphabeticalSelect != null)
            {
                chkAlphabeticalSelect.Checked -= chkAlphabeticalSelects_Checked;
                chkAlphabeticalSelect.Unchecked -= chkAlphabeticalSelects_Unchecked;
                chkAlphabeticalSelect = null;
            }
            if (chkIncludebf != null)
            {
                chkIncludebf.Checked -= chkIncludebf_Checked;
                chkIncludebf.Unchecked -= chkIncludebf_Unchecked;
                chkIncludebf = null;
            }
            if (chkOnlyMismatch != null)
            {
                chkOnlyMismatch.Checked -= chkOnlyMismatch_Checked;
                chkOnlyMismatch.Unchecked -= chkOnlyMismatch_Unchecked;
                chkOnlyMismatch = null;
            }
            chkPageSkip = null;
            // ItemsSource is cleared before the reference is dropped, so the combos release their
            // bound lists.
            cboRptTyp.ItemsSource = null;
            cboRptTyp = null;
            ccboExchange.KeyDown -= ccboExchange_KeyDown;
            ccboExchange.ItemsSource = null;
            ccboExchange = null;
            ccboStatus.KeyDown -= ccboStatus_KeyDown;
            ccboStatus.ItemsSource = null;
            ccboStatus = null;
            layGroupRangeUDS = null;
            layItemFrom = null;
            layItemTo = null;
            layoutGroup11 = null;
            // The cached client list is dropped, along with the exchange list.
            _listClients = null;
            _listExchange = null;
            butNameFrom = null;
            butNameTo = null;
            chkDelivery = null;
            cmbDeliveryType = null;
            dtxtDateFrom = null;
            dtxtDateTo = null;
            layoutGroup12 = null;
            layoutGroup3 = null;
            layoutGroup6 = null;
            layoutItem1 = null;
            layoutItem18 = null;
            layoutItem19 = null;
            layoutItem2 = null;
            layoutItem22 = null;
            layoutItem23 = null;
            layoutItem3 = null;
            layoutItem5 = null;
            lblExchange = null;
            lblStatus = null;
            lcSelectedClient = null;
            lytDate = null;
            lytDelivery = null;
            lytDeliveryType = null;
            lytgCollDtls = null;
            lytgExchange = null;
            lytgStatus = null;
            lytIncludebf = null;
            lytOnlyMismatch = null;
            lytRepType = null;
            navCrud = null;
            // The header checkbox captured in nchkEntireExchange_Loaded is released with the rest
            // of the controls.
            nchkEntireExchange = null;
            spNoOfCopies = null;
            // The option code that GetTitle checks is cleared here, along with the client filter
            // string.
            tcCollClientFilter = null;
            tcOption = null;
            txtFileName = null;
            txtFrom = null;
            txtFromClientCode = null;
            txtTo = null;
            txtToClientCode = null;
            LayoutRoot = null;
            // Clearing DataContext and Content detaches the built layout tree from this control.
            this.DataContext = null;
            this.Content = null;
            #endregion
        }
    }
}
