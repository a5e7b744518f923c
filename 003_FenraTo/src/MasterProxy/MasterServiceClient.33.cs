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
    public void GetAMLProfileCodeeOprAsync(Model.GetAMLProfileCode vAMLParam, string UserAction, object userState = null) {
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
    public void getClientNameAsync(Model.GetCtclTerminalMaster client, object userState = null) {
			System.Threading.Tasks.Task.Factory.StartNew(delegate () {
				try {
					base.Channel.getClientName(client);
				}
				catch (System.Exception e) {
					throw e;
				} });
		}
    public void GetCTCLTerminalOprAsync(Model.GetCtclTerminalMaster vCTCLParam, string UserAction, object userState = null) {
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
