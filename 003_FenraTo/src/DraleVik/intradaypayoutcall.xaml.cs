/*
 * Asks the day-to-day service for exchange, bank, series and narration lists, fills the pickers
 * when the asynchronous reply arrives, and on OK copies the chosen exchange, both bank lists, the
 * narrations and the voucher date into the IntraDayVerification passed to the constructor. It then
 * raises OkClickEvent. IsLoading stays set from the request until the reply is handled, whether
 * that reply succeeds or fails.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Data;
using DevExpress.Xpf.NavBar;
using FenraTo.DayToDayProxy;

namespace FenraTo.DraleVik
{
    public partial class IntraDayPayoutCall : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Var
        IntraDayVerification f1;
        private DayToDayServiceClient _Proxy = null;
        #endregion
        public event EventHandler OkClickEvent;
        List<Model.getNarrationmaster> _NarrationMaster = new List<Model.getNarrationmaster>();
        /// <summary>
        /// The argument is cast directly, so anything other than an IntraDayVerification throws
        /// InvalidCastException during construction.
        /// </summary>
        public IntraDayPayoutCall(object abc)
        {
            f1 = (IntraDayVerification)abc;
            InitializeComponent();
            LoadData();
        }

        private void LoadData()
        {
            this.IsLoading = true;
            dtpVouchertDate.DateTime = DateTime.Today;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            // The completion handler is attached before the call starts, so the reply cannot
            // arrive unhandled.
            _Proxy.GetCalloutDetailsCompleted += new EventHandler<GetCalloutDetailsCompletedEventArgs>(_Proxy_GetCalloutDetailsCompleted);
            _Proxy.GetCalloutDetailsAsync(null);
            // The OK button always reports success, even when OkClick returns early because no
            // exchange is selected.
            navPrintOk.OkFunc = () =>
                {
                    OkClick();
                    return true;
                };
        }

        public void OkClick()
        {
            // Nothing is handed on until an exchange is selected.
            Model.getExchangemaster oExch = cboExchange.SelectedItem as Model.getExchangemaster;
            if (oExch == null) return;
            string sExch = oExch.CODE;
            // These are the whole lists bound to the bank pickers, not the selected entries; they
            // stay null until the service reply has set them.
            System.Collections.Generic.List<Model.DefaultBankDetails> lstBank = (List<Model.DefaultBankDetails>)leBank.ItemsSource;
            System.Collections.Generic.List<Model.DefaultBankDetails> lstBankNEFT = (List<Model.DefaultBankDetails>)leBankNEFT.ItemsSource;

            f1.cExch = sExch;
            f1.BankDetails = lstBank;
            f1.BankNEFT = lstBankNEFT;
            f1._NarrationMaster = _NarrationMaster;
            f1._PayVoucherDate = dtpVouchertDate.DateTime;
            // The event is raised only after every field on f1 is set, so listeners read the new
            // values.
            OkClickEvent(this, new EventArgs());
        }

        void _Proxy_GetCalloutDetailsCompleted(object sender, GetCalloutDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            // Detaching makes the handler run once for this request.
            _Proxy.GetCalloutDetailsCompleted -= new EventHandler<GetCalloutDetailsCompletedEventArgs>(_Proxy_GetCalloutDetailsCompleted);
            List<Model.ListContainer> oresults = new List<Model.ListContainer>();
            // The reply is read by position: entry 0 holds series, 1 exchanges, 2 banks and 3
            // narrations. If the error check, the null check or decompression fails, the pickers
            // stay empty.
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out oresults))
            {
                List<Model.getSeriesmaster> objSeries = DeCompressor.Execute<List<Model.getSeriesmaster>>(oresults[0].ListItem);
                cboExchange.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<Model.getExchangemaster>>(oresults[1].ListItem);
                leBank.ItemsSource = DeCompressor.Execute<System.Collections.Generic.List<Model.DefaultBankDetails>>(oresults[2].ListItem);
                leBank.SelectedIndex = 0;
                _NarrationMaster = DeCompressor.Execute<List<Model.getNarrationmaster>>(oresults[3].ListItem);

                System.Collections.Generic.List<Model.DefaultBankDetails> objDBInfo = new List<Model.DefaultBankDetails>();
                // Both fixed entries take the series code of the first series in the reply.
                objDBInfo.Add(new Model.DefaultBankDetails() { BankName = "NEFT/RTGS Bank", SERIESCODE = objSeries[0].SERIESCODE });
                objDBInfo.Add(new Model.DefaultBankDetails() { BankName = "Cheque Bank", SERIESCODE = objSeries[0].SERIESCODE });
                leBankNEFT.ItemsSource = objDBInfo;

                // The series list feeds the CollSeries resource declared in the control's XAML
                // rather than a control directly.
                CollectionViewSource collSeries = Resources["CollSeries"] as CollectionViewSource;
                collSeries.Source = objSeries;
            }
        }

        public string GetTitle()
        {
            return "Intra Day Payout";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Returning null means the control names no control to receive focus first.
            get { return null; }
        }

        public void Dispose()
        {

        }
    }
}
