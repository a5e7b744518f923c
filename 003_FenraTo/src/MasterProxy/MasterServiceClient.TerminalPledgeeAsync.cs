/*
 * Lets callers run master-data operations (audit branch, product, exchange and client lookups,
 * terminal, pledgee and derivative margin records) either in-process through a BLL class or
 * through a remote master client. The TwoTier flag chooses the path on each call. Every XxxAsync
 * method stores a closure in DelMethod and runs it at once on the caller's thread, so the data
 * work blocks the caller and only the completion notice is deferred. The closure catches any
 * exception, then queues a lambda on the WPF application dispatcher that raises the matching
 * XxxCompleted event with an object array of results, the caught exception, false and the caller's
 * userState. The three list loaders also pass a record count and the RoleButton list, which they
 * refresh as a side effect; Application.Current must be a running WPF Application because it
 * supplies the dispatcher.
 */
namespace FenraTo.MasterProxy {
    using System;

    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterService>, MasterService {
        /// <summary>
        /// Holds the closure built by whichever XxxAsync method ran last; each method overwrites it
        /// and invokes it right away, so no result is carried in it from one call to the next.
        /// </summary>
        private System.Action DelMethod;

        
        /// <summary>
        /// Fetches audit branch master data for the date range, operator and selection criteria;
        /// the four arguments go unchanged to bllAuditBranchMaster.getAuditBranchMaster or to the
        /// client's AuditBranchMaster, and the clsZipFile returned becomes the only element of the
        /// result array.
        /// </summary>
        public void AuditBranchMasterAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcOperator, int tnSelectioncriteria, object userState = null) {
            // Capturing the parameters in a closure lets one body serve both paths; because
            // DelMethod() is called directly at the end, the try block finishes before this method
            // returns rather than on a worker thread.
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                // Stays null on success; on failure it takes the exception and mResult keeps its
                // null, so a handler has to check the error before reading the result.
                Exception _Exception =null;

                try{
                    // TwoTier true builds a new BLL object around CurrentUserObj on every call;
                    // false asks ServiceFactory for a fresh master client, held only in the local
                    // obj, so no client is kept on this instance between calls.
                    if (TwoTier)
                     mResult = new BLL.bllAuditBranchMaster(CurrentUserObj).getAuditBranchMaster(tdStartdate, tdEnddate, tcOperator, tnSelectioncriteria);
                    else
                    { 
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.AuditBranchMaster(tdStartdate, tdEnddate, tcOperator, tnSelectioncriteria);
                    }
                }catch(Exception e) {
                    // Catching here means no exception escapes to the caller of
                    // AuditBranchMasterAsync; the only sign of failure is the exception handed to
                    // the Completed event.
                    _Exception =e;       
                }
                // BeginInvoke queues the notice instead of running it, so even when called on the
                // UI thread the handler runs only after the current dispatcher work ends, and
                // anything a handler throws surfaces on the dispatcher, outside this catch.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    // With no subscriber the result and any captured exception are dropped without
                    // trace.
                    if ((this.AuditBranchMasterCompleted != null)) {
                        // The third argument is always the literal false; userState is passed
                        // through untouched so a handler can tell overlapping calls apart.
                        this.AuditBranchMasterCompleted(this, new AuditBranchMasterCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            // Runs the closure now; by the time this returns, the lookup has finished and the
            // event has been queued.
            this.DelMethod();
        }
        
        /// <summary>
        /// Same flow as the audit call, with tcOptionType going to
        /// bllBeneficiaryPOAStock.getProductMaster in two-tier mode or to the client's
        /// getProductMaster otherwise.
        /// </summary>
        public void getProductMasterAsync(string tcOptionType, object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllBeneficiaryPOAStock(CurrentUserObj).getProductMaster(tcOptionType);
                else{ 
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getProductMaster(tcOptionType);
                }
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getProductMasterCompleted != null)) {
                        this.getProductMasterCompleted(this, new getProductMasterCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();      
            
        }

         #region Beneficiary
               
      
        /// <summary>
        /// Takes no query input; the result depends only on the chosen path and, in two-tier mode,
        /// on CurrentUserObj.
        /// </summary>
        public void getExchangeDetailsAsync( object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllBeneficiaryPOAStock(CurrentUserObj).getExchangeDetails();
                else{ 
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getExchangeDetails();
                }
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getExchangeDetailsCompleted != null)) {
                        this.getExchangeDetailsCompleted(this, new getExchangeDetailsCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();      
            
        }

        /// <summary>
        /// The two paths take different inputs: the in-process call goes to
        /// bllTerminal.getMatchingClientNames and adds CurrentUserObj.FirmNumber between the code
        /// and the option name, while the client call gets only ClientCode and lcOptionName. A
        /// change to either signature has to keep this difference in mind.
        /// </summary>
        public void getClientDetialsAsync( string ClientCode , string lcOptionName , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllTerminal(CurrentUserObj).getMatchingClientNames(ClientCode , CurrentUserObj.FirmNumber , lcOptionName);
                else{ 
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getClientDetials(ClientCode , lcOptionName);
                }
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getClientDetialsCompleted != null)) {
                        this.getClientDetialsCompleted(this, new getClientDetialsCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();      
            
        }

         #endregion
              #region TERMINAL MASTER

         /// <summary>
         /// Returns a string rather than a clsZipFile; the TerminalEntity is handed over as is with
         /// no checks here, so whatever it holds reaches bllTerminal.InsertTerminal or the client
         /// unchanged and any failure comes back only through the event.
         /// </summary>
         public void InsertTerminalAsync(Model.TerminalEntity o , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                string mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier) mResult = new BLL.bllTerminal(CurrentUserObj).InsertTerminal(o);
                    else
                    { 
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.InsertTerminal(o);
                    } 
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.InsertTerminalCompleted != null)) {
                        this.InsertTerminalCompleted(this, new InsertTerminalCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();    

            
         }

       
        /// <summary>
        /// Mirrors the insert call with UpdateTerminal on either path; the string result, or null
        /// after a failure, is the single array element.
        /// </summary>
        public void UpdateTerminalAsync(Model.TerminalEntity o , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                string mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier) mResult = new BLL.bllTerminal(CurrentUserObj).UpdateTerminal(o);
                    else
                    { 
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.UpdateTerminal(o);
                    } 
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.UpdateTerminalCompleted != null)) {
                        this.UpdateTerminalCompleted(this, new UpdateTerminalCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();    
         }

       
        /// <summary>
        /// Deletes by passing the whole TerminalEntity, not a key, on both paths; the handler gets
        /// the returned string, or null together with the captured exception.
        /// </summary>
        public void DeleteTerminalAsync(Model.TerminalEntity o , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                string mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllTerminal(CurrentUserObj).DeleteTerminal(o);
                    else
                    { 
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.DeleteTerminal(o);
                    } 
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.DeleteTerminalCompleted != null)) {
                        this.DeleteTerminalCompleted(this, new DeleteTerminalCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();      
         }

        
         /// <summary>
         /// Uses a TerminalEntity as the lookup input and yields a clsZipFile, the same entity type
         /// the insert, update and delete calls take.
         /// </summary>
         public void getClientNamesAsync(Model.TerminalEntity o , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllTerminal(CurrentUserObj).getClientNames(o);
                    else
                    { 
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.getClientNames(o);
                    } 
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getClientNamesCompleted != null)) {
                        this.getClientNamesCompleted(this, new getClientNamesCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  

         }
              
             
        /// <summary>
        /// strCondition is forwarded verbatim to bllTerminal.getTerminalAccCriteria or the client
        /// method of the same name; nothing here shapes or checks the condition.
        /// </summary>
        public void getTerminalAccCriteriaAsync(string strCondition , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                    Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllTerminal(CurrentUserObj).getTerminalAccCriteria(strCondition);
                    else {
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getTerminalAccCriteria(strCondition);
                    } 
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getTerminalAccCriteriaCompleted != null)) {
                        this.getTerminalAccCriteriaCompleted(this, new getTerminalAccCriteriaCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  

            }

   /// <summary>
   /// Loads terminal records and, besides the clsZipFile, reports a total count and refreshes the
   /// RoleButton field. The result array is built as mResult, TotalCount, RoleButton in that order,
   /// so the count sits at index 1 and the role list at index 2.
   /// </summary>
   public void getTerminalDetailsAsync(System.Nullable<int> vRecordnumber , bool AllRecords , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj; Model.clsZipFile mResult=null; 
                // Starts at 0 so a failed lookup still sends a number: an exception thrown by
                // either call leaves the handler with a null result and a count of 0.
                int TotalCount = 0;
                Exception _Exception =null;

                try{
                    if (TwoTier)
                    {   

                        // The BLL call fills RoleButtonArrey through ref, and the next line copies
                        // it into a new List<string> that replaces RoleButton. If the BLL throws,
                        // the copy is skipped and RoleButton keeps its earlier value. If the array
                        // comes back null, the List constructor throws ArgumentNullException,
                        // which the catch records as the error.
                        mResult = new BLL.bllTerminal(CurrentUserObj).getTerminalDetails( vRecordnumber , AllRecords , ref TotalCount, ref RoleButtonArrey);   
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }   
                    else
                    {
                        obj = ServiceFactory.CreateMasterClient();
                        // Over the client, RoleButton is set directly as an out argument with no
                        // array step; the out arguments come first here, while the BLL call takes
                        // its ref arguments last.
                        mResult = obj.getTerminalDetails(out TotalCount, out RoleButton, vRecordnumber, AllRecords );
                    }
                } 
                catch(Exception e) {
                  _Exception =e;        
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getTerminalDetailsCompleted != null)) {
                        // RoleButton is read from the field when the queued lambda runs, not
                        // captured at call time, so another loader that replaces the field before
                        // the dispatcher reaches this point changes what this handler receives.
                        this.getTerminalDetailsCompleted(this, new getTerminalDetailsCompletedEventArgs(new object[] {
                                                mResult, TotalCount, RoleButton }, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  
        }
        
        /// <summary>
        /// In two-tier mode the filter goes to bllTerminal.getSearchWindow, whose name differs from
        /// the client's getClientDataForSearch; both paths yield a clsZipFile.
        /// </summary>
        public void getClientDataForSearchAsync(string strFilterCriteria , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                Exception _Exception =null;

                try{
                if (TwoTier)
                        mResult = new BLL.bllTerminal(CurrentUserObj).getSearchWindow(strFilterCriteria);
                else {
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getClientDataForSearch(strFilterCriteria);
                }
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getClientDataForSearchCompleted != null)) {
                        this.getClientDataForSearchCompleted(this, new getClientDataForSearchCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  

         }
              
             
        /// <summary>
        /// Two-tier mode uses the parameterless getTerminalDetails overload of bllTerminal, so
        /// unlike getTerminalDetailsAsync no count is produced and RoleButton is left alone.
        /// </summary>
        public void getWholeTerminalListAsync( object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                Exception _Exception =null;

                try{
                if (TwoTier)
                        mResult = new BLL.bllTerminal(CurrentUserObj).getTerminalDetails();
                else {
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getWholeTerminalList();
                    }
                 }
                catch(Exception e) {
                    _Exception =e;      
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getWholeTerminalListCompleted != null)) {
                        this.getWholeTerminalListCompleted(this, new getWholeTerminalListCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  

            }

        /// <summary>
        /// The five arguments pass in the same order on both paths, unlike the pledgee and MVM file
        /// calls further down; tnCopies and the strings are not checked here.
        /// </summary>
        public void getTerminalDosFileAsync(string ctxtFilename , string p_OutputType , int tnCopies , string telnoFen , string strExchange , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                Exception _Exception =null;

                try{
                if (TwoTier)
                        mResult = new BLL.bllTerminal(CurrentUserObj).getTerminalDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, strExchange);
                else{ 
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.getTerminalDosFile(ctxtFilename, p_OutputType, tnCopies, telnoFen, strExchange);
                    }
                 }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getTerminalDosFileCompleted != null)) {
                        this.getTerminalDosFileCompleted(this, new getTerminalDosFileCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  

         }

        /// <summary>
        /// Needs no input beyond CurrentUserObj in two-tier mode and returns the clsZipFile alone.
        /// </summary>
        public void getClientsForDeletionAsync(object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                Exception _Exception =null;

                try{
                 if (TwoTier) 
                     mResult = new BLL.bllTerminal(CurrentUserObj).getClientsForDeletion();
                else{ 
                     obj = ServiceFactory.CreateMasterClient();
                     mResult = obj.getClientsForDeletion();
                 }
                   }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getClientsForDeletionCompleted != null)) {
                        this.getClientsForDeletionCompleted(this, new getClientsForDeletionCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  
        }
#endregion
              #region PLEDGEE MASTER

        /// <summary>
        /// Follows the getTerminalDetailsAsync pattern through bllPledgeeMaster.GetPledgeeMaster:
        /// in-process, vCount and RoleButtonArrey are ref arguments placed last, while the client
        /// takes vCount and RoleButton as leading out arguments. tcCalledFor is passed through
        /// unchanged on both paths.
        /// </summary>
        public void getPledgeeMasterAsync(System.Nullable<int> RecordNum, bool AllRecords, string tcCalledFor, object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj; Model.clsZipFile mResult=null;
                int vCount = 0;
                Exception _Exception =null;

                try{
                    if (TwoTier)
                    {   
                        mResult = new BLL.bllPledgeeMaster(CurrentUserObj).GetPledgeeMaster(RecordNum ,AllRecords , tcCalledFor , ref vCount,  ref RoleButtonArrey);
                        // After a successful two-tier load RoleButton is a fresh list, in the same
                        // field that getTerminalDetailsAsync and GetDerivativeMVMMarginLoadAsync
                        // also write.
                        RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                    }   
                    else
                    {
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.getPledgeeMaster(out vCount, out RoleButton, RecordNum, AllRecords, tcCalledFor);
                    }  
                       }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getPledgeeMasterCompleted != null)) {
                        // The array order mResult, vCount, RoleButton matches the terminal loader,
                        // so the count is at index 1 and the role list at index 2.
                        this.getPledgeeMasterCompleted(this, new getPledgeeMasterCompletedEventArgs(new object[] {
                                                mResult , vCount , RoleButton }, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();      
        }


        /// <summary>
        /// The argument order differs between paths: bllPledgeeMaster.getPledgeeDosFile takes file
        /// name, action, copies, company name, while the client's getPledgeeDosFile takes file
        /// name, copies, company name, action. Each call is written to its own signature;
        /// reordering one to match the other would still compile for the two string arguments but
        /// would swap action and company name.
        /// </summary>
        public void getPledgeeDosFileAsync(string tcOutputFileName , int tnNoOfCopies , string tcCompnayName , string tcAction , object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllPledgeeMaster(CurrentUserObj).getPledgeeDosFile(tcOutputFileName , tcAction , tnNoOfCopies , tcCompnayName);
                else{ 
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getPledgeeDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                   }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getPledgeeDosFileCompleted != null)) {
                        this.getPledgeeDosFileCompleted(this, new getPledgeeDosFileCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();
        }

        /// <summary>
        /// Sends the SCGetPledgeeMaster parameter object and the UserAction string unchanged and
        /// gets a string back; no branching on UserAction happens in this class.
        /// </summary>
        public void GetPledgeeDetailsAsync(Model.SCGetPledgeeMaster vPledgeeParam, string UserAction, object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                string mResult=null;
                Exception _Exception =null;

                try{
                if (TwoTier)
                    mResult = new BLL.bllPledgeeMaster(CurrentUserObj).GetPledgeeDetails(vPledgeeParam, UserAction);
                else{ 
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.GetPledgeeDetails(vPledgeeParam, UserAction);
                }
               }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.GetPledgeeDetailsCompleted != null)) {
                        this.GetPledgeeDetailsCompleted(this, new GetPledgeeDetailsCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();
         }
               #endregion
              #region DERIVATIVES-MVM

        /// <summary>
        /// Third loader with a count and RoleButton: the BLL method is named
        /// GetbllDerivativeMVMLoad and takes OptionName and tcOptionType before the ref count and
        /// array, while the client's GetDerivativeMVMMarginLoad takes its out arguments first.
        /// </summary>
        public void GetDerivativeMVMMarginLoadAsync(System.Nullable<int> RecordNum, bool AllRecords, string OptionName, string tcOptionType, object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj; Model.clsZipFile mResult=null;
                int vCount = 0;
                Exception _Exception =null;

                try{
                   if(TwoTier)
                   {
                       mResult = new BLL.bllDerivativeMVM(CurrentUserObj).GetbllDerivativeMVMLoad(RecordNum, AllRecords, OptionName, tcOptionType, ref  vCount, ref RoleButtonArrey);
                       // Same copy step as the other loaders; when the BLL call throws, RoleButton
                       // keeps whatever an earlier load left in it, and that value goes into the
                       // result array.
                       RoleButton = new System.Collections.Generic.List<string>(RoleButtonArrey);
                   }
                   else
                    {
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.GetDerivativeMVMMarginLoad(out vCount, out RoleButton, RecordNum, AllRecords, OptionName, tcOptionType);
                    }
                    }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.GetDerivativeMVMMarginLoadCompleted != null)) {
                        this.GetDerivativeMVMMarginLoadCompleted(this, new GetDerivativeMVMMarginLoadCompletedEventArgs(new object[] {
                                                mResult,vCount,RoleButton }, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();      
        }

        /// <summary>
        /// Passes all twelve values in the same order on both paths; the doubles and dates go
        /// across without rounding or validation here, and the string result, or null after a
        /// failure, is the only array element.
        /// </summary>
        public void SetDerivativeMVMMarginOprAsync(string exchange, string securitycode, System.DateTime appdate, double margin, double AdditionalLong, double AdditionalShort, double SpecialLong, double SpecialShort, System.DateTime ExpiryDate, double ctxtASMmar, string OptionName, string UserAction, object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                string mResult=null;
                Exception _Exception =null;

                try{
                if(TwoTier)
                    mResult = new BLL.bllDerivativeMVM(CurrentUserObj).SetDerivativeMVMMarginOpr(exchange,securitycode,appdate,margin,AdditionalLong,AdditionalShort,SpecialLong,SpecialShort,ExpiryDate,ctxtASMmar,OptionName,UserAction);
                else{ 
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.SetDerivativeMVMMarginOpr(exchange, securitycode, appdate, margin, AdditionalLong, AdditionalShort, SpecialLong, SpecialShort, ExpiryDate, ctxtASMmar, OptionName, UserAction);
                }
                }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.SetDerivativeMVMMarginOprCompleted != null)) {
                        this.SetDerivativeMVMMarginOprCompleted(this, new SetDerivativeMVMMarginOprCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();
        }

        /// <summary>
        /// Filters with SearchFilter through bllDerivativeMVM.getTelnoFen or the client method of
        /// the same name; no count or RoleButton is involved.
        /// </summary>
        public void getTelnoFenAsync(string SearchFilter, object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                Exception _Exception =null;

                try{
                if (TwoTier)
                        mResult = new BLL.bllDerivativeMVM(CurrentUserObj).getTelnoFen(SearchFilter);
                else {
                    obj = ServiceFactory.CreateMasterClient();
                    mResult = obj.getTelnoFen(SearchFilter);
                    }
                   }
                catch(Exception e) {
                    _Exception =e;      
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getTelnoFenCompleted != null)) {
                        this.getTelnoFenCompleted(this, new getTelnoFenCompletedEventArgs(new object[] {
                                        mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();  

            }


        /// <summary>
        /// Same order split as the pledgee file call: the BLL takes tcAction second, with copies
        /// and company name after it, while the client takes tcAction last. This method's own
        /// parameter order matches the client's.
        /// </summary>
        public void getMVMDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null) {
            this.DelMethod = delegate {
                MasterServiceClient obj;
                Model.clsZipFile mResult=null;
                Exception _Exception =null;

                try{
                if (TwoTier)
                        mResult = new BLL.bllDerivativeMVM(CurrentUserObj).getMVMDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                else{ 
                        obj = ServiceFactory.CreateMasterClient();
                        mResult = obj.getMVMDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                  }
                catch(Exception e) {
                    _Exception =e;       
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.getMVMDosFileCompleted != null)) {
                        this.getMVMDosFileCompleted(this, new getMVMDosFileCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false, userState));
                    }
                }));
            };
            this.DelMethod();
        }
        #endregion
    }
}
