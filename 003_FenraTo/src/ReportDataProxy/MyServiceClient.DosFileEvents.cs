namespace FenraTo.ReportDataProxy {
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.Data.SqlTypes;
    using System.ServiceModel;
    using System.Xml.Serialization;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {
        
        /// <summary>
        /// Occurs when the asynchronous operation getActualDematDataDosFile completes.
        /// </summary>
        public event System.EventHandler<getActualDematDataDosFileCompletedEventArgs> getActualDematDataDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation GetInterSettlementTransfer completes.
        /// </summary>
        public event System.EventHandler<GetInterSettlementTransferCompletedEventArgs> GetInterSettlementTransferCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getInterSettlementDosFile completes.
        /// </summary>
        public event System.EventHandler<getInterSettlementDosFileCompletedEventArgs> getInterSettlementDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getAMLDosFile completes.
        /// </summary>
        public event System.EventHandler<getAMLDosFileCompletedEventArgs> getAMLDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getChequeDosFile completes.
        /// </summary>
        public event System.EventHandler<getChequeDosFileCompletedEventArgs> getChequeDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getCTCLDosFile completes.
        /// </summary>
        public event System.EventHandler<getCTCLDosFileCompletedEventArgs> getCTCLDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getMVMDosFile completes.
        /// </summary>
        public event System.EventHandler<getMVMDosFileCompletedEventArgs> getMVMDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getHolidayDosFile completes.
        /// </summary>
        public event System.EventHandler<getHolidayDosFileCompletedEventArgs> getHolidayDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getInvestorDosFile completes.
        /// </summary>
        public event System.EventHandler<getInvestorDosFileCompletedEventArgs> getInvestorDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getNotesDosFile completes.
        /// </summary>
        public event System.EventHandler<getNotesDosFileCompletedEventArgs> getNotesDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getPledgeeDosFile completes.
        /// </summary>
        public event System.EventHandler<getPledgeeDosFileCompletedEventArgs> getPledgeeDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getPledgeeMaster completes.
        /// </summary>
        public event System.EventHandler<getPledgeeMasterCompletedEventArgs> getPledgeeMasterCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getRiskProfileDosFile completes.
        /// </summary>
        public event System.EventHandler<getRiskProfileDosFileCompletedEventArgs> getRiskProfileDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation OpeningLetter completes.
        /// </summary>
        public event System.EventHandler<OpeningLetterCompletedEventArgs> OpeningLetterCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation OpeningLetterDosFile completes.
        /// </summary>
        public event System.EventHandler<OpeningLetterDosFileCompletedEventArgs> OpeningLetterDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation GetSegmentClosureList completes.
        /// </summary>
        public event System.EventHandler<GetSegmentClosureListCompletedEventArgs> GetSegmentClosureListCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation SegmentClosureDosFile completes.
        /// </summary>
        public event System.EventHandler<SegmentClosureDosFileCompletedEventArgs> SegmentClosureDosFileCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getFinancialsummary completes.
        /// </summary>
        public event System.EventHandler<getFinancialsummaryCompletedEventArgs> getFinancialsummaryCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getcurrentandfuturedrcr completes.
        /// </summary>
        public event System.EventHandler<getcurrentandfuturedrcrCompletedEventArgs> getcurrentandfuturedrcrCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getExchangewisedrcr completes.
        /// </summary>
        public event System.EventHandler<getExchangewisedrcrCompletedEventArgs> getExchangewisedrcrCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getMultiFirmTrial completes.
        /// </summary>
        public event System.EventHandler<getMultiFirmTrialCompletedEventArgs> getMultiFirmTrialCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation getFinforSummary completes.
        /// </summary>
        public event System.EventHandler<getFinforSummaryCompletedEventArgs> getFinforSummaryCompleted;
        
        /// <summary>
        /// Occurs when the asynchronous operation derpossummary completes.
        /// </summary>
        public event System.EventHandler<derpossummaryCompletedEventArgs> derpossummaryCompleted;
    }
}
