namespace FenraTo.MasterProxy {

	public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
    /// <summary>
    /// Starts the call on a thread-pool task and returns at once. The Task from StartNew is not
    /// kept, so the caller cannot wait for completion, read a result or see a failure. userState is
    /// accepted but never passed into the call.
    /// </summary>
    public void getAMLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					// base.Channel is read inside the task, not on the calling thread. Every
					// method here does the same, so overlapping calls share the client's one
					// channel.
					base.Channel.getAMLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					// The rethrow only ends up on the discarded Task. Under .NET 4.5 defaults an
					// unobserved task exception does not end the process, so a failed call is
					// silent to the caller.
					throw e;
				} });
		}
    public void GetAMLProfileCodeeOprAsync(LD.Model.GetAMLProfileCode vAMLParam, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetAMLProfileCodeeOpr(vAMLParam, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// A null RecordNum reaches the service as null. What AllRecords changes about that is decided
    /// on the service side.
    /// </summary>
    public void GetHolidayAsync(System.Nullable<int> RecordNum, bool AllRecords, string cALLEDfOR, string OptionName, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					// The fire-and-forget rule at the top of the file applies here: nothing the
					// service returns reaches the caller.
					base.Channel.GetHoliday(RecordNum, AllRecords, cALLEDfOR, OptionName);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// The HoliDate value, including its time part and Kind, goes to the service exactly as the
    /// caller built it.
    /// </summary>
    public void SetHolidayAsync(System.DateTime HoliDate, string HoliDesc, string HoliMarket, string UserAction, string OptionName, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.SetHoliday(HoliDate, HoliDesc, HoliMarket, UserAction, OptionName);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// This is the report-file request. The file name, copy count and action are forwarded
    /// unchanged, and because no result comes back, the caller cannot tell whether a file was
    /// produced.
    /// </summary>
    public void getHolidayDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getHolidayDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void CtclTermMappingUpdateAsync(string tcOptionType, string tcExchange, string tcTerminal, string tcTerminalID, string tcDealercode, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.CtclTermMappingUpdate(tcOptionType, tcExchange, tcTerminal, tcTerminalID, tcDealercode);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// This follows the same RecordNum/AllRecords paging shape as GetHolidayAsync.
    /// </summary>
    public void getCTCLTerminalLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getCTCLTerminalLoad(RecordNum, AllRecords, tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getClientNameAsync(LD.Model.GetCtclTerminalMaster client, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getClientName(client);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetCTCLTerminalOprAsync(LD.Model.GetCtclTerminalMaster vCTCLParam, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetCTCLTerminalOpr(vCTCLParam, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getWholeCTCLTerminalAsync(string tcOptionName, string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getWholeCTCLTerminal(tcOptionName, tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// angle and str2 are forwarded untouched. Their meaning is set only by the service contract.
    /// </summary>
    public void getClientListTableCTCLAsync(int angle, string str2, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getClientListTableCTCL(angle, str2);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getCTCLDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getCTCLDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetNotesPrefixAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetNotesPrefix(RecordNum, AllRecords, tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// settlement is the only numeric key. The prefix strings pass through as given, and empty or
    /// null values are not checked here.
    /// </summary>
    public void SetNotesPrefixAsync(string exchange, string booktype, string groupcode, int settlement, string billprefix, string contprefix, string deliprefix, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.SetNotesPrefix(exchange, booktype, groupcode, settlement, billprefix, contprefix, deliprefix, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getNotesDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getNotesDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// The code pair and settlement number are sent as given, with no validation on this side.
    /// </summary>
    public void getSettlementDetailsAsync(string tcExchangecode, string tcBooktypecode, int tnSettlement, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getSettlementDetails(tcExchangecode, tcBooktypecode, tnSettlement);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetRiskProfileAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetRiskProfile(RecordNum, AllRecords, tcCalledFor);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getRiskProfileDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getRiskProfileDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// The six haircut doubles are positional. Swapping a B level with an A level compiles without
    /// error and stores the values crosswise.
    /// </summary>
    public void SetRiskProfileAsync(int RiskProfileCode, double BHairCutlevel1, double BHairCutlevel2, double BHairCutlevel3, double AHairCutlevel1, double AHairCutlevel2, double AHairCutlevel3, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.SetRiskProfile(RiskProfileCode, BHairCutlevel1, BHairCutlevel2, BHairCutlevel3, AHairCutlevel1, AHairCutlevel2, AHairCutlevel3, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetbllChqBookLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetbllChqBookLoad(RecordNum, AllRecords);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getBankNameAsync(object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getBankName();
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetChqBookDetailsAsync(LD.Model.GetChequeBookMaster param, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetChqBookDetails(param, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getWholeChequeBookAsync(string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getWholeChequeBook(tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getBankListTableSearchAsync(string str2, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getBankListTableSearch(str2);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getChequeDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getChequeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// There are no arguments, so the only visible effect is the background call itself.
    /// </summary>
    public void CheckSwBehaviourRoleAsync(object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.CheckSwBehaviourRole();
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetSotwareBehaviourAsync(System.Nullable<int> RecordNum, bool AllRecords, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetSotwareBehaviour(RecordNum, AllRecords);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// The parameter list is forwarded in exactly the same order and with the same types. Adding,
    /// removing or reordering a parameter here means changing the channel call below to match, or
    /// values land in the wrong settings. Many int flags sit next to each other, so the compiler
    /// will not catch a swap between two of them.
    /// </summary>
    public void SetSoftwareBehaviourAsync(int PanCompulsory, int ThirdPartyCheque, int CheckDuplicateReceiptCheque, int CurrencyMinimum, int DerivativesMinimum, double IncDecMarketRate, double IncDecBrokerage, double IncDecNetrate, int HtmlPassword, int TurnBrokMinimum, int UsePanAsPassword, int InstitutionRateUpdate, int DisAllowCashInstrate, int DisAllowFoInstrate, int FlashZeroBrokerage, int BseAutoCustodian, int RunTurnForInstitution, int ClientExternalInterface, int RestrictAcctAccess, int ChkMakerReceiptAtho, int ChkMakerPaymentAtho, int StateStampCharges, int GraceOnRunning, double MaxBrokAllowed, int CheckerAllowDelete, int DratLeastAvg, double ProMarkUp, int IncludeBF, int PanConfirmation, int InclGlobBrok, int FoAllowNegative, int GenerateClientCode, string FinanceDrColorIndicator, string FinanceCrColorIndicator, int PanCategoryWise, int PrintReceiptVoucher, int PrintPaymentVoucher, int PrintJournalVoucher, int ChkMakerJournalAtho, int ExchangeLogoOptional, int GenerateFamilyCode, string HostName, string LoginUser, string LoginPassword, int PortNumber, int SplitSpanMVM, int IgnorePostingOfCharges, int IgnoreFirmName, int KycNumberOfDays, int CCMCheckerMaker, int DaysBeforeValidity, int RunSepForMut, string SMTPServer, string SMTPLoginName, string SMTPLoginPassword, int SMTPPortNumber, double UnrealizedCredit, int ContractAutoSequenceNumber, int UseInLDFTPTransfer, double GlobalBenToPoolChg, double OFFMarketChg, double IntSettleChg, string PANVerifAddr, int GlobalProductCharge, int Jvsegment, int nAllowOtherIncomeinmis, string HostName1, string LoginUser1, string LoginPassword1, int PortNumber1, int nTplus2ageing, double nTdspercentage, System.DateTime dClientValidCutoffdate, int nCclposting, int nSPLCLICustodian, string Cqrcodeprovider, int nMultiDPOTP, int NMFSTTDISPLAY, int NGLOBALSUBPOSTING, int NRUNLOTFORINSTITUTION, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					// This is a positional call with the same argument order as the signature
					// above. Passwords and SMTP credentials go straight to the service as given.
					base.Channel.SetSoftwareBehaviour(PanCompulsory, ThirdPartyCheque, CheckDuplicateReceiptCheque, CurrencyMinimum, DerivativesMinimum, IncDecMarketRate, IncDecBrokerage, IncDecNetrate, HtmlPassword, TurnBrokMinimum, UsePanAsPassword, InstitutionRateUpdate, DisAllowCashInstrate, DisAllowFoInstrate, FlashZeroBrokerage, BseAutoCustodian, RunTurnForInstitution, ClientExternalInterface, RestrictAcctAccess, ChkMakerReceiptAtho, ChkMakerPaymentAtho, StateStampCharges, GraceOnRunning, MaxBrokAllowed, CheckerAllowDelete, DratLeastAvg, ProMarkUp, IncludeBF, PanConfirmation, InclGlobBrok, FoAllowNegative, GenerateClientCode, FinanceDrColorIndicator, FinanceCrColorIndicator, PanCategoryWise, PrintReceiptVoucher, PrintPaymentVoucher, PrintJournalVoucher, ChkMakerJournalAtho, ExchangeLogoOptional, GenerateFamilyCode, HostName, LoginUser, LoginPassword, PortNumber, SplitSpanMVM, IgnorePostingOfCharges, IgnoreFirmName, KycNumberOfDays, CCMCheckerMaker, DaysBeforeValidity, RunSepForMut, SMTPServer, SMTPLoginName, SMTPLoginPassword, SMTPPortNumber, UnrealizedCredit, ContractAutoSequenceNumber, UseInLDFTPTransfer, GlobalBenToPoolChg, OFFMarketChg, IntSettleChg, PANVerifAddr, GlobalProductCharge, Jvsegment, nAllowOtherIncomeinmis, HostName1, LoginUser1, LoginPassword1, PortNumber1, nTplus2ageing, nTdspercentage, dClientValidCutoffdate, nCclposting, nSPLCLICustodian, Cqrcodeprovider, nMultiDPOTP, NMFSTTDISPLAY, NGLOBALSUBPOSTING, NRUNLOTFORINSTITUTION);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getExchangeSecurityCodeAsync(object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getExchangeSecurityCode();
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// Like SetSoftwareBehaviourAsync, this forwards a long positional list. Adjacent strings and
    /// the numerator/denominator doubles swap silently if their order drifts from the channel call.
    /// </summary>
    public void SetDerivativeMarketOprAsync(string icinternalcode, string icscripname, string icscripcode, string icdemat, string icinstrutype, int inmultiplier, System.DateTime idexpirydate, int infoperiod, string iccashsearchcode, int inbaseunit, string icunitofmeasurement, string icunitoftrading, long intradeablelot, double inpricenumerator, double inpricedenominator, double inGeneralnumerator, double inGeneraldenominator, string icBloombergcode, string icCusipcode, string icSeedolcode, string icReuterscode, int inCommodityT2T, string icExcludeSTT, string icExchstockdetail, int inRssFee, int inagricommodity, string icnowcommoditygroup, int inphysical, string icshortscripname, string icexchangetoken, string icclearingcode, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					// Arguments are forwarded in declaration order. idexpirydate is passed as
					// given, with no time zone or Kind conversion.
					base.Channel.SetDerivativeMarketOpr(icinternalcode, icscripname, icscripcode, icdemat, icinstrutype, inmultiplier, idexpirydate, infoperiod, iccashsearchcode, inbaseunit, icunitofmeasurement, icunitoftrading, intradeablelot, inpricenumerator, inpricedenominator, inGeneralnumerator, inGeneraldenominator, icBloombergcode, icCusipcode, icSeedolcode, icReuterscode, inCommodityT2T, icExcludeSTT, icExchstockdetail, inRssFee, inagricommodity, icnowcommoditygroup, inphysical, icshortscripname, icexchangetoken, icclearingcode, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void SearchDerivativeMarketAsync(string lcSearchstring, string lcSubString, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.SearchDerivativeMarket(lcSearchstring, lcSubString);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetBrowseExchangeDetailsAsync(string code, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetBrowseExchangeDetails(code);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// tnCopies and tnFileType are ints passed straight through. A zero or negative value is not
    /// rejected on this side.
    /// </summary>
    public void getDerivativeDosFileAsync(string ctxtFilename, string p_OutputType, int tnCopies, string telnoFen, string lcMainString, int tnFileType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getDerivativeDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, lcMainString, tnFileType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getDerivativeSearchAsync(string lcFilter, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getDerivativeSearch(lcFilter);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getInstrumentAsync(object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getInstrument();
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// This follows the same RecordNum/AllRecords/tcOptionType load shape as the other master
    /// loaders.
    /// </summary>
    public void GetBankMasterLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetBankMasterLoad(RecordNum, AllRecords, tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// Pincode and AccountNoLength are ints. A pincode with a leading zero cannot keep that digit
    /// through this parameter.
    /// </summary>
    public void SetBankMasterAsync(string Oowncode, string Fibsacct, string Address1, string Address2, string Address3, string City, int Pincode, int AccountNoLength, string RTGSBankName, string PaymentMode, string UserAction, string CODINBANKCODE, string CLIENCODE, int NMAPPING, int NDUALMAPPING, int NATOMBANK, string CATOMBANKCODE, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.SetBankMaster(Oowncode, Fibsacct, Address1, Address2, Address3, City, Pincode, AccountNoLength, RTGSBankName, PaymentMode, UserAction, CODINBANKCODE, CLIENCODE, NMAPPING, NDUALMAPPING, NATOMBANK, CATOMBANKCODE);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getBankSearchAsync(string lcSearchFilter, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getBankSearch(lcSearchFilter);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetRTGSBankMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetRTGSBankMaster(RecordNum, AllRecords, tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// All fields are strings sent unchanged. IFSC and MICR formats are not validated here.
    /// </summary>
    public void SetRTGSBankMasterAsync(string RTGSBankName, string IFSCCode, string Branch, string City, string State, string RTGSBankAddress, string MICRcode, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.SetRTGSBankMaster(RTGSBankName, IFSCCode, Branch, City, State, RTGSBankAddress, MICRcode, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getRTGSBankDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getRTGSBankDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getRTGSBankSearchAsync(string lcSearchFilter, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getRTGSBankSearch(lcSearchFilter);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetPaymentDeterminationAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetPaymentDetermination(RecordNum, AllRecords, tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// This sends only the two codes and the action. Which action values are accepted is up to the
    /// service.
    /// </summary>
    public void SetPaymentDeterminationAsync(string BranchHOCode, string BankCode, string UserAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.SetPaymentDetermination(BranchHOCode, BankCode, UserAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getPaymentDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getPaymentDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getPaymentSearchAsync(string lcSearchFilter, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getPaymentSearch(lcSearchFilter);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    /// <summary>
    /// This follows the same loader shape as GetBankMasterLoadAsync.
    /// </summary>
    public void GetInvestorGroupAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.GetInvestorGroup(RecordNum, AllRecords, tcOptionType);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void getInvestorDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}}

}
