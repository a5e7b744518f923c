namespace FenraTo.MainReportProxy {
    using System;
    
    
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService {
        
        /// <summary>
        /// Occurs when the getExchangewisedrcr operation completes.
        /// </summary>
        public event System.EventHandler<getExchangewisedrcrCompletedEventArgs> getExchangewisedrcrCompleted;
        
        /// <summary>
        /// Occurs when the getExchangewisedrcrDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getExchangewisedrcrDosFileCompletedEventArgs> getExchangewisedrcrDosFileCompleted;
        
        /// <summary>
        /// Occurs when the getMultiFirmTrial operation completes.
        /// </summary>
        public event System.EventHandler<getMultiFirmTrialCompletedEventArgs> getMultiFirmTrialCompleted;
        
        /// <summary>
        /// Occurs when the getDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getDosFileCompletedEventArgs> getDosFileCompleted;
        
        /// <summary>
        /// Occurs when the getMultiTrialDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getMultiTrialDosFileCompletedEventArgs> getMultiTrialDosFileCompleted;
        
        /// <summary>
        /// Occurs when the getCurForthDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getCurForthDosFileCompletedEventArgs> getCurForthDosFileCompleted;
        
        /// <summary>
        /// Occurs when the getClientBillList operation completes.
        /// </summary>
        public event System.EventHandler<getClientBillListCompletedEventArgs> getClientBillListCompleted;
        
        /// <summary>
        /// Occurs when the GetClientBill operation completes.
        /// </summary>
        public event System.EventHandler<GetClientBillCompletedEventArgs> GetClientBillCompleted;
        
        /// <summary>
        /// Occurs when the getClientBillDosPrint operation completes.
        /// </summary>
        public event System.EventHandler<getClientBillDosPrintCompletedEventArgs> getClientBillDosPrintCompleted;
        
        /// <summary>
        /// Occurs when the getFinanceBillDosFile operation completes.
        /// </summary>
        public event System.EventHandler<getFinanceBillDosFileCompletedEventArgs> getFinanceBillDosFileCompleted;
        
        /// <summary>
        /// Occurs when the GetDataMarginexcircallPDF operation completes.
        /// </summary>
        public event System.EventHandler<GetDataMarginexcircallPDFCompletedEventArgs> GetDataMarginexcircallPDFCompleted;
        
        /// <summary>
        /// Occurs when the Marginexcircall operation completes.
        /// </summary>
        public event System.EventHandler<MarginexcircallCompletedEventArgs> MarginexcircallCompleted;

        /// <summary>
        /// Raised on the dispatcher thread. Results carries two entries: the zip result at index 0
        /// and the csv file name at index 1.
        /// </summary>
        public event EventHandler<MargincsvexportCompletedEventArgs> MargincsvexportCompleted;
        
        /// <summary>
        /// Occurs when the GetMarginEmailDetails operation completes.
        /// </summary>
        public event System.EventHandler<GetMarginEmailDetailsCompletedEventArgs> GetMarginEmailDetailsCompleted;

        /// <summary>
        /// Raised on the dispatcher thread with the zip result at Results[0].
        /// </summary>
        public event EventHandler<MarginClientListCompletedEventArgs> MarginClientListCompleted;

        public event EventHandler<MarginclientdigitallistCompletedEventArgs> MarginclientdigitallistCompleted;







        /// <summary>
        /// Results holds the zip result at index 0 and the download location at index 1. Handlers
        /// read them by position, so the order of the array built below must not change.
        /// </summary>
        public event EventHandler<MarginStatusDeclarationDetCompletedEventArgs> MarginStatusDeclarationDetCompleted;
    }
}
