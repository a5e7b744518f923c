/*
 * Hands master-service requests to background tasks and returns to the caller at once; each method
 * ends with an optional userState argument. Each method wraps its body in Task.Factory.StartNew
 * and discards the returned Task, so a caller cannot await it or see its errors. Where a body is
 * present, it passes every argument, userState included, unchanged to a matching
 * Oncoin_...Completed method of this partial class, which then runs on the thread executing the
 * task. No fields or shared state are touched here, and because each call is its own task, two
 * calls can finish in either order.
 */
namespace FenraTo.MasterProxy {
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        
        public void ModifyDataOperationAsync(Model.modCMSBank mParams, string UserAction, string tcOptionName, object userState = null) {
            // Task.Factory.StartNew with no scheduler argument uses TaskScheduler.Current, so a
            // call made from inside a task running on a custom scheduler runs there rather than on
            // the thread pool. The Task is dropped, so an exception inside the delegate stays on
            // that unobserved Task and never reaches the caller.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getBankCodeDetailsAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// tnClientAngleselection is a plain int with no default, so it must always be supplied;
        /// only userState may be left out.
        /// </summary>
        public void getMastersAsync(int tnClientAngleselection, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void GetCmsBankDetailsAsync(Model.FullIntroducerMaster vExchParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// vRecordnumber is a nullable int, so null is accepted as well as a record number;
        /// AllRecords and tcOptionType follow with no defaults, so a caller may omit only
        /// userState.
        /// </summary>
        public void GetInstruChargeAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void SaveInstruChargeAsync(Model.modInstruChargesParam modInstruCharge, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void GetExchInstrAddAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                    
            });
        }
        
        public void ClientQuerySaveAsync(string lcFileName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getClientQueryDetailsAsync(string countryname, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getClientQryIndDetAsync(string OptName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// Takes nineteen positional parameters before userState, none with defaults. Neighbouring
        /// ints and strings such as nchkbranch and tcBranchcode mean a swapped argument still
        /// compiles, so named arguments keep calls readable. lcStartDate and lcEndDate are DateTime
        /// values and cannot be null, while listObj and the string filters can.
        /// </summary>
        public void getQueryDetailsAsync(byte[] listObj, int nchkbranch, string tcBranchcode, int nchkclientcode, string ctxtFromClient, string ctxtToClient, string cFirmnumber, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, string tcImportclientlist, int tnEntireDate, System.DateTime lcStartDate, System.DateTime lcEndDate, string Option, int tnEntirefamily, string tcStartfamilycode, string tcEndFamilycode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getQueryDetailsTestAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                    
            });
        }
        
        public void GetClientMastDPIDAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void GetClientMastClientCommIdAsync(System.Nullable<int> vRecordnumber, bool AllRecords, string cclientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                    
            });
        }
        
