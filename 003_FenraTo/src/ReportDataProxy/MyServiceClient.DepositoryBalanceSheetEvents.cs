namespace FenraTo.ReportDataProxy {
    using System;
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        
        /// <summary>
        /// Occurs when the getDpDetails operation completes.
        /// </summary>
        public event System.EventHandler<getDpDetailsCompletedEventArgs> getDpDetailsCompleted;
        
        /// <summary>
        /// Occurs when the Spaninterestcalculation operation completes.
        /// </summary>
        public event System.EventHandler<SpaninterestcalculationCompletedEventArgs> SpaninterestcalculationCompleted;
        
        /// <summary>
        /// Occurs when the SpaninterestcalculationCSV operation completes.
        /// </summary>
        public event System.EventHandler<SpaninterestcalculationCSVCompletedEventArgs> SpaninterestcalculationCSVCompleted;
        
        /// <summary>
        /// Occurs when the GetUltimateReportName operation completes.
        /// </summary>
        public event System.EventHandler<GetUltimateReportNameCompletedEventArgs> GetUltimateReportNameCompleted;
        
        /// <summary>
        /// Occurs when the ExportUltimateRpt operation completes.
        /// </summary>
        public event System.EventHandler<ExportUltimateRptCompletedEventArgs> ExportUltimateRptCompleted;
        
        /// <summary>
        /// Occurs when the GetGlobalDelSharesReportName operation completes.
        /// </summary>
        public event System.EventHandler<GetGlobalDelSharesReportNameCompletedEventArgs> GetGlobalDelSharesReportNameCompleted;
        
        /// <summary>
        /// Occurs when the GetGlobalDelSharesRpt operation completes.
        /// </summary>
        public event System.EventHandler<GetGlobalDelSharesRptCompletedEventArgs> GetGlobalDelSharesRptCompleted;
        
        /// <summary>
        /// Occurs when the GetNormalDepository operation completes.
        /// </summary>
        public event System.EventHandler<GetNormalDepositoryCompletedEventArgs> GetNormalDepositoryCompleted;
        
        /// <summary>
        /// Occurs when the GetNormalDepositoryDosFile operation completes.
        /// </summary>
        public event System.EventHandler<GetNormalDepositoryDosFileCompletedEventArgs> GetNormalDepositoryDosFileCompleted;
        
        /// <summary>
        /// Occurs when the GetPoolToPrincipal operation completes.
        /// </summary>
        public event System.EventHandler<GetPoolToPrincipalCompletedEventArgs> GetPoolToPrincipalCompleted;
        
        /// <summary>
        /// Occurs when the GetPoolToPrincipalDosFile operation completes.
        /// </summary>
        public event System.EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs> GetPoolToPrincipalDosFileCompleted;
        
        /// <summary>
        /// Occurs when the GetActualTransfer operation completes.
        /// </summary>
        public event System.EventHandler<GetActualTransferCompletedEventArgs> GetActualTransferCompleted;
        
        /// <summary>
        /// Occurs when the GetActualTransferDosFile operation completes.
        /// </summary>
        public event System.EventHandler<GetActualTransferDosFileCompletedEventArgs> GetActualTransferDosFileCompleted;
        
        /// <summary>
        /// Occurs when the GetPoaToNbfcInstruction operation completes.
        /// </summary>
        public event System.EventHandler<GetPoaToNbfcInstructionCompletedEventArgs> GetPoaToNbfcInstructionCompleted;
        
        /// <summary>
        /// Occurs when the BentoclientInstructionadd operation completes.
        /// </summary>
        public event System.EventHandler<BentoclientInstructionaddCompletedEventArgs> BentoclientInstructionaddCompleted;
        
        /// <summary>
        /// Occurs when the GetDosCommodityTurnOver operation completes.
        /// </summary>
        public event System.EventHandler<GetDosCommodityTurnOverCompletedEventArgs> GetDosCommodityTurnOverCompleted;
        
        /// <summary>
        /// Occurs when the GetDosCommoditySpecific operation completes.
        /// </summary>
        public event System.EventHandler<GetDosCommoditySpecificCompletedEventArgs> GetDosCommoditySpecificCompleted;
        
        /// <summary>
        /// Occurs when the getSchedule operation completes.
        /// </summary>
        public event System.EventHandler<getScheduleCompletedEventArgs> getScheduleCompleted;
        
        /// <summary>
        /// Occurs when the getBalanceSheet operation completes.
        /// </summary>
        public event System.EventHandler<getBalanceSheetCompletedEventArgs> getBalanceSheetCompleted;
        
        /// <summary>
        /// Occurs when the getProfitloss operation completes.
        /// </summary>
        public event System.EventHandler<getProfitlossCompletedEventArgs> getProfitlossCompleted;
        
        /// <summary>
        /// Occurs when the getDosProfitloss operation completes.
        /// </summary>
        public event System.EventHandler<getDosProfitlossCompletedEventArgs> getDosProfitlossCompleted;
        
        /// <summary>
        /// Occurs when the getUpFrontMargin operation completes.
        /// </summary>
        public event System.EventHandler<getUpFrontMarginCompletedEventArgs> getUpFrontMarginCompleted;
    }
}
