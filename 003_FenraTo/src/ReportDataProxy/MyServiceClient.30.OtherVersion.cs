#pragma warning disable 1591

namespace FenraTo.ReportDataProxy {
    
    
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {
        public void getIndividualDpRptAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState) {
            System.Threading.ThreadPool.QueueUserWorkItem(new System.Threading.WaitCallback(this.OngetIndividualDpRptheaders),
                    new GetIndividualDpRptState() {
                        MyServiceClient = this,
                        tcMainstring = tcMainstring, tcfilename = tcfilename, tncopies = tncopies, tnFileType = tnFileType, tcStartCode = tcStartCode, tcEndCode = tcEndCode, userState = userState
                    });
        }
    }
}