        public void GetSplitDPMasterAsync(string dpid, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                    
            });
        }
        
        public void getdpSearchMasterAsync(int tnAngleselection, string lcFilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void GetdpidDetailsAsync(Model.ClientmasterSplitdpid vAddressParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void DematDetailsCheckAsync(string lcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                    
            });
        }
        
        /// <summary>
        /// Returns before any work starts; what the task produces goes through
        /// Oncoin_getGroupExchangeBookDetailCompleted rather than a return value.
        /// </summary>
        public void getGroupExchangeBookDetailAsync(Model.getExchangeBooktype vExchParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The anonymous delegate captures vExchParam, UserAction and userState and reads
                // them only when the task starts, then passes them on in the order they were
                // received.
                Oncoin_getGroupExchangeBookDetailCompleted(vExchParam, UserAction, userState);
            });
        }
        
        public void getExchBookTypeComboAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // userState is the only value forwarded, so it is the sole way for the completion
                // method to tell overlapping calls apart.
                Oncoin_getExchBookTypeComboCompleted(userState);
            });
        }
        
        public void getAccountGroupDetailAsync(System.Nullable<int> RecordNum, bool AllRecords, string OptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // RecordNum is passed through as given, so a null from the caller reaches the
                // completion method as null; AllRecords and OptionType follow in the same order.
                Oncoin_getAccountGroupDetailCompleted(RecordNum, AllRecords, OptionType, userState);
            });
        }
        
        public void getAccountGroupMasterAsync(Model.getAccountGroup vExchParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Same shape as the exchange book call, but carries a Model.getAccountGroup and
                // reports through its own completion method.
                Oncoin_getAccountGroupMasterCompleted(vExchParam, UserAction, userState);
            });
        }
        
        public void getGroupCodeUpdateAsync(Model.getAccountGroup vActGrpParam, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // vActGrpParam has the same model type as getAccountGroupMasterAsync's argument,
                // but the two calls are told apart only by which completion method receives it.
                Oncoin_getGroupCodeUpdateCompleted(vActGrpParam, UserAction, userState);
            });
        }
        
        public void getAccountGroupComboAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Carries nothing but userState, like getExchBookTypeComboAsync.
                Oncoin_getAccountGroupComboCompleted(userState);
            });
        }
        
        public void CheckGroupCodeAsync(string ActGroupCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                    
            });
        }
        
        public void getGlobalChargesDetailsAsync(System.Nullable<int> RecordNum, bool AllRecords, string lcClientCode, string tcOptionType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Forwards four arguments plus userState in declared order; RecordNum may be null,
                // and lcClientCode and tcOptionType go on unchanged.
                Oncoin_getGlobalChargesDetailsCompleted(RecordNum, AllRecords, lcClientCode, tcOptionType, userState);
            });
        }
        
        public void getGlobalChargesUpdateAsync(Model.getglobalcharges vGlobalParm, string UserAction, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // vGlobalParm and UserAction are captured and forwarded when the task runs, not
                // when the method is called.
                Oncoin_getGlobalChargesUpdateCompleted(vGlobalParm, UserAction, userState);
            });
        }
        
        public void getChargesUpdateDetailsAsync(string lcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // lcClientCode is the only request value forwarded beside userState.
                Oncoin_getChargesUpdateDetailsCompleted(lcClientCode, userState);
            });
        }
        
        public void getChargesMasterGridAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // No request data is sent; the completion method gets only userState.
                Oncoin_getChargesMasterGridCompleted(userState);
            });
        }
        
        /// <summary>
        /// CurrentRecord is nullable, and tcClientCode and tcCallingfrom have no defaults, so all
        /// three must be given before userState can be.
        /// </summary>
        public void ClientMasterInfoAsync(System.Nullable<int> CurrentRecord, string tcClientCode, string tcCallingfrom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                    
            });
        }
        
        public void getClientMaxCountAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Forwards only userState, so any count reaches the caller through the completion
                // method and never through this method's return.
                Oncoin_getClientMaxCountCompleted(userState);
            });
        }
        
        public void getIndClientDetAsync(string tcClientcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// SingleClData has a default and sits before userState, so a call with two positional
        /// arguments binds the second to SingleClData; if userState is itself a string, it silently
        /// lands there. Pass userState by name to skip SingleClData.
        /// </summary>
        public void getSearchClientAsync(string lcfilter, string SingleClData = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// Has the same parameter layout as getSearchClientAsync, so the same binding rule for a
        /// second positional string applies.
        /// </summary>
        public void getSearchClientDtlsAsync(string lcfilter, string SingleClData = "", object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// lcfilter and lcOption are both strings with no defaults, so swapping them still
        /// compiles.
        /// </summary>
        public void getClientSearchbyClientCodeAsync(string lcfilter, string lcOption, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getISINCodebyScripCodeAsync(string lcfilter, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// maincode and directcode are adjacent strings; their order is fixed only by position
        /// unless named arguments are used.
        /// </summary>
        public void getDirectClCodedetAsync(string maincode, string directcode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void clientMasterAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// CurrentRecord may be null, and AllRecords must always be supplied.
        /// </summary>
        public void getClientCountAsync(System.Nullable<int> CurrentRecord, bool AllRecords, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// getFirstHolderAsync, getSecondHolderAsync and getThirdHolderAsync share one signature,
        /// so swapping one for another still compiles; only the method name selects which call is
        /// queued.
        /// </summary>
        public void getFirstHolderAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getSecondHolderAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getThirdHolderAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getAdditionalInformAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getKRALookupAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getAddnlGridLookupAsync(object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// Takes tcClientName as well as tcClientCode, unlike getjallaLorIIAsync and
        /// getjallaLorIIIAsync, which take only the code.
        /// </summary>
        public void getjallaLorIAsync(string tcClientCode, string tcClientName, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getjallaLorIIAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getjallaLorIIIAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getBrokerageAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getUserDefineAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getSmsInfoAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getClientStatusAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getBasicDataIVAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getJointHolderAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getUccMastDetailsAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        /// <summary>
        /// getGenOptIIAsync through getGenOptVAsync share the same single-string signature, so each
        /// call is selected only by its method name.
        /// </summary>
        public void getGenOptIIAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getGenOptIIIAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getGenOptIVAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
        
        public void getGenOptVAsync(string tcClientCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                
            });
        }
    }
}
