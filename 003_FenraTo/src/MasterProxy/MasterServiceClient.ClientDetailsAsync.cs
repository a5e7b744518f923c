using System;
using System.ServiceModel;
using System.Threading.Tasks;
using System.Windows;

using FenraTo;

namespace FenraTo.MasterProxy
{
    /// <summary>
    /// WCF Master Service contract interface providing master data operations.
    /// </summary>
    [ServiceContract(ConfigurationName = "MasterProxy.MasterService")]
    public partial interface MasterService
    {
        /// <summary>
        /// Retrieves reference master data for the specified client security.
        /// </summary>
        /// <param name="tcClientSecurity">The client code for which to retrieve reference data</param>
        /// <returns>Compressed reference master data</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getReferenceDetails", ReplyAction = "http://tempuri.org/MasterService/getReferenceDetailsResponse")]
        Model.clsZipFile getReferenceDetails(string tcClientSecurity);

        /// <summary>
        /// Searches for master data details based on the specified filter criteria.
        /// </summary>
        /// <param name="lcfilter">Search filter parameters for master data retrieval</param>
        /// <returns>Compressed search results containing matching master data records</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getSearchMasterDetail", ReplyAction = "http://tempuri.org/MasterService/getSearchMasterDetailResponse")]
        Model.clsZipFile getSearchMasterDetail(string lcfilter);

        /// <summary>
        /// Updates client master information based on the specified action and file data.
        /// </summary>
        /// <param name="FileName">Name of the file containing client master data updates</param>
        /// <param name="UserAction">Type of action to perform</param>
        /// <param name="IsInstitutionMaster">Flag indicating if this is an institutional master update</param>
        /// <returns>Status message of the update operation</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/ClientMasterUpdate", ReplyAction = "http://tempuri.org/MasterService/ClientMasterUpdateResponse")]
        string ClientMasterUpdate(string FileName, string UserAction, Boolean IsInstitutionMaster);

