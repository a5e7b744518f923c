/*
 * Client-side proxy methods for the system support WCF service, mostly for imports, exports and
 * settings. Nearly every method forwards its arguments, unchanged and in the same order, to
 * base.Channel, the channel that ClientBase opens for the SystemSupportService contract, and
 * returns what the service sends back. Most results are Model.clsZipFile, and out parameters are
 * filled from the same reply. The completion events are subscribed to from outside. The one
 * asynchronous wrapper shown, ServiceGetdatEdelwiseAsync, makes its call on a worker task through
 * a separate client and then raises its event on the WPF dispatcher thread.
 */
#pragma warning disable 1591

namespace FenraTo.SystemSupportProxy {
    using System;
    
    
    public partial class SystemSupportServiceClient : global::System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        
        /// <summary>
        /// Completion events, one per asynchronous operation, each carrying its own typed event
        /// args. Within the code shown, only ServiceGetdatEdelwiseCompleted is raised, by
        /// ServiceGetdatEdelwiseAsync below.
        /// </summary>
        public event System.EventHandler<getFirmLvlSecDetailsCompletedEventArgs> getFirmLvlSecDetailsCompleted;
        

		public event System.EventHandler<getFirmrightsCompletedEventArgs> getFirmrightsCompleted;
		
		public event System.EventHandler<FirmLvlSecuritySaveCompletedEventArgs> FirmLvlSecuritySaveCompleted;
		
		public event System.EventHandler<GetDBAUsersCompletedEventArgs> GetDBAUsersCompleted;
		
		public event System.EventHandler<GetDBAUserDetailsCompletedEventArgs> GetDBAUserDetailsCompleted;
		
		public event System.EventHandler<GetIeuserCompletedEventArgs> GetIeuserCompleted;
		
		public event System.EventHandler<GetIeBrokCompletedEventArgs> GetIeBrokCompleted;
		
		public event System.EventHandler<GetBrokMastCompletedEventArgs> GetBrokMastCompleted;
		
		public event System.EventHandler<GetMachconfigureDetailsCompletedEventArgs> GetMachconfigureDetailsCompleted;
		
		public event System.EventHandler<UpdateUserBranchMasterCompletedEventArgs> UpdateUserBranchMasterCompleted;
		
		public event System.EventHandler<UpdateIeuserMasterCompletedEventArgs> UpdateIeuserMasterCompleted;
		
		public event System.EventHandler<UpdateIeSubBranchMasterCompletedEventArgs> UpdateIeSubBranchMasterCompleted;
		
		public event System.EventHandler<GetMasterDetailsCompletedEventArgs> GetMasterDetailsCompleted;
		

		/// <summary>
		/// Synchronous call through the shared channel: it blocks the caller until the service
		/// replies. A communication failure or service fault is thrown to the caller, as ClientBase
		/// channels do, and is not caught here.
		/// </summary>
		public Model.clsZipFile getImportExchangeTransdate(System.DateTime tdTransactiondate, string OptionName) {
            return base.Channel.getImportExchangeTransdate(tdTransactiondate, OptionName);
		}
		
		public Model.clsZipFile ImportExchange(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName) {
            return base.Channel.ImportExchange(lstExch, OptionName);
		}
		
		/// <summary>
		/// The out list is assigned from the service reply together with the return value. If the
		/// call throws, the caller gets no usable list.
		/// </summary>
		public Model.clsZipFile getCloseOutTranDate(out System.Collections.Generic.List<Model.ModSettleExchMast> _clientList, System.DateTime tdTransactiondate, string OptionName) {
            return base.Channel.getCloseOutTranDate(out _clientList, tdTransactiondate, OptionName);
		}
		
		public System.Collections.Generic.List<Model.clsZipFile> focloseout(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listFoclose, System.DateTime Dtransaction) {
            return base.Channel.focloseout(_listFoclose, Dtransaction);
		}
		
		public Model.clsZipFile GetMasterFileTransmissionUpdate(Model.MasterFileTransmissionPara vMasterFileTransmissionPara) {
            return base.Channel.GetMasterFileTransmissionUpdate(vMasterFileTransmissionPara);
		}

