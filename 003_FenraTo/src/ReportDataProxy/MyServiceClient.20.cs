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

        public void GetDosCommodityTurnOverAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            fvv causesCloneOnMember = new fvv();

            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcfilename = tcfilename;
            causesCloneOnMember.tncopies = tncopies;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.tcStartCode = tcStartCode;
            causesCloneOnMember.tcEndCode = tcEndCode;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avam = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avan);
        }

        public void GetDosCommoditySpecificAsync(string tcMainstring, string tcfilename, int tncopies, int tnFileType, string tcStartCode, string tcEndCode, object userState = null) {
            fvx causesCloneOnMember = new fvx();

            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcfilename = tcfilename;
            causesCloneOnMember.tncopies = tncopies;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.tcStartCode = tcStartCode;
            causesCloneOnMember.tcEndCode = tcEndCode;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avaq = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avar);
        }

        public void getScheduleAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, object userState = null) {
            fvz causesCloneOnMember = new fvz();

            causesCloneOnMember.tnAngleselection = tnAngleselection;
            causesCloneOnMember.tnDatasessionid = tnDatasessionid;
            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcSubstring = tcSubstring;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tcFirmFilter = tcFirmFilter;
            causesCloneOnMember.tcProductFilter = tcProductFilter;
            causesCloneOnMember.tnEntireBranch = tnEntireBranch;
            causesCloneOnMember.tcBranchfilter = tcBranchfilter;
            causesCloneOnMember.tnEntireZone = tnEntireZone;
            causesCloneOnMember.tcZoneFilter = tcZoneFilter;
            causesCloneOnMember.tnEntireRegion = tnEntireRegion;
            causesCloneOnMember.tcRegionFilter = tcRegionFilter;
            causesCloneOnMember.tnEntireExchange = tnEntireExchange;
            causesCloneOnMember.tcExchangeCode = tcExchangeCode;
            causesCloneOnMember.tnPreviousyearComparision = tnPreviousyearComparision;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avau = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avav);
        }

        public void getBalanceSheetAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState = null) {
            fwb causesCloneOnMember = new fwb();

            causesCloneOnMember.tnAngleselection = tnAngleselection;
            causesCloneOnMember.tnDatasessionid = tnDatasessionid;
            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcSubstring = tcSubstring;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tcFirmFilter = tcFirmFilter;
            causesCloneOnMember.tcProductFilter = tcProductFilter;
            causesCloneOnMember.tnEntireBranch = tnEntireBranch;
            causesCloneOnMember.tcBranchfilter = tcBranchfilter;
            causesCloneOnMember.tnEntireZone = tnEntireZone;
            causesCloneOnMember.tcZoneFilter = tcZoneFilter;
            causesCloneOnMember.tnEntireRegion = tnEntireRegion;
            causesCloneOnMember.tcRegionFilter = tcRegionFilter;
            causesCloneOnMember.tnEntireExchange = tnEntireExchange;
            causesCloneOnMember.tcExchangeCode = tcExchangeCode;
            causesCloneOnMember.tnPreviousyearComparision = tnPreviousyearComparision;
            causesCloneOnMember.PreFinancialYear = PreFinancialYear;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avay = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avaz);
        }

        public void getProfitlossAsync(int tnAngleselection, int tnDatasessionid, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string PreFinancialYear, object userState = null) {
            fwd causesCloneOnMember = new fwd();

            causesCloneOnMember.tnAngleselection = tnAngleselection;
            causesCloneOnMember.tnDatasessionid = tnDatasessionid;
            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcSubstring = tcSubstring;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tcFirmFilter = tcFirmFilter;
            causesCloneOnMember.tcProductFilter = tcProductFilter;
            causesCloneOnMember.tnEntireBranch = tnEntireBranch;
            causesCloneOnMember.tcBranchfilter = tcBranchfilter;
            causesCloneOnMember.tnEntireZone = tnEntireZone;
            causesCloneOnMember.tcZoneFilter = tcZoneFilter;
            causesCloneOnMember.tnEntireRegion = tnEntireRegion;
            causesCloneOnMember.tcRegionFilter = tcRegionFilter;
            causesCloneOnMember.tnEntireExchange = tnEntireExchange;
            causesCloneOnMember.tcExchangeCode = tcExchangeCode;
            causesCloneOnMember.tnPreviousyearComparision = tnPreviousyearComparision;
            causesCloneOnMember.PreFinancialYear = PreFinancialYear;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avbc = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avbd);
        }

        public void getDosProfitlossAsync(int tnAngleselection, int tnDatasessionid, string tcOptionType, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmFilter, string tcProductFilter, int tnEntireBranch, string tcBranchfilter, int tnEntireZone, string tcZoneFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireExchange, string tcExchangeCode, int tnPreviousyearComparision, string tcfilename, int tncopies, int tnFileType, string PreFinancialYear, object userState = null) {
            fwf causesCloneOnMember = new fwf();

            causesCloneOnMember.tnAngleselection = tnAngleselection;
            causesCloneOnMember.tnDatasessionid = tnDatasessionid;
            causesCloneOnMember.tcOptionType = tcOptionType;
            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcSubstring = tcSubstring;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tcFirmFilter = tcFirmFilter;
            causesCloneOnMember.tcProductFilter = tcProductFilter;
            causesCloneOnMember.tnEntireBranch = tnEntireBranch;
            causesCloneOnMember.tcBranchfilter = tcBranchfilter;
            causesCloneOnMember.tnEntireZone = tnEntireZone;
            causesCloneOnMember.tcZoneFilter = tcZoneFilter;
            causesCloneOnMember.tnEntireRegion = tnEntireRegion;
            causesCloneOnMember.tcRegionFilter = tcRegionFilter;
            causesCloneOnMember.tnEntireExchange = tnEntireExchange;
            causesCloneOnMember.tcExchangeCode = tcExchangeCode;
            causesCloneOnMember.tnPreviousyearComparision = tnPreviousyearComparision;
            causesCloneOnMember.tcfilename = tcfilename;
            causesCloneOnMember.tncopies = tncopies;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.PreFinancialYear = PreFinancialYear;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avbg = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avbh);
        }

        public void getUpFrontMarginAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName, object userState = null) {
            fwh causesCloneOnMember = new fwh();

            causesCloneOnMember.tnAngleSelection = tnAngleSelection;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tnStockTimes = tnStockTimes;
            causesCloneOnMember.tcExchangeFilter = tcExchangeFilter;
            causesCloneOnMember.tcClientFilter = tcClientFilter;
            causesCloneOnMember.tcStartClientCode = tcStartClientCode;
            causesCloneOnMember.tcEndClientCode = tcEndClientCode;
            causesCloneOnMember.tcStartClientName = tcStartClientName;
            causesCloneOnMember.tcEndClientName = tcEndClientName;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avbk = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avbl);
        }

        public void getCourierRegisterAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter, object userState = null) {
            fwj causesCloneOnMember = new fwj();

            causesCloneOnMember.tnAngleSelection = tnAngleSelection;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tnEntireClient = tnEntireClient;
            causesCloneOnMember.tcClientFilter = tcClientFilter;
            causesCloneOnMember.tnEntireBranch = tnEntireBranch;
            causesCloneOnMember.tcBranchFilter = tcBranchFilter;
            causesCloneOnMember.tnEntireRegion = tnEntireRegion;
            causesCloneOnMember.tcRegionFilter = tcRegionFilter;
            causesCloneOnMember.tnEntireZone = tnEntireZone;
            causesCloneOnMember.tcZoneFilter = tcZoneFilter;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avbo = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avbp);
        }

        public void getDosCourierRegisterAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntireClient, string tcClientFilter, int tnEntireBranch, string tcBranchFilter, int tnEntireRegion, string tcRegionFilter, int tnEntireZone, string tcZoneFilter, string tcfilename, int tncopies, int tnFileType, string tcOptionType, object userState = null) {
            fwl causesCloneOnMember = new fwl();

            causesCloneOnMember.tnAngleSelection = tnAngleSelection;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tnEntireClient = tnEntireClient;
            causesCloneOnMember.tcClientFilter = tcClientFilter;
            causesCloneOnMember.tnEntireBranch = tnEntireBranch;
            causesCloneOnMember.tcBranchFilter = tcBranchFilter;
            causesCloneOnMember.tnEntireRegion = tnEntireRegion;
            causesCloneOnMember.tcRegionFilter = tcRegionFilter;
            causesCloneOnMember.tnEntireZone = tnEntireZone;
            causesCloneOnMember.tcZoneFilter = tcZoneFilter;
            causesCloneOnMember.tcfilename = tcfilename;
            causesCloneOnMember.tncopies = tncopies;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.tcOptionType = tcOptionType;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avbs = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avbt);
        }

        public void getDosUpFrontMarginAsync(int tnAngleSelection, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnStockTimes, string tcExchangeFilter, string tcClientFilter, string tcStartClientCode, string tcEndClientCode, string tcStartClientName, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, string tcOptionType, object userState = null) {
            fwn causesCloneOnMember = new fwn();

            causesCloneOnMember.tnAngleSelection = tnAngleSelection;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tnStockTimes = tnStockTimes;
            causesCloneOnMember.tcExchangeFilter = tcExchangeFilter;
            causesCloneOnMember.tcClientFilter = tcClientFilter;
            causesCloneOnMember.tcStartClientCode = tcStartClientCode;
            causesCloneOnMember.tcEndClientCode = tcEndClientCode;
            causesCloneOnMember.tcStartClientName = tcStartClientName;
            causesCloneOnMember.tcEndClientName = tcEndClientName;
            causesCloneOnMember.tcfilename = tcfilename;
            causesCloneOnMember.tncopies = tncopies;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.tcOptionType = tcOptionType;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avbw = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avbx);
        }

        public void getVoucherdetailsAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName, string PreFinancialYear, object userState = null) {
            fwp causesCloneOnMember = new fwp();

            causesCloneOnMember.tnAngleselection = tnAngleselection;
            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcSubstring = tcSubstring;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tnEntirevoucher = tnEntirevoucher;
            causesCloneOnMember.tcStartvoucherno = tcStartvoucherno;
            causesCloneOnMember.tcEndvoucherno = tcEndvoucherno;
            causesCloneOnMember.tcClientfilter = tcClientfilter;
            causesCloneOnMember.tcStartclientcode = tcStartclientcode;
            causesCloneOnMember.tcEndclientcode = tcEndclientcode;
            causesCloneOnMember.tcStartclientname = tcStartclientname;
            causesCloneOnMember.tcEndClientName = tcEndClientName;
            causesCloneOnMember.PreFinancialYear = PreFinancialYear;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avca = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avcb);
        }

        public void getHighLowChequeDtlsAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnAngleselection, string tcMainString, string tcSubString, int tnEntireVouchernos, string tcStartVouchernumber, string tcEndvouchernumber, object userState = null) {
            fwr causesCloneOnMember = new fwr();

            causesCloneOnMember.tcCashbankcode = tcCashbankcode;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tnAngleselection = tnAngleselection;
            causesCloneOnMember.tcMainString = tcMainString;
            causesCloneOnMember.tcSubString = tcSubString;
            causesCloneOnMember.tnEntireVouchernos = tnEntireVouchernos;
            causesCloneOnMember.tcStartVouchernumber = tcStartVouchernumber;
            causesCloneOnMember.tcEndvouchernumber = tcEndvouchernumber;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avce = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avcf);
        }

        public void getDosJournalVoucherDetailsAsync(int tnAngleselection, string tcMainstring, string tcSubstring, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnEntirevoucher, string tcStartvoucherno, string tcEndvoucherno, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndClientName, string tcfilename, int tncopies, int tnFileType, bool tlPageSkip, int tnPageLenth, string PreFinancialYear, object userState = null) {
            fwt causesCloneOnMember = new fwt();

            causesCloneOnMember.tnAngleselection = tnAngleselection;
            causesCloneOnMember.tcMainstring = tcMainstring;
            causesCloneOnMember.tcSubstring = tcSubstring;
            causesCloneOnMember.tdStartdate = tdStartdate;
            causesCloneOnMember.tdEnddate = tdEnddate;
            causesCloneOnMember.tnEntirevoucher = tnEntirevoucher;
            causesCloneOnMember.tcStartvoucherno = tcStartvoucherno;
            causesCloneOnMember.tcEndvoucherno = tcEndvoucherno;
            causesCloneOnMember.tcClientfilter = tcClientfilter;
            causesCloneOnMember.tcStartclientcode = tcStartclientcode;
            causesCloneOnMember.tcEndclientcode = tcEndclientcode;
            causesCloneOnMember.tcStartclientname = tcStartclientname;
            causesCloneOnMember.tcEndClientName = tcEndClientName;
            causesCloneOnMember.tcfilename = tcfilename;
            causesCloneOnMember.tncopies = tncopies;
            causesCloneOnMember.tnFileType = tnFileType;
            causesCloneOnMember.tlPageSkip = tlPageSkip;
            causesCloneOnMember.tnPageLenth = tnPageLenth;
            causesCloneOnMember.PreFinancialYear = PreFinancialYear;
            causesCloneOnMember.userState = userState;
            causesCloneOnMember.avci = this;
            System.Threading.Tasks.Task.Factory.StartNew(causesCloneOnMember.avcj);
        }










    }
}