        /// <summary>
        /// Retrieves KRA detail level 1 information for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the KRA record</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed KRA detail information</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getKRADetailsI", ReplyAction = "http://tempuri.org/MasterService/getKRADetailsIResponse")]
        Model.clsZipFile getKRADetailsI(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves brokerage code master details for the specified record.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the brokerage code</param>
        /// <returns>Compressed brokerage code master details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getBrokCodeMaster", ReplyAction = "http://tempuri.org/MasterService/getBrokCodeMasterResponse")]
        Model.clsZipFile getBrokCodeMaster(int RecordNo);

        /// <summary>
        /// Retrieves KRA detail level 2 information for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the KRA record</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed KRA detail information level 2</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getKRADetailsII", ReplyAction = "http://tempuri.org/MasterService/getKRADetailsIIResponse")]
        Model.clsZipFile getKRADetailsII(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves bank and DP (Depository Participant) details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed bank and DP details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getBankandDpDetails", ReplyAction = "http://tempuri.org/MasterService/getBankandDpDetailsResponse")]
        Model.clsZipFile getBankandDpDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves institution parameter details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed institution parameter details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getInstitutionParameterDetails", ReplyAction = "http://tempuri.org/MasterService/getInstitutionParameterDetailsResponse")]
        Model.clsZipFile getInstitutionParameterDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves minor client details and client name for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (input/output parameter)</param>
        /// <param name="ClientName">Client name (output parameter)</param>
        /// <returns>Compressed minor client details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getMinor", ReplyAction = "http://tempuri.org/MasterService/getMinorResponse")]
        Model.clsZipFile getMinor(int RecordNo, ref string Clientcode, out string ClientName);

        /// <summary>
        /// Retrieves brokerage type I details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed brokerage type I details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getBrokerageIDetails", ReplyAction = "http://tempuri.org/MasterService/getBrokerageIDetailsResponse")]
        Model.clsZipFile getBrokerageIDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves brokerage type II details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed brokerage type II details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getBrokerageIIDetails", ReplyAction = "http://tempuri.org/MasterService/getBrokerageIIDetailsResponse")]
        Model.clsZipFile getBrokerageIIDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves brokerage type III details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed brokerage type III details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getBrokerageIIIDetails", ReplyAction = "http://tempuri.org/MasterService/getBrokerageIIIDetailsResponse")]
        Model.clsZipFile getBrokerageIIIDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves SMS user-defined details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed SMS user-defined details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getSmsUserDefineDetails", ReplyAction = "http://tempuri.org/MasterService/getSmsUserDefineDetailsResponse")]
        Model.clsZipFile getSmsUserDefineDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves other miscellaneous details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed other details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getOtherDetails", ReplyAction = "http://tempuri.org/MasterService/getOtherDetailsResponse")]
        Model.clsZipFile getOtherDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves billing details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed billing details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getBillingDetails", ReplyAction = "http://tempuri.org/MasterService/getBillingDetailsResponse")]
        Model.clsZipFile getBillingDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves remissier details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed remissier details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getRemissierDetails", ReplyAction = "http://tempuri.org/MasterService/getRemissierDetailsResponse")]
        Model.clsZipFile getRemissierDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves extra details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed extra details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getExtraDetails", ReplyAction = "http://tempuri.org/MasterService/getExtraDetailsResponse")]
        Model.clsZipFile getExtraDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves segment product details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed segment product details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getSegmentProductDetails", ReplyAction = "http://tempuri.org/MasterService/getSegmentProductDetailsResponse")]
        Model.clsZipFile getSegmentProductDetails(int RecordNo, ref string Clientcode);

        /// <summary>
        /// Retrieves master details based on the specified condition check.
        /// </summary>
        /// <param name="_ChkCondition">Condition code for determining which master data to retrieve</param>
        /// <returns>Compressed master details based on the specified condition</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getMasterDetails", ReplyAction = "http://tempuri.org/MasterService/getMasterDetailsResponse")]
        Model.clsZipFile getMasterDetails(int _ChkCondition);

        /// <summary>
        /// Retrieves beneficiary master details for the specified DP code.
        /// </summary>
        /// <param name="cdpcode">DP code for which to retrieve beneficiary details</param>
        /// <returns>Compressed beneficiary master details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getBenMasterDetails", ReplyAction = "http://tempuri.org/MasterService/getBenMasterDetailsResponse")]
        Model.clsZipFile getBenMasterDetails(string cdpcode);

        /// <summary>
        /// Retrieves remissier 1 code for the specified branch code.
        /// </summary>
        /// <param name="cBranchcode">Branch code for which to retrieve remissier details</param>
        /// <returns>Compressed remissier 1 code details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getSubBrokerDetails", ReplyAction = "http://tempuri.org/MasterService/getSubBrokerDetailsResponse")]
        Model.clsZipFile getSubBrokerDetails(string cBranchcode);

        /// <summary>
        /// Retrieves grouping master details for the specified branch code and option name.
        /// </summary>
        /// <param name="cBranchcode">Branch code for grouping details</param>
        /// <param name="OptionName">Name of the grouping option to retrieve</param>
        /// <returns>Compressed grouping master details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getGroupMasterDetail", ReplyAction = "http://tempuri.org/MasterService/getGroupMasterDetailResponse")]
        Model.clsZipFile getGroupMasterDetail(string cBranchcode, string OptionName);

        /// <summary>
        /// Retrieves grouping details for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="Clientcode">Client code (by reference)</param>
        /// <returns>Compressed grouping details</returns>
        [OperationContract(Action = "http://tempuri.org/MasterService/getGroupingDetails", ReplyAction = "http://tempuri.org/MasterService/getGroupingDetailsResponse")]
        Model.clsZipFile getGroupingDetails(int RecordNo, ref string Clientcode);
    }

    // WCF client proxy implementation
    /// <summary>
    /// WCF client proxy for the Master Service providing asynchronous communication with the master data service.
    /// In a two-tier deployment the BLL is called directly; otherwise the WCF service is called.
    /// All operations are executed asynchronously on background threads to prevent UI blocking, and results are
    /// marshaled back to the UI thread through the Application.Current.Dispatcher mechanism.
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService
    {
        /// <summary>
        /// Retrieves reference master data asynchronously for the specified client code.
        /// This method executes the operation on a background thread to prevent UI blocking.
        /// </summary>
        /// <param name="tcClientCode">The client code for which to retrieve reference data</param>
        public void getReferenceDetailsAsync(string tcClientCode)
        {
            getReferenceDetailsAsync(tcClientCode, null);
        }

        /// <summary>
        /// Retrieves reference master data asynchronously with user state information.
        /// </summary>
        /// <param name="tcClientCode">The client code for which to retrieve reference data</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getReferenceDetailsAsync(string tcClientCode, object userState = null)
        {
            // Execute the operation asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllBackOffice(this.CurrentUserObj).getReferenceMaster(tcClientCode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getReferenceDetails(tcClientCode);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getReferenceDetailsCompleted != null))
                    {
                        this.getReferenceDetailsCompleted(this, new getReferenceDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Searches for master data details asynchronously based on the specified filter criteria.
        /// </summary>
        /// <param name="lcfilter">Search filter parameters for master data retrieval</param>
        public void getSearchMasterDetailAsync(string lcfilter)
        {
            getSearchMasterDetailAsync(lcfilter, null);
        }
        
        /// <summary>
        /// Searches for master data details asynchronously with user state information.
        /// </summary>
        /// <param name="lcfilter">Search filter parameters for master data retrieval</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getSearchMasterDetailAsync(string lcfilter, object userState = null)
        {
            // Execute the search operation asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllSearchData(this.CurrentUserObj).getSeachDetail(lcfilter);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getSearchMasterDetail(lcfilter);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getSearchMasterDetailCompleted != null))
                    {
                        this.getSearchMasterDetailCompleted(this, new getSearchMasterDetailCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Updates client master information asynchronously based on the specified action and file data.
        /// </summary>
        /// <param name="FileName">Name of the file containing client master data updates</param>
        /// <param name="UserAction">Type of action to perform</param>
        /// <param name="IsInstitutionMaster">Flag indicating if this is an institutional master update</param>
        public void ClientMasterUpdateAsync(string FileName, string UserAction, bool IsInstitutionMaster)
        {
            ClientMasterUpdateAsync(FileName, UserAction, IsInstitutionMaster, null);
        }
        
        /// <summary>
        /// Updates client master information asynchronously with user state information.
        /// </summary>
        /// <param name="FileName">Name of the file containing client master data updates</param>
        /// <param name="UserAction">Type of action to perform</param>
        /// <param name="IsInstitutionMaster">Flag indicating if this is an institutional master update</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void ClientMasterUpdateAsync(string FileName, string UserAction, bool IsInstitutionMaster, object userState = null)
        {
            // Execute the update operation asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                string mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).ClientMasterUpdate(FileName, UserAction, IsInstitutionMaster);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.ClientMasterUpdate(FileName, UserAction, IsInstitutionMaster);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.ClientMasterUpdateCompleted != null))
                    {
                        this.ClientMasterUpdateCompleted(this, new ClientMasterUpdateCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Retrieves KRA detail level 1 information asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the KRA record</param>
        public void getKRADetailsIAsync(int RecordNo)
        {
            getKRADetailsIAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves KRA detail level 1 information asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the KRA record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getKRADetailsIAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the KRA retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getKRADetailsI(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getKRADetailsI(RecordNo, ref Clientcode);
                    }
                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getKRADetailsICompleted != null))
                    {
                        this.getKRADetailsICompleted(this, new getKRADetailsICompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void getBrokCodeMasterAsync(int RecordNo)
        {
            getBrokCodeMasterAsync(RecordNo, null);
        }

        public void getBrokCodeMasterAsync(int RecordNo, object userState = null)
        {

            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getBrokerageDetails(RecordNo);
                    }
                    else
                    {
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getBrokCodeMaster(RecordNo);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getBrokCodeMasterCompleted != null))
                    {
                        this.getBrokCodeMasterCompleted(this, new getBrokCodeMasterCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }

        /// <summary>
        /// Retrieves KRA detail level 2 information asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the KRA record</param>
        public void getKRADetailsIIAsync(int RecordNo)
        {
            getKRADetailsIIAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves KRA detail level 2 information asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the KRA record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getKRADetailsIIAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the KRA level 2 retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getKRADetailsII(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getKRADetailsII(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getKRADetailsIICompleted != null))
                    {
                        this.getKRADetailsIICompleted(this, new getKRADetailsIICompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves bank and DP details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the client record</param>
        public void getBankandDpDetailsAsync(int RecordNo)
        {
            getBankandDpDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves bank and DP details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the client record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getBankandDpDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the bank and DP details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getBankandDpDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getBankandDpDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getBankandDpDetailsCompleted != null))
                    {
                        this.getBankandDpDetailsCompleted(this, new getBankandDpDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves institution parameter details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the client record</param>
        public void getInstitutionParameterDetailsAsync(int RecordNo)
        {
            getInstitutionParameterDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves institution parameter details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the client record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getInstitutionParameterDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the institution parameters retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getInstitutionParameterDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getInstitutionParameterDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getInstitutionParameterDetailsCompleted != null))
                    {
                        this.getInstitutionParameterDetailsCompleted(this, new getInstitutionParameterDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves minor client details and client name asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the client record</param>
        public void getMinorAsync(int RecordNo)
        {
            getMinorAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves minor client details and client name asynchronously with user state information.
        /// Returns both the compressed minor client details and the client name.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the client record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getMinorAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the minor details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                string tcClientName = string.Empty;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getMinor(RecordNo, ref Clientcode, ref tcClientName);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getMinor(RecordNo, ref Clientcode, out tcClientName);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getMinorCompleted != null))
                    {
                        this.getMinorCompleted(this, new getMinorCompletedEventArgs(new object[] {
                            mResult,
                            tcClientName}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves brokerage type I details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the brokerage record</param>
        public void getBrokerageIDetailsAsync(int RecordNo)
        {
            getBrokerageIDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves brokerage type I details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the brokerage record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getBrokerageIDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the brokerage details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getBrokerageIDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getBrokerageIDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getBrokerageIDetailsCompleted != null))
                    {
                        this.getBrokerageIDetailsCompleted(this, new getBrokerageIDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves brokerage type II details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the brokerage record</param>
        public void getBrokerageIIDetailsAsync(int RecordNo)
        {
            getBrokerageIIDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves brokerage type II details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the brokerage record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getBrokerageIIDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the brokerage type II details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getBrokerageIIDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getBrokerageIIDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getBrokerageIIDetailsCompleted != null))
                    {
                        this.getBrokerageIIDetailsCompleted(this, new getBrokerageIIDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves brokerage type III details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the brokerage record</param>
        public void getBrokerageIIIDetailsAsync(int RecordNo)
        {
            getBrokerageIIIDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves brokerage type III details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the brokerage record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getBrokerageIIIDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the brokerage type III details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getBrokerageIIIDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getBrokerageIIIDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getBrokerageIIIDetailsCompleted != null))
                    {
                        this.getBrokerageIIIDetailsCompleted(this, new getBrokerageIIIDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves SMS user-defined details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the SMS definition record</param>
        public void getSmsUserDefineDetailsAsync(int RecordNo)
        {
            getSmsUserDefineDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves SMS user-defined details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the SMS definition record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getSmsUserDefineDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the SMS user-defined details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getSmsUserDefineDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getSmsUserDefineDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getSmsUserDefineDetailsCompleted != null))
                    {
                        this.getSmsUserDefineDetailsCompleted(this, new getSmsUserDefineDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves other miscellaneous details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the other details record</param>
        public void getOtherDetailsAsync(int RecordNo)
        {
            getOtherDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves other miscellaneous details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the other details record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getOtherDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the other details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getOtherDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getOtherDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getOtherDetailsCompleted != null))
                    {
                        this.getOtherDetailsCompleted(this, new getOtherDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves billing details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the billing record</param>
        public void getBillingDetailsAsync(int RecordNo)
        {
            getBillingDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves billing details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the billing record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getBillingDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the billing details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getBillingDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getBillingDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getBillingDetailsCompleted != null))
                    {
                        this.getBillingDetailsCompleted(this, new getBillingDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves remissier details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the remissier record</param>
        public void getRemissierDetailsAsync(int RecordNo)
        {
            getRemissierDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves remissier details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the remissier record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getRemissierDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the remissier details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getRemissierDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getRemissierDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getRemissierDetailsCompleted != null))
                    {
                        this.getRemissierDetailsCompleted(this, new getRemissierDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves extra details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the extra details record</param>
        public void getExtraDetailsAsync(int RecordNo)
        {
            getExtraDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves extra details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the extra details record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getExtraDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the extra details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getExtraDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getExtraDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getExtraDetailsCompleted != null))
                    {
                        this.getExtraDetailsCompleted(this, new getExtraDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves segment and product details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the segment product record</param>
        public void getSegmentProductDetailsAsync(int RecordNo)
        {
            getSegmentProductDetailsAsync(RecordNo, null);
        }
        
        /// <summary>
        /// Retrieves segment and product details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier for the segment product record</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getSegmentProductDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            // Execute the segment-product details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getSegmentProductDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getSegmentProductDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getSegmentProductDetailsCompleted != null))
                    {
                        this.getSegmentProductDetailsCompleted(this, new getSegmentProductDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves master details asynchronously based on the specified condition check.
        /// </summary>
        /// <param name="_ChkCondition">Condition code for determining which master data to retrieve</param>
        public void getMasterDetailsAsync(int _ChkCondition)
        {
            getMasterDetailsAsync(_ChkCondition, null);
        }
        
        /// <summary>
        /// Retrieves master details asynchronously with user state information.
        /// </summary>
        /// <param name="_ChkCondition">Condition code for determining which master data to retrieve</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getMasterDetailsAsync(int _ChkCondition, object userState = null)
        {
            // Execute the master details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getMasterDetails(_ChkCondition, "");
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getMasterDetails(_ChkCondition);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getMasterDetailsCompleted != null))
                    {
                        this.getMasterDetailsCompleted(this, new getMasterDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves beneficiary master details asynchronously for the specified DP code.
        /// </summary>
        /// <param name="cdpcode">DP code for which to retrieve beneficiary details</param>
        public void getBenMasterDetailsAsync(string cdpcode)
        {
            getBenMasterDetailsAsync(cdpcode, null);
        }
        
        /// <summary>
        /// Retrieves beneficiary master details asynchronously with user state information.
        /// </summary>
        /// <param name="cdpcode">DP code for which to retrieve beneficiary details</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getBenMasterDetailsAsync(string cdpcode, object userState = null)
        {
            // Execute the beneficiary master details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getBenMasterDetail(cdpcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getBenMasterDetails(cdpcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getBenMasterDetailsCompleted != null))
                    {
                        this.getBenMasterDetailsCompleted(this, new getBenMasterDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves remissier 1 code asynchronously for the specified branch code.
        /// </summary>
        /// <param name="cBranchcode">Branch code for which to retrieve remissier details</param>
        public void getSubBrokerDetailsAsync(string cBranchcode)
        {
            getSubBrokerDetailsAsync(cBranchcode, null);
        }
        
        /// <summary>
        /// Retrieves remissier 1 code asynchronously with user state information.
        /// </summary>
        /// <param name="cBranchcode">Branch code for which to retrieve remissier details</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getSubBrokerDetailsAsync(string cBranchcode, object userState = null)
        {
            // Execute the remissier 1 code retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getRemisser1Code(cBranchcode);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getSubBrokerDetails(cBranchcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getSubBrokerDetailsCompleted != null))
                    {
                        this.getSubBrokerDetailsCompleted(this, new getSubBrokerDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves grouping master details asynchronously for the specified branch code and option name.
        /// </summary>
        /// <param name="cBranchcode">Branch code for grouping details</param>
        /// <param name="OptionName">Name of the grouping option to retrieve</param>
        public void getGroupMasterDetailAsync(string cBranchcode, string OptionName)
        {
            getGroupMasterDetailAsync(cBranchcode, OptionName, null);
        }
        
        /// <summary>
        /// Retrieves grouping master details asynchronously with user state information.
        /// </summary>
        /// <param name="cBranchcode">Branch code for grouping details</param>
        /// <param name="OptionName">Name of the grouping option to retrieve</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getGroupMasterDetailAsync(string cBranchcode, string OptionName, object userState = null)
        {
            // Execute the grouping master details retrieval asynchronously on a background thread
            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    // Two-tier deployment - direct BLL call
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getGroupingMaster(cBranchcode, OptionName);
                    }
                    else
                    {
                        // WCF service call
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getGroupMasterDetail(cBranchcode, OptionName);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex; // Capture any exceptions for proper error handling
                }

                // Marshal the result back to the UI thread using Application.Current.Dispatcher
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    // Invoke the completed event handler if subscribers are registered
                    if ((this.getGroupMasterDetailCompleted != null))
                    {
                        this.getGroupMasterDetailCompleted(this, new getGroupMasterDetailCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        /// <summary>
        /// Retrieves grouping details asynchronously for a specific client.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        public void getGroupingDetailsAsync(int RecordNo)
        {
            getGroupingDetailsAsync(RecordNo, null);
        }

        /// <summary>
        /// Retrieves grouping details asynchronously with user state information.
        /// </summary>
        /// <param name="RecordNo">Record number identifier</param>
        /// <param name="userState">User state object for tracking async operations</param>
        public void getGroupingDetailsAsync(int RecordNo, object userState)
        {
            string Clientcode = null;

            System.Threading.Tasks.Task task = System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile mResult = null; System.Exception _Exception = null;
                try
                {
                    if (this.TwoTier == true)
                    {
                        mResult = new BLL.bllClientInformation(this.CurrentUserObj).getGroupingDetails(RecordNo, ref Clientcode);
                    }
                    else
                    {
                        MasterService mMasterService = ServiceFactory.CreateMasterClient();
                        mResult = mMasterService.getGroupingDetails(RecordNo, ref Clientcode);
                    }

                }
                catch (System.Exception ex)
                {
                    _Exception = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
                {
                    if ((this.getGroupingDetailsCompleted != null))
                    {
                        this.getGroupingDetailsCompleted(this, new getGroupingDetailsCompletedEventArgs(new object[] {
                            mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
