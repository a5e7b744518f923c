namespace FenraTo.ReportDataProxy {
    using FenraTo.ReportDataProxy;
    public partial class MyServiceClient : System.ServiceModel.ClientBase<MyService>, MyService {

        public void GetPoaToNbfcInstructionAsync(string tcDpid, string tcDepository, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcTransfertype, string tcInstructiontype, string tcExchangecode, bool tlInterdepository, string tcOperation, string OptionType, int tnReinitialize, object userState = null) {
            fvr causesCloneOnMember = new fvr();

            causesCloneOnMember.tcDpid = tcDpid;
            causesCloneOnMember.tcDepository = tcDepository;
            causesCloneOnMember.tdExecutiondate = tdExecutiondate;
            causesCloneOnMember.tnEntireserialno = tnEntireserialno;
            causesCloneOnMember.tnStartserial = tnStartserial;
            causesCloneOnMember.tnEndserial = tnEndserial;
            causesCloneOnMember.tcTransfertype = tcTransfertype;
            causesCloneOnMember.tcInstructiontype = tcInstructiontype;
            causesCloneOnMember.tcExchangecode = tcExchangecode;
            causesCloneOnMember.tlInterdepository = tlInterdepository;
            causesCloneOnMember.tcOperation = tcOperation;
            causesCloneOnMember.OptionType = OptionType;
            causesCloneOnMember.tnReinitialize = tnReinitialize;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avae = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avaf);
        }

        public void BentoclientInstructionaddAsync(string tcSlipbookxmlfile, string tcInstructionxmlfile, string tcDpid, string tcDepository, string tcExchangecode, System.DateTime tdExecutiondate, bool tlInterdepository, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, int tnEntireserial, long tnStartserialnumber, long tnEndserialnumber, int tnFileType, string OptionType, string tcClientName, int tnExtraLine, int tnDpname, object userState = null) {
            fvt causesCloneOnMember = new fvt();

            causesCloneOnMember.tcSlipbookxmlfile = tcSlipbookxmlfile;
            causesCloneOnMember.tcInstructionxmlfile = tcInstructionxmlfile;
            causesCloneOnMember.tcDpid = tcDpid;
            causesCloneOnMember.tcDepository = tcDepository;
            causesCloneOnMember.tcExchangecode = tcExchangecode;
            causesCloneOnMember.tdExecutiondate = tdExecutiondate;
            causesCloneOnMember.tlInterdepository = tlInterdepository;
            causesCloneOnMember.tcParentbroker = tcParentbroker;
            causesCloneOnMember.tcOperation = tcOperation;
            causesCloneOnMember.tnReinitialize = tnReinitialize;
            causesCloneOnMember.tnClubisin = tnClubisin;
            causesCloneOnMember.tcOrderby = tcOrderby;
            causesCloneOnMember.tnEntireserial = tnEntireserial;
            causesCloneOnMember.tnStartserialnumber = tnStartserialnumber;
            causesCloneOnMember.tnEndserialnumber = tnEndserialnumber;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.OptionType = OptionType;
            causesCloneOnMember.tcClientName = tcClientName;
            causesCloneOnMember.tnExtraLine = tnExtraLine;
            causesCloneOnMember.tnDpname = tnDpname;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avai = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avaj);
        }























    }
}
