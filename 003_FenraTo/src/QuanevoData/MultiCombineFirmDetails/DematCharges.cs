/*
 * Gathers demat charge settings and passes them on as one pipe-delimited string through
 * OkClickRaised. The settings are a date range, a market-rate date, three charge amounts, four
 * yes/no style choices and an exchange/book-type selection. The constructor sets date defaults and
 * bounds, routes the Crud OK action to fnOkClick and starts an asynchronous FillDelayedExchChg
 * call. Its completion handler fills the exchange/book-type lookup, the four combos and the charge
 * boxes, then runs getExchBookType, which stores the settlement string that fnOkClick appends.
 * Dispose aborts the service client, detaches handlers and releases the controls and data.
 */
namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    using System;
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Input;
    using System.Windows.Media.Animation;
    using Model;
    using FenraTo.QueryDataProxy;
    using AppControls;
    using System.Reflection;

    public partial class DematCharges : BaseControl, IBaseControl
    {

        public DematCharges()
        {
            this.InitializeComponent();
            _CurrActionControl = this.Crud;
            this.CrudCall();
            // The start date set here is overwritten below with the first day of the current
            // month; only the to-date keeps today.
            this.dtStartDt.EditValue = DateTime.Today;
            this.dtToDate.EditValue = DateTime.Today;
            DateTime date = DateTime.Today;
            // Builds "01/MM/yyyy" from today and parses it with en-GB day-first order, so a today
            // in mid-May of a year becomes 1 May of that year.
            DateTime startDate = DateTime.ParseExact("01/" + date.ToString("MM") + "/" + date.ToString("yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            this.dtStartDt.EditValue = startDate;
            // All three pickers are bounded from the company's financial start date up to today,
            // so future dates cannot be entered.
            this.dtStartDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
            this.dtStartDt.MaxValue = DateTime.Today;
            this.dtToDate.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
            this.dtToDate.MaxValue = DateTime.Today;
            this.dtMktRateDt.EditValue = DateTime.Today;
            this.dtMktRateDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
            this.dtMktRateDt.MaxValue = DateTime.Today;
            // Runs last so that the service results, which set the combos and charge boxes, arrive
            // after the defaults above are in place.
            LoadData();
        }

        #region "Variables / Property"
        public event EventHandler OkClickRaised;
        private string ExchDetail = string.Empty, OptionValue = string.Empty, tcExchangecode = string.Empty, tcBooktypecode = string.Empty, tcGroupCode = string.Empty;
        public string tcTempSettlement = null;
        /// <summary>
        /// Stays false until getExchBookType first succeeds, so closing the lookup popup before the
        /// service data arrives does not read a selection.
        /// </summary>
        private bool PageLoaded = false;
        /// <summary>
        /// Shared by the lookup and both select-all handlers; null until the service call
        /// completes, which is why those handlers return early.
        /// </summary>
        private List<getExchBookType> _ExchBooktyp = null;
        /// <summary>
        /// Kept in a field so the completion handler can unsubscribe and Dispose can abort a
        /// pending call.
        /// </summary>
        private QuanevoDataServiceClient loWebSrv = null;
        #endregion

        #region "Events"

        private void cbopScripOnce_KeyDown(object sender, KeyEventArgs e)
        {
            // Only the Space key toggles this popup; the other three combo handlers below toggle
            // on every key press.
            if (e.Key == Key.Space)
                if (cbopScripOnce.IsPopupOpen)
                    cbopScripOnce.ClosePopup();
                else
                    cbopScripOnce.ShowPopup();
        }

        private void cboBothSide_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboBothSide.IsPopupOpen)
                cboBothSide.ClosePopup();
            else
                cboBothSide.ShowPopup();
        }

        private void cbopExcludePOA_KeyDown(object sender, KeyEventArgs e)
        {
            if (cbopExcludePOA.IsPopupOpen)
                cbopExcludePOA.ClosePopup();
            else
                cbopExcludePOA.ShowPopup();
        }

        private void cboValutaion_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboValutaion.IsPopupOpen)
                cboValutaion.ClosePopup();
            else
                cboValutaion.ShowPopup();
        }

        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (PageLoaded)
                getExchBookType();
        }

        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_ExchBooktyp == null) return;
            _ExchBooktyp.ForEach(x => x.NSelect = false);
            // Clearing and reassigning ItemsSource makes the lookup re-read the changed NSelect
            // flags. The settlement string is not recomputed here; that happens when the popup
            // closes.
            this.leExchBookType.ItemsSource = null;
            this.leExchBookType.ItemsSource = _ExchBooktyp;
        }

        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            if (_ExchBooktyp == null) return;
            _ExchBooktyp.ForEach(x => x.NSelect = true);
            this.leExchBookType.ItemsSource = null;
            this.leExchBookType.ItemsSource = _ExchBooktyp;
        }

        private void CrudCall()
        {
            // The OK function returns true even when fnOkClick only shows the missing-selection
            // message instead of raising the event.
            Crud.OkFunc = () =>
            {
                this.fnOkClick();
                return true;
            };
        }
        #endregion

        #region "Methods"

        private void LoadData()
        {
            try
            {
                loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                loWebSrv.FillDelayedExchChgCompleted += new EventHandler<FillDelayedExchChgCompletedEventArgs>(loWebSrv_FillDelayedExchChgCompleted);
                loWebSrv.FillDelayedExchChgAsync();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void getExchBookType()
        {
            try
            {
                // The lookup is passed in and the exchange, book type and group codes come back
                // through out parameters; the returned string is what fnOkClick appends last.
                tcTempSettlement = Helper.ExchBook(leExchBookType, out tcExchangecode, out tcBooktypecode, out tcGroupCode);
                PageLoaded = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fields, in order: start date, to date, market-rate date, the three charge texts as
        /// typed, the valuation, both-side, scrip-once and exclude-POA flags, then the settlement
        /// string. Dates use the current culture's default format. For example, valuation not "V"
        /// and the other three set to "Y" gives "...|0|1|1|1|" followed by the settlement.
        /// </summary>
        public void fnOkClick()
        {
            string msg = string.Empty;
            msg = msg + this.dtStartDt.DateTime.ToString() + "|";
            msg = msg + this.dtToDate.DateTime.ToString() + "|";
            msg = msg + this.dtMktRateDt.DateTime.ToString() + "|";
            msg = msg + this.txtBenToPool.Text + "|";
            msg = msg + this.txtInterSettle.Text + "|";
            msg = msg + this.txtOffmarket.Text + "|";
            // Valuation is flagged 1 only for the "V" code; any other code gives 0. A null
            // SelectedItem gives 0.
            msg = msg + Convert.ToString(cboValutaion.SelectedItem != null && ((tblld)cboValutaion.SelectedItem).Str1 == "V" ? 1 : 0) + "|";
            // The remaining three combos use "Y" as their flag value instead of "V".
            msg = msg + Convert.ToString(cboBothSide.SelectedItem != null && ((tblld)cboBothSide.SelectedItem).Str1 == "Y" ? 1 : 0) + "|";
            msg = msg + Convert.ToString(cbopScripOnce.SelectedItem != null && ((tblld)cbopScripOnce.SelectedItem).Str1 == "Y" ? 1 : 0) + "|";
            msg = msg + Convert.ToString(cbopExcludePOA.SelectedItem != null && ((tblld)cbopExcludePOA.SelectedItem).Str1 == "Y" ? 1 : 0) + "|";
            msg = msg + tcTempSettlement;
            // The message is built before this check, and only an empty lookup text blocks it. A
            // null settlement string concatenates as empty. The result travels as the sender
            // argument, so subscribers read it by casting sender to string.
            if (string.IsNullOrEmpty(this.leExchBookType.Text))
            {
                MessageHelper.Show("Exchange Booktype and Settlement has not been selected", "", leExchBookType);
            }
            else
                OkClickRaised(msg, new EventArgs());
        }

        private void loWebSrv_FillDelayedExchChgCompleted(object sender, FillDelayedExchChgCompletedEventArgs e)
        {
            List<ListContainer> loServResult = null;
            // Unsubscribes at once so the handler runs a single time per subscription.
            this.loWebSrv.FillDelayedExchChgCompleted -= new EventHandler<FillDelayedExchChgCompletedEventArgs>(loWebSrv_FillDelayedExchChgCompleted);
            // The controls are filled only when ErrorHandle returns true and Execute yields a
            // non-null list.
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (DeCompressor.Execute(e.Result, out loServResult, true))
                {
                    if (null != loServResult)
                    {
                        // The result is read by position: 0 is the book types, 1 the list shared
                        // by three combos, 2 the valuation list and 3 the charge record.
                        _ExchBooktyp = DeCompressor.Execute<List<getExchBookType>>(loServResult[0].ListItem);
                        this.leExchBookType.ItemsSource = _ExchBooktyp;
                        // Every book type starts selected, and getExchBookType then builds the
                        // settlement from that full selection and sets PageLoaded.
                        _ExchBooktyp.ForEach(x => x.NSelect = true);
                        getExchBookType();
                        List<tblld> _Exchbooks = DeCompressor.Execute<List<tblld>>(loServResult[1].ListItem);
                        // One list instance backs all three combos. Both-side defaults to the
                        // second entry and the other two to the first, so the defaults depend on
                        // the order the service returns.
                        List<tblld> loItem2 = _Exchbooks;
                        cboBothSide.ItemsSource = loItem2;
                        cboBothSide.DisplayMember = "Str2";
                        cboBothSide.ValueMember = "Str1";
                        cboBothSide.SelectedIndex = 1;


                        cbopScripOnce.ItemsSource = loItem2;
                        cbopScripOnce.DisplayMember = "Str2";
                        cbopScripOnce.ValueMember = "Str1";
                        cbopScripOnce.SelectedIndex = 0;


                        cbopExcludePOA.ItemsSource = loItem2;
                        cbopExcludePOA.DisplayMember = "Str2";
                        cbopExcludePOA.ValueMember = "Str1";
                        cbopExcludePOA.SelectedIndex = 0;

                        List<tblld> loItem3 = DeCompressor.Execute<List<tblld>>(loServResult[2].ListItem);
                        cboValutaion.ItemsSource = loItem3;
                        cboValutaion.DisplayMember = "Str2";
                        cboValutaion.ValueMember = "Str1";
                        // Valuation defaults to the second entry of its own list.
                        cboValutaion.SelectedIndex = 1;


                        List<BeneficarySettlementCharges> loItem4 = DeCompressor.Execute<List<BeneficarySettlementCharges>>(loServResult[3].ListItem);
                        // Only the first charge record is shown; each amount is formatted with the
                        // current culture.
                        txtBenToPool.Text = loItem4[0].NGLOBALBENTOPOOLCHG.ToString();
                        txtOffmarket.Text = loItem4[0].NOFFMARKETCHG.ToString();
                        txtInterSettle.Text = loItem4[0].NINTSETTLECHG.ToString();

                    }
                }
            }
        }
        #endregion
        public string GetTitle()
        {
            return "Demat Charges";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return dtStartDt;
            }
        }

        public void Dispose()
        {
            // Aborting first keeps a late completion from running, and the handler is removed so
            // it cannot touch the controls nulled below.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.FillDelayedExchChgCompleted -= new EventHandler<FillDelayedExchChgCompletedEventArgs>(loWebSrv_FillDelayedExchChgCompleted);
            }
            loWebSrv = null;
            // Detaches the popup and key handlers that were attached outside this code, so the
            // controls no longer point back at this instance.
            this.leExchBookType.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leExchBookType_PopupClosed);
            this.cboBothSide.KeyDown -= new KeyEventHandler(cboBothSide_KeyDown);
            this.cbopExcludePOA.KeyDown -= new KeyEventHandler(cbopExcludePOA_KeyDown);
            this.cbopScripOnce.KeyDown -= new KeyEventHandler(cbopScripOnce_KeyDown);
            this.cboValutaion.KeyDown -= new KeyEventHandler(cboValutaion_KeyDown);
            ExchDetail = OptionValue = tcTempSettlement = tcExchangecode = tcBooktypecode = tcGroupCode = null;
            // Drops every subscriber so the host holds no reference through this event.
            if (OkClickRaised != null) OkClickRaised = null;
            if (_ExchBooktyp != null) _ExchBooktyp.Clear();
            _ExchBooktyp = null;
            if (cbopExcludePOA != null)
            {
                this.cbopExcludePOA.DataContext = null;
                this.cbopExcludePOA.ItemsSource = null;
                this.cbopExcludePOA.DisplayMember = null;
                this.cbopExcludePOA.ValueMember = null;
            }
            this.cbopExcludePOA = null;
            if (cbopScripOnce != null)
            {
                this.cbopScripOnce.DataContext = null;
                this.cbopScripOnce.ItemsSource = null;
                this.cbopScripOnce.DisplayMember = null;
                this.cbopScripOnce.ValueMember = null;
            }
            this.cbopScripOnce = null;
            if (cboBothSide != null)
            {
                this.cboBothSide.DataContext = null;
                this.cboBothSide.ItemsSource = null;
                this.cboBothSide.DisplayMember = null;
                this.cboBothSide.ValueMember = null;
            }
            this.cboBothSide = null;
            if (cboValutaion != null)
            {
                this.cboValutaion.DataContext = null;
                this.cboValutaion.ItemsSource = null;
                this.cboValutaion.DisplayMember = null;
                this.cboValutaion.ValueMember = null;
            }
            this.cboValutaion = null;
            if (leExchBookType != null)
            {
                // The lookup's ItemsSource and grid columns are cleared only when its grid control
                // exists; otherwise the field is just nulled.
                if (this.leExchBookType.GetGridControl() != null)
                {
                    this.leExchBookType.ItemsSource = null;
                    this.leExchBookType.GetGridControl().Columns.Clear();
                }
            }
            this.leExchBookType = null;
            this.dtMktRateDt = null;
            this.dtToDate = null;
            this.dtStartDt = null;
            this.txtInterSettle = null;
            this.txtOffmarket = null;
            this.txtBenToPool = null;
            this.Crud = null;
            // Each layout group's children are cleared before the group reference is dropped, with
            // the root cleared last.
            this.lytGrpAction.Children.Clear();
            this.lytGrpAction = null;
            this.lytGrpBen.Children.Clear();
            this.lytGrpBen = null;
            this.lytGrpStlmt.Children.Clear();
            this.lytGrpStlmt = null;
            this.lytGrpSlct.Children.Clear();
            this.lytGrpSlct = null;
            this.lytGrpScrip.Children.Clear();
            this.lytGrpScrip = null;
            this.lytGrpExch.Children.Clear();
            this.lytGrpExch = null;
            this.lytGrpMarket.Children.Clear();
            this.lytGrpMarket = null;
            this.lytGrpDate.Children.Clear();
            this.lytGrpDate = null;
            this.lytGrpMain.Children.Clear();
            this.lytGrpMain = null;
            this.layoutRoot.Children.Clear();
            this.layoutRoot = null;
            this.Resources["groupBoxStyle"] = null;
        }
    }
}
