namespace FenraTo.DayToDayProxy
{

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService
    {
        public event System.EventHandler<GetClientCodeCompletedEventArgs> GetClientCodeCompleted;

        public event System.EventHandler<GetNarrationCodeCompletedEventArgs> GetNarrationCodeCompleted;

        public event System.EventHandler<YesBankAddCompletedEventArgs> YesBankAddCompleted;

        public event System.EventHandler<AtomYesBankAddCompletedEventArgs> AtomYesBankAddCompleted;

        public event System.EventHandler<GetYesBankImageCompletedEventArgs> GetYesBankImageCompleted;

        public event System.EventHandler<AtomBankAddCompletedEventArgs> AtomBankAddCompleted;

        public event System.EventHandler<PaymentImportDataCompletedEventArgs> PaymentImportDataCompleted;

        public event System.EventHandler<PaymentCheckerMakerCompletedEventArgs> PaymentCheckerMakerCompleted;

        public event System.EventHandler<PaymentCheckerMakerSaveCompletedEventArgs> PaymentCheckerMakerSaveCompleted;

        public event System.EventHandler<PaymentCheckerMakerDeleteCompletedEventArgs> PaymentCheckerMakerDeleteCompleted;

        public event System.EventHandler<getAccruedrealizedCompletedEventArgs> getAccruedrealizedCompleted;

        public event System.EventHandler<UpdateOmgeoBlCompletedEventArgs> UpdateOmgeoBlCompleted;

        public event System.EventHandler<GetsearchClientCompletedEventArgs> GetsearchClientCompleted;

        public event System.EventHandler<GetmasterCompletedEventArgs> GetmasterCompleted;

        public event System.EventHandler<GetDivallocationDetCompletedEventArgs> GetDivallocationDetCompleted;

        public event System.EventHandler<ExportJVfordivallocationCompletedEventArgs> ExportJVfordivallocationCompleted;

        public event System.EventHandler<GetLastseriesnoCompletedEventArgs> GetLastseriesnoCompleted;

        public event System.EventHandler<getDivPoolAllocCompletedEventArgs> getDivPoolAllocCompleted;

        public event System.EventHandler<getLockstateCompletedEventArgs> getLockstateCompleted;

        public event System.EventHandler<POAPayinDetailsCompletedEventArgs> POAPayinDetailsCompleted;

        public event System.EventHandler<poatomarketinstructionCompletedEventArgs> poatomarketinstructionCompleted;

        public event System.EventHandler<poaExportCompletedEventArgs> poaExportCompleted;

        public event System.EventHandler<setPoastkupdateCompletedEventArgs> setPoastkupdateCompleted;
    }
}