		public Model.clsZipFile GetOperatorWiseProfileSettings() {
            return base.Channel.GetOperatorWiseProfileSettings();
		}

        /// <summary>
        /// Returns the service's string reply as it stands; this method does not parse or check it.
        /// </summary>
        public string SaveOperatorWiseProfileSetting(Model.ModOperatorWiseProfileSetting param)
        {
            return base.Channel.SaveOperatorWiseProfileSetting(param);
        }

        public Model.clsZipFile getProCliDtls(string tcMainstring) {
			return base.Channel.getProCliDtls(tcMainstring);
		}

        /// <summary>
        /// Blocking form of the call that ServiceGetdatEdelwiseAsync below makes on a worker task.
        /// </summary>
        public string ServiceGetdatEdelwise(System.DateTime startdate, System.DateTime enddate, string option)
        {
            return base.Channel.ServiceGetdatEdelwise(startdate, enddate, option);
        }

        public event System.EventHandler<ServiceGetdatEdelwiseCompletedEventArgs> ServiceGetdatEdelwiseCompleted;

        /// <summary>
        /// Returns at once without waiting for the service. The result or error arrives later
        /// through ServiceGetdatEdelwiseCompleted. userState defaults to null and is handed back
        /// unchanged in the event args, so a caller can match each reply to the request that made
        /// it.
        /// </summary>
        public void ServiceGetdatEdelwiseAsync(System.DateTime startdate, System.DateTime enddate, string option, object userState = null) {
            // StartNew runs the delegate on a thread-pool thread, so the blocking service call
            // does not freeze the UI thread that usually calls this method.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                System.Exception _Exception = null;
                string mResult = null;
                try {
                    // Makes a new client from ServiceFactory instead of using this instance's
                    // channel. The worker task therefore never shares this proxy's channel with
                    // synchronous calls that may be running on other threads.
                    SystemSupportServiceClient client = ServiceFactory.CreateSystemSupportClient();
                    mResult = client.ServiceGetdatEdelwise(startdate, enddate, option);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // BeginInvoke moves the event onto the WPF UI thread so handlers can update
                // controls directly. This needs a running WPF application, because
                // System.Windows.Application.Current must not be null.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // With no subscribers, the result and any error are dropped without notice.
                    if (this.ServiceGetdatEdelwiseCompleted != null) {
                        // The result goes in a one-item object array, and the cancelled flag is
                        // always false. After a failure, mResult is still null and the stored
                        // exception is the error.
                        this.ServiceGetdatEdelwiseCompleted(this, new ServiceGetdatEdelwiseCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public Model.clsZipFile getExchangeBooktypeDetail() {
            return base.Channel.getExchangeBooktypeDetail();
        }

		/// <summary>
		/// Seven arguments passed by position. Three are strings and two are ints, so swapping two
		/// of the same type still compiles and sends the wrong values.
		/// </summary>
		public Model.clsZipFile getMutualTrades(string tcFirmnumber, System.Collections.Generic.List<Model.getSettlementMaster> _objSelectionDetail, System.DateTime ldTransactiondate, string tcImportFile, string tcRedmptionFile, int lnProvisiontrade, int lnallotmenttrade) {
			return base.Channel.getMutualTrades(tcFirmnumber, _objSelectionDetail, ldTransactiondate, tcImportFile, tcRedmptionFile, lnProvisiontrade, lnallotmenttrade);
		}

		/// <summary>
		/// The byte array is sent as it is; this proxy neither encodes nor checks it.
		/// </summary>
		public Model.clsZipFile getRecReqMIS(byte[] _RecMIS) {
			return base.Channel.getRecReqMIS(_RecMIS);
		}

		public Model.clsZipFile ImportIlliquid(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName, System.DateTime dtTransaction) {
			return base.Channel.ImportIlliquid(lstExch, OptionName, dtTransaction);
		}

		public Model.clsZipFile ImportBenTransction(System.DateTime tdTransDate, System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch) {
			return base.Channel.ImportBenTransction(tdTransDate, lstExch);
		}

		public Model.clsZipFile GetExchDet(string OptionName) {
            return base.Channel.GetExchDet(OptionName);
		}

		public Model.clsZipFile ImportNavDetails(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, string OptionName) {
            return base.Channel.ImportNavDetails(lstExch, OptionName);
		}

		public Model.clsZipFile ImportExposureMargin(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, System.DateTime tdTransactiondate, string OptionName) {
            return base.Channel.ImportExposureMargin(lstExch, tdTransactiondate, OptionName);
		}

		/// <summary>
		/// Ten arguments passed by position, eight of them strings. Their order must match the
		/// service contract exactly, because a swap between strings is not caught at compile time.
		/// </summary>
		public string prodCodeUpdate(string lcExch, string lcGroupCode, string lcVallan, string lcOperation, string lcNewFile, int lnFileType, string OptionName, string lcmainfilename, string lcGroupName, System.DateTime tdTranDate) {
			return base.Channel.prodCodeUpdate(lcExch, lcGroupCode, lcVallan, lcOperation, lcNewFile, lnFileType, OptionName, lcmainfilename, lcGroupName, tdTranDate);
		}

        /// <summary>
        /// Vallan, nMethodType and UseIntCode are plain ints whose meaning is settled by the
        /// service, not by this proxy.
        /// </summary>
        public string BFTrans(string Exch, string GroupCode, int Vallan, double PrevSett, int nMethodType, int UseIntCode)
        {
            return base.Channel.BFTrans(Exch, GroupCode, Vallan, PrevSett, nMethodType, UseIntCode);
        }

        public string getDematBal(string Exch, string grCode, System.DateTime startDate, int UseIntCode)
        {
            return base.Channel.getDematBal(Exch, grCode, startDate, UseIntCode);
        }

        public string getFinBal(string AccCode, System.DateTime startDate, int UseIntCode)
        {
            return base.Channel.getFinBal(AccCode, startDate, UseIntCode);
        }

        public string UnRecoEntries(string VoucherSer)
        {
            return base.Channel.UnRecoEntries(VoucherSer);
        }
        
		public Model.clsZipFile getProdDesc() {
            return base.Channel.getProdDesc();
		}

		/// <summary>
		/// RoleButton comes back as an out list alongside the zip result. Both come from one
		/// service reply.
		/// </summary>
		public Model.clsZipFile getScriptCode(string tcOptionType, System.DateTime tdtransdate, out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getScriptCode(tcOptionType, tdtransdate, out RoleButton);
		}

        /// <summary>
        /// Nine positional arguments in a mix of strings, ints and a date, all forwarded without
        /// change.
        /// </summary>
        public string SEBIMTFPos(string Exch, string GrCode, string grName, int Settlement, System.DateTime SaudaDate, string FileName, int prodCode, string ScriptCode, string tcOperation)
        {
            return base.Channel.SEBIMTFPos(Exch, GrCode, grName, Settlement, SaudaDate, FileName, prodCode, ScriptCode, tcOperation);
        }

		public Model.clsZipFile getMarginDetails(string FileName, string tcBooktype) {
            return base.Channel.getMarginDetails(FileName, tcBooktype);
		}

        public string CollateralDet()
        {
            return base.Channel.CollateralDet();
        }

		public Model.clsZipFile getExchMaster() {
			return base.Channel.getExchMaster();
		}

		/// <summary>
		/// cMemberCode and datPath are out strings assigned from the reply. The service decides
		/// their content.
		/// </summary>
		public Model.clsZipFile getClientFund(out string cMemberCode, out string datPath, string tcExch, System.DateTime dtStartDate, System.DateTime dtEndDate, int tnFileGen, string tcFileName, int tnIgnoreFO, int tnLedgerBal) {
			return base.Channel.getClientFund(out cMemberCode, out datPath, tcExch, dtStartDate, dtEndDate, tnFileGen, tcFileName, tnIgnoreFO, tnLedgerBal);
		}

		/// <summary>
		/// Both lists are forwarded as they are; this proxy does not compare their lengths.
		/// </summary>
		public string CreateDAT(System.Collections.Generic.List<string> lstFileName, System.Collections.Generic.List<string> lstFileData) {
			return base.Channel.CreateDAT(lstFileName, lstFileData);
		}

        public string CreateZip(System.Collections.Generic.List<string> arr)
        {
            return base.Channel.CreateZip(arr);
        }

        public Model.clsZipFile getExchForActInAct() {
			return base.Channel.getExchForActInAct();
		}

		public Model.clsZipFile getActInactClient() {
            return base.Channel.getActInactClient();
		}

		public string CreateZipForActInact(System.Collections.Generic.List<string> lstFileName) {
			return base.Channel.CreateZipForActInact(lstFileName);
		}

		/// <summary>
		/// Fifteen parameters, with lcOutFile as the only out value. Several int and bool flags sit
		/// next to each other, so their positions must match the contract exactly.
		/// </summary>
		public Model.clsZipFile CreateKraUccfile(out System.Collections.Generic.List<string> lcOutFile, System.Collections.Generic.List<Model.GetFirmMaster> lstFirm, string tcxmlfilename, string tcExportType, int tnClientSelection, int tnOnlyUnexported, int tnEntireBranch, string tcBranchcode, string tcStartClient, string tcEndClient, int tnIgnoreInactivecl, int tnonlyModified, bool tlKra, bool tlFatca, string tcClientCategory) {
            return base.Channel.CreateKraUccfile(out lcOutFile, lstFirm, tcxmlfilename, tcExportType, tnClientSelection, tnOnlyUnexported, tnEntireBranch, tcBranchcode, tcStartClient, tcEndClient, tnIgnoreInactivecl, tnonlyModified, tlKra, tlFatca, tcClientCategory);
		}

		/// <summary>
		/// Returns one zip result and fills three more through out parameters: vFileDetail,
		/// GstIntDet and JvImport. All four come from a single reply. The many positional string
		/// and int arguments must keep their contract order, since a swap within the same type
		/// compiles without error.
		/// </summary>
		public Model.clsZipFile InterestCalc(out Model.clsZipFile vFileDetail, out Model.clsZipFile GstIntDet, out Model.clsZipFile JvImport, System.DateTime dtJournal, System.DateTime dtStartDate, System.DateTime dtEndDate, double lnInterestAmt, string lcSeriesCode, string lcAccountCode, int lnEntireBranch, string lcBranchCode, int lnSetOffExch, string lcExchCode, int lnExcludeDerivative, int lnEntireFirm, string lcFirmNum, int lnSetOffCashAcc, int lnEntireProduct, int lnProductCode, int lnCreditInterest, string lcNarr1, string lcNarr2, string lcNarr3, string lcNarr4, int lnIgnoreFamily, int lnFileGen, int lnProductInterest, string lcProductString, string lnInterestFreq, int lnIgnoreInactive, int lnclearbalance, int lnIgnoreMutualfund, string tcBlockomgeo, string tccgstaccount, string tcsgstaccount, string tcigstaccount, string tcugstaccount, int tnapplygst, string tcProductcode, string tcClientFilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, string tcServicestate, string tcIncomeIntoffsetaccount, int tnreceiptonrealized, int tnMarkettype, int tnUsePaymentstop) {
			return base.Channel.InterestCalc(out vFileDetail, out GstIntDet, out JvImport, dtJournal, dtStartDate, dtEndDate, lnInterestAmt, lcSeriesCode, lcAccountCode, lnEntireBranch, lcBranchCode, lnSetOffExch, lcExchCode, lnExcludeDerivative, lnEntireFirm, lcFirmNum, lnSetOffCashAcc, lnEntireProduct, lnProductCode, lnCreditInterest, lcNarr1, lcNarr2, lcNarr3, lcNarr4, lnIgnoreFamily, lnFileGen, lnProductInterest, lcProductString, lnInterestFreq, lnIgnoreInactive, lnclearbalance, lnIgnoreMutualfund, tcBlockomgeo, tccgstaccount, tcsgstaccount, tcigstaccount, tcugstaccount, tnapplygst, tcProductcode, tcClientFilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname, tcServicestate, tcIncomeIntoffsetaccount, tnreceiptonrealized, tnMarkettype, tnUsePaymentstop);
		}

		/// <summary>
		/// The out RoleButton list is filled from the same reply as the returned zip file.
		/// </summary>
		public Model.clsZipFile getDetails(out System.Collections.Generic.List<string> RoleButton) {
            return base.Channel.getDetails(out RoleButton);
		}

		public Model.clsZipFile getIntCalcFirm() {
			return base.Channel.getIntCalcFirm();
		}

		public Model.clsZipFile getIntCalcBranch() {
            return base.Channel.getIntCalcBranch();
		}

		public Model.clsZipFile getIntCalcProduct() {
			return base.Channel.getIntCalcProduct();
		}

		public Model.clsZipFile getClientList() {
            return base.Channel.getClientList();
		}

		/// <summary>
		/// Looks up a name for one client code with a single blocking round trip to the service.
		/// </summary>
		public string getClientName(string lcClientCode) {
            return base.Channel.getClientName(lcClientCode);
		}

		public Model.clsZipFile getAdhocDetails(string OptionName, System.DateTime tdDate) {
            return base.Channel.getAdhocDetails(OptionName, tdDate);
		}

		/// <summary>
		/// Forwards the bool flag together with the file-name strings exactly as given.
		/// </summary>
		public string ImportAdhocFile(string tcFileName, string OptionName, string lcmainfilename, bool lbStockhold) {
            return base.Channel.ImportAdhocFile(tcFileName, OptionName, lcmainfilename, lbStockhold);
		}

		/// <summary>
		/// Returns a list of zip results, with WarningMsg as an out string. The warning text comes
		/// from the service reply, not from this proxy.
		/// </summary>
		public System.Collections.Generic.List<Model.clsZipFile> getExpoDemattrans(out string WarningMsg, System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem) {
            return base.Channel.getExpoDemattrans(out WarningMsg, _listExpoDem);
		}

        /// <summary>
        /// Sends the message string and returns the service's reply string.
        /// </summary>
        public string GetChatMessage(string tcMessage)
        {
            return base.Channel.GetChatMessage(tcMessage);
        }
        
		public Model.clsZipFile getMasterLabelidentifier() {
			return base.Channel.getMasterLabelidentifier();
		}

		/// <summary>
		/// Seven bool flags passed by position after the settings list. Because they share one
		/// type, a change in their order would not show up at compile time.
		/// </summary>
		public Model.clsZipFile getCheckSettingOptions(System.Collections.Generic.List<Model.modCheckSettingOption> settingoptions, bool FtpPath, bool Email, bool SeverMapPath, bool WCFDuplexService, bool WCFService, bool AppDependencies, bool PortNo) {
            return base.Channel.getCheckSettingOptions(settingoptions, FtpPath, Email, SeverMapPath, WCFDuplexService, WCFService, AppDependencies, PortNo);
		}

        /// <summary>
        /// Same shape as getExpoDemattrans, with an added OptionName argument, and WarningMsg again
        /// assigned from the reply.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> getPledgeSetup(out string WarningMsg, System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, string OptionName)
        {
            return base.Channel.getPledgeSetup(out WarningMsg, _listExpoDem, OptionName);
        }

        /// <summary>
        /// nSoftwareType and cKey are forwarded unchanged; the service decides which configuration
        /// entries to return.
        /// </summary>
        public Model.clsZipFile GetAppWebConfig(int nSoftwareType, string cKey)
        {
            return base.Channel.GetAppWebConfig(nSoftwareType, cKey);
        }

        /// <summary>
        /// Sends the whole list of configuration rows in one call and returns the service's zip
        /// result.
        /// </summary>
        public Model.clsZipFile SetAppWebConfig(System.Collections.Generic.List<Model.SystemSupport.modAppWebConfig> UpdateDataSource)
        {
            return base.Channel.SetAppWebConfig(UpdateDataSource);
        }
	}
}

#pragma warning restore 1591
