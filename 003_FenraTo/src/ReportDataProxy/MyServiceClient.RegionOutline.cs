using System;
using TalteTra;
using Model;
using FenraTo.ServiceProxy;
using System.ServiceModel;
using ServiceFactory = FenraTo.ServiceFactory;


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
