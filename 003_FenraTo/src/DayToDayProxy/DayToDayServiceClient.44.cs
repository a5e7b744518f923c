namespace FenraTo.DayToDayProxy {
    using LDMain.ModelConvertor;
    using TalteTra;
    using System;
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    using System.Windows;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        public void ExchangerecpayconversionAsync(string tcRecpayfile, string tcExchangeOperation, string tcBankcode, string tcBankname, object userState) {
            Exception exception = null;
            Model.clsZipFile mResult = null;

            try
            {
                if (this.TwoTier == true)
                    mResult = new BLL.bllCashBankPayDetails(this.CurrentUserObj).Exchangerecpayconversion(tcRecpayfile, tcExchangeOperation, tcBankcode, tcBankname);
                else
                {
                    var mClient = ServiceFactory.CreateDayToDayClient();
                    mResult = mClient.Exchangerecpayconversion(tcRecpayfile, tcExchangeOperation, tcBankcode, tcBankname);
                }
            }
            catch (System.Exception e)
            {
                exception = e;
            }

            Application.Current.Dispatcher.BeginInvoke((Action)(() =>
            {
                if (this.ExchangerecpayconversionCompleted != null)
                    this.ExchangerecpayconversionCompleted(this, new ExchangerecpayconversionCompletedEventArgs(new object[] {
                        mResult}, exception, false, userState));
            }));
        }
    }
}
