namespace FenraTo.MainReportProxy
{
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.ServiceModel;
    using Model;


    [DebuggerStepThroughAttribute()]
    [GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        public event System.EventHandler<UpdateProcessCashbankLogCompletedEventArgs> UpdateProcessCashbankLogCompleted;

        public event System.EventHandler<getCashBankLOGReportCompletedEventArgs> getCashBankLOGReportCompleted;

        public event System.EventHandler<getJournalRegisterCompletedEventArgs> getJournalRegisterCompleted;

        public event System.EventHandler<getJVSeriesCompletedEventArgs> getJVSeriesCompleted;

        public event System.EventHandler<getJournalvoucherRefreshCompletedEventArgs> getJournalvoucherRefreshCompleted;

        public event System.EventHandler<getDosReportJournalvoucherCompletedEventArgs> getDosReportJournalvoucherCompleted;

        public event System.EventHandler<getCashBankChkrMakerDeatilsCompletedEventArgs> getCashBankChkrMakerDeatilsCompleted;

        public event System.EventHandler<getCashbankcheckermakerRefreshCompletedEventArgs> getCashbankcheckermakerRefreshCompleted;

        public event System.EventHandler<getDosCashbankcheckermakerCompletedEventArgs> getDosCashbankcheckermakerCompleted;

        public event System.EventHandler<ImportDPCDetailsCompletedEventArgs> ImportDPCDetailsCompleted;

        public event System.EventHandler<ClientWiseDPCDetailsCompletedEventArgs> ClientWiseDPCDetailsCompleted;

        public event System.EventHandler<getClientListCompletedEventArgs> getClientListCompleted;

        public event System.EventHandler<JvParamListCompletedEventArgs> JvParamListCompleted;

        public event System.EventHandler<getNCDClientBenCompletedEventArgs> getNCDClientBenCompleted;

        public event System.EventHandler<ImportMarginStatementCompletedEventArgs> ImportMarginStatementCompleted;

        public event System.EventHandler<getNotionalProfitLossSummaryCompletedEventArgs> getNotionalProfitLossSummaryCompleted;

        public void UpdateProcessCashbankLogAsync(List<GetCashBankDetail> selectItem, int BancrecoYN, int nchkEntNarr, string loNarration1, string loNarration2, string loNarration3, string loNarration4, string NPRODUCTCODE, List<getSeriesmaster> PickupSearies, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                string mResult = null;
                string LcFileNamePath = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllCashBankLOGreg(this.CurrentUserObj).UpdateProcessCashbankLog(selectItem, BancrecoYN, nchkEntNarr, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, PickupSearies, ref LcFileNamePath);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.UpdateProcessCashbankLog(out LcFileNamePath, selectItem, BancrecoYN, nchkEntNarr, loNarration1, loNarration2, loNarration3, loNarration4, NPRODUCTCODE, PickupSearies);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.UpdateProcessCashbankLogCompleted != null))
                    {
                        this.UpdateProcessCashbankLogCompleted(this, new UpdateProcessCashbankLogCompletedEventArgs(new object[] {
                                mResult,
                                LcFileNamePath}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getCashBankLOGReportAsync(string tcCashbankcode, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllCashBankLOGreg(this.CurrentUserObj).getCashBankLOGReport(tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear, ref p_OutputType);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashBankLOGReport(out p_OutputType, tcCashbankcode, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getCashBankLOGReportCompleted != null))
                    {
                        this.getCashBankLOGReportCompleted(this, new getCashBankLOGReportCompletedEventArgs(new object[] {
                                mResult,
                                p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getJournalRegisterAsync(string tcOptionType, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllJournalRegister(this.CurrentUserObj).getJournalRegister(tcOptionType, ref this.RoleButtonArrey);
                        this.RoleButton = new System.Collections.Generic.List<string>(this.RoleButtonArrey ?? System.Linq.Enumerable.Empty<string>());
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getJournalRegister(tcOptionType, out this.RoleButton);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getJournalRegisterCompleted != null))
                    {
                        this.getJournalRegisterCompleted(this, new getJournalRegisterCompletedEventArgs(new object[] {
                                mResult,
                                this.RoleButton}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getJVSeriesAsync(string tcMainstring, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllJournalRegister(this.CurrentUserObj).getJVSeries(tcMainstring);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getJVSeries(tcMainstring);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getJVSeriesCompleted != null))
                    {
                        this.getJVSeriesCompleted(this, new getJVSeriesCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getJournalvoucherRefreshAsync(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, string PreFinancialYear, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllJournalRegister(this.CurrentUserObj).getJournalvoucherRefresh(tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, PreFinancialYear);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getJournalvoucherRefresh(tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, PreFinancialYear);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getJournalvoucherRefreshCompleted != null))
                    {
                        this.getJournalvoucherRefreshCompleted(this, new getJournalvoucherRefreshCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getDosReportJournalvoucherAsync(string tcSubstring, int tnIgnorestartdate, int tnIgnorefirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangefilter, int tnParticularbranch, string tcBranchfilter, int tnSpecialjv, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcFirmfilter, int tncopgReportoutput, int tnFileType, int tncopies, string tcFirmname, string tcfilename, string PreFinancialYear, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllJournalRegister(this.CurrentUserObj).getDosReportJournalvoucher(tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear, ref p_OutputType);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getDosReportJournalvoucher(out p_OutputType, tcSubstring, tnIgnorestartdate, tnIgnorefirmnumber, tdStartdate, tdEnddate, tnParticularexchange, tcExchangefilter, tnParticularbranch, tcBranchfilter, tnSpecialjv, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tcFirmfilter, tncopgReportoutput, tnFileType, tncopies, tcFirmname, tcfilename, PreFinancialYear);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getDosReportJournalvoucherCompleted != null))
                    {
                        this.getDosReportJournalvoucherCompleted(this, new getDosReportJournalvoucherCompletedEventArgs(new object[] {
                                mResult,
                                p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getCashBankChkrMakerDeatilsAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllCashBankChkrMaker(this.CurrentUserObj).getCashBankChkrMakerDeatils();
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashBankChkrMakerDeatils();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getCashBankChkrMakerDeatilsCompleted != null))
                    {
                        this.getCashBankChkrMakerDeatilsCompleted(this, new getCashBankChkrMakerDeatilsCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getCashbankcheckermakerRefreshAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string PreFinancialYear, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllCashBankChkrMaker(this.CurrentUserObj).getCashbankcheckermakerRefresh(tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, PreFinancialYear);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getCashbankcheckermakerRefresh(tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, PreFinancialYear);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getCashbankcheckermakerRefreshCompleted != null))
                    {
                        this.getCashbankcheckermakerRefreshCompleted(this, new getCashbankcheckermakerRefreshCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getDosCashbankcheckermakerAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnParticularexchange, string tcExchangecode, int tnEntirebranch, string tcBranchcode, int tnProductcode, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnFileType, int tncopies, string tcfilename, string tcVouchertyp, string PreFinancialYear, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string p_OutputType = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllCashBankChkrMaker(this.CurrentUserObj).getDosCashbankcheckermaker(tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnFileType, tncopies, tcfilename, tcVouchertyp, PreFinancialYear, ref p_OutputType);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getDosCashbankcheckermaker(out p_OutputType, tdStartdate, tdEnddate, tnParticularexchange, tcExchangecode, tnEntirebranch, tcBranchcode, tnProductcode, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnFileType, tncopies, tcfilename, tcVouchertyp, PreFinancialYear);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getDosCashbankcheckermakerCompleted != null))
                    {
                        this.getDosCashbankcheckermakerCompleted(this, new getDosCashbankcheckermakerCompletedEventArgs(new object[] {
                                mResult,
                                p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void ImportDPCDetailsAsync(string tcFilename, string tcOptionName, string tcExch, System.DateTime tdDateTime, string tcMainFileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                string mResult = null;
                Model.clsZipFile BadFile = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllImportDPCDetails(this.CurrentUserObj).GetImportDPCDetails(tcFilename, tcOptionName, tcExch, tdDateTime, ref BadFile, tcMainFileName);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.ImportDPCDetails(out BadFile, tcFilename, tcOptionName, tcExch, tdDateTime, tcMainFileName);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ImportDPCDetailsCompleted != null))
                    {
                        this.ImportDPCDetailsCompleted(this, new ImportDPCDetailsCompletedEventArgs(new object[] {
                                mResult,
                                BadFile}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void ClientWiseDPCDetailsAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnDatasessionid, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, int tnChargeabove, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string cFileName = string.Empty;
                string CsvFileName = string.Empty;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllClientWiseDPCSummary(this.CurrentUserObj).ClientDPCSummary(tdStartdate, tdEnddate, tnDatasessionid, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, ref cFileName, ref CsvFileName);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.ClientWiseDPCDetails(out cFileName, out CsvFileName, tdStartdate, tdEnddate, tnDatasessionid, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ClientWiseDPCDetailsCompleted != null))
                    {
                        this.ClientWiseDPCDetailsCompleted(this, new ClientWiseDPCDetailsCompletedEventArgs(new object[] {
                                mResult,
                                cFileName,
                                CsvFileName}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getClientListAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllClientWiseDPCSummary(this.CurrentUserObj).getClientList();
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getClientList();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getClientListCompleted != null))
                    {
                        this.getClientListCompleted(this, new getClientListCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void JvParamListAsync(Model.JvImportparam vJvImportparam, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                string mResult = null;
                Model.clsZipFile SaveFile = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllClientWiseDPCSummary(this.CurrentUserObj).ImportJvProcess(vJvImportparam, ref SaveFile);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.JvParamList(out SaveFile, vJvImportparam);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.JvParamListCompleted != null))
                    {
                        this.JvParamListCompleted(this, new JvParamListCompletedEventArgs(new object[] {
                                mResult,
                                SaveFile}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getNCDClientBenAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.BLLNCDClientBen(this.CurrentUserObj).getNCDClientBen();
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getNCDClientBen();
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getNCDClientBenCompleted != null))
                    {
                        this.getNCDClientBenCompleted(this, new getNCDClientBenCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void ImportMarginStatementAsync(string tcFilename, string tcOptionName, System.DateTime tdTransactionDate, System.Collections.Generic.List<Model.GetMarRiskMonitor> lstMarginOption, string tdBenDPID, string strSegment, string strExchange, int iIsMutual, string lcmainfilename, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                string mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllImportMarginStatement(this.CurrentUserObj).GetImportMarginStatement(tcFilename, tcOptionName, tdTransactionDate, lstMarginOption, tdBenDPID, strSegment, strExchange, iIsMutual, lcmainfilename);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.ImportMarginStatement(tcFilename, tcOptionName, tdTransactionDate, lstMarginOption, tdBenDPID, strSegment, strExchange, iIsMutual, lcmainfilename);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.ImportMarginStatementCompleted != null))
                    {
                        this.ImportMarginStatementCompleted(this, new ImportMarginStatementCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getNotionalProfitLossSummaryAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    if (this.TwoTier)
                    {
                        mResult = new BLL.bllNotionalProfitLossSummary(this.CurrentUserObj).getNotionalProfitLossSummary(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter);
                    }
                    else
                    {
                        MainReportsServiceClient client = ServiceFactory.CreateMainReportsClient();
                        mResult = client.getNotionalProfitLossSummary(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getNotionalProfitLossSummaryCompleted != null))
                    {
                        this.getNotionalProfitLossSummaryCompleted(this, new getNotionalProfitLossSummaryCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
