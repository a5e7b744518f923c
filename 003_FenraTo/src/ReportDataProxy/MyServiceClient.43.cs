using System;
using TalteTra;
using Model;
using FenraTo.ServiceProxy;
using Model.AdvancedSearch;
using System.ServiceModel;
using ServiceFactory = TalteTra.ServiceFactory;


namespace FenraTo.ReportDataProxy
{
    /// <summary>
    /// MyRecoClient for Services
    /// </summary>
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService
    {
        #region Material Receipt Methods
        #endregion
        #region AGTS
        #region 


        #endregion

        #region AGTS SHEET
        /// <summary>
        /// GetClientATGSPDFCompleted
        /// </summary>
        /// <param name="userState"></param>
        public void getClientATGSEntirePDFAsync(string tcFileName, String ccboDrCrSelection, DateTime dtpFromDate, DateTime dtpToDate, String tcBasis, Object userState)
        {
            wrappedBase.Invoke(() =>
            {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string filepath = string.Empty;

                try
                {
                    if (TwoTier)
                    { throw new System.NotSupportedException("Two-tier mode calls the server business layer in-process; that layer is not part of the source."); }
                    else
                    {

                        var Client = ServiceFactory.CreateMyReportsClient();
                        mResult = Client.getClientATGSEntirePDF(out filepath, tcFileName, ccboDrCrSelection, dtpFromDate, dtpToDate, tcBasis);
                    }
                }
                catch (Exception exception)
                {
                    _Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    var completedEvent = this.getClientATGSEntirePDFCompleted;
                    if (completedEvent != null)
                        completedEvent(this,
                            new getClientATGSEntirePDFCompletedEventArgs(new object[] { mResult, filepath }, _Exception, false, userState));
                }));
            });
        }
        #endregion
        #endregion
        #region Trade Slip

        #endregion
        #region Sebi Mtf Reports

        #endregion
        #region Schedule Emailing
        #region Email Report

        #endregion
        #endregion
        #region Convert Daks Exe Integration
        #endregion
        #region NSDL CDSL Reports
        #region NBFC GetLedgerStock Report

        #endregion
        #region Cash Derivatives and Financial Portfolio Report

        #endregion

        #endregion
    }
}
