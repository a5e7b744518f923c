namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        public event System.EventHandler<getEkycMainDetailsCompletedEventArgs> getEkycMainDetailsCompleted;

        public event System.EventHandler<getEkycDocDetailsCompletedEventArgs> getEkycDocDetailsCompleted;

        public event System.EventHandler<getEkycpdfDocDetailsCompletedEventArgs> getEkycpdfDocDetailsCompleted;

        public event System.EventHandler<getMobileEmailDetailsCompletedEventArgs> getMobileEmailDetailsCompleted;

        public event System.EventHandler<getEkycAddressDetailsCompletedEventArgs> getEkycAddressDetailsCompleted;

        public event System.EventHandler<getEkycBankandDematDetailsCompletedEventArgs> getEkycBankandDematDetailsCompleted;

        public event System.EventHandler<SaveREkycDetailsCompletedEventArgs> SaveREkycDetailsCompleted;

        public event System.EventHandler<GetEkychelperfileCompletedEventArgs> GetEkychelperfileCompleted;

        public event System.EventHandler<saveEkychelperfiledetailsCompletedEventArgs> saveEkychelperfiledetailsCompleted;

        public event System.EventHandler<CheckVolBrokCodeCompletedEventArgs> CheckVolBrokCodeCompleted;

        public event System.EventHandler<getPoatoNonPoaCompletedEventArgs> getPoatoNonPoaCompleted;

        public event System.EventHandler<getBulkBankandDpDetailsCompletedEventArgs> getBulkBankandDpDetailsCompleted;

        public void Abort() {
        }

        public void getSecurityNameAsync(string SecurityCode, object userState = null) {
            MasterServiceClient.cwi cwiInstance = new MasterServiceClient.cwi();
            cwiInstance.SecurityCode = SecurityCode;
            cwiInstance.userState = userState;
            cwiInstance.apbp = this;
            System.Threading.Tasks.Task.Factory.StartNew(cwiInstance.apbq);
        }

        /// <summary>
        /// This uses the same nullable RecordNum, AllRecords and tcCalledFor triple as
        /// getPledgeeMasterAsync.
        /// </summary>
        public void GetAMLLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
            MasterServiceClient.cwk cwkInstance = new MasterServiceClient.cwk();
            cwkInstance.RecordNum = RecordNum;
            cwkInstance.AllRecords = AllRecords;
            cwkInstance.tcCalledFor = tcCalledFor;
            cwkInstance.userState = userState;
            cwkInstance.apbt = this;
            System.Threading.Tasks.Task.Factory.StartNew(cwkInstance.apbu);
        }
    }
}
