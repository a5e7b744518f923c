/*
 * Wraps a set of synchronous master-data operations in an event-based asynchronous style: each
 * method does the work, then reports the outcome by raising a matching Completed event. The
 * TwoTier member picks the path. When it is set, a business-logic object is built with
 * CurrentUserObj and called in-process; otherwise ServiceFactory supplies a new
 * MasterServiceClient and the same operation is called on the service. Any exception from that
 * call is caught and kept. A lambda queued on the WPF application dispatcher then packs the
 * results into an object array and raises the event on the UI thread. Several methods also write
 * the shared RoleButton and RoleButtonArrey members, which the queued lambda reads only when it
 * runs.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Windows;
using Model;
using FenraTo;



namespace FenraTo.MasterProxy {
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<MasterProxy.MasterService>, MasterProxy.MasterService {
        
        /// <summary>
        /// This is the only method here that moves the work off the calling thread:
        /// Task.Factory.StartNew runs the lookup on a thread-pool thread and the method returns at
        /// once. The result still reaches handlers on the UI thread through the dispatcher.
        /// </summary>
        public void getScripexbooktypeAsync(string tcCode, string tnMarket, string tcScripcode, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The result stays null when the call throws, so handlers get a null result
                // together with the exception.
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // TwoTier is read inside the task, so the branch follows the member's value at
                    // the moment the task runs, not at the moment of the call.
                    if (TwoTier)
                        mResult = new BLL.bllCompBookTyp(CurrentUserObj).getScripexbooktype(tcScripcode);
                    else
                        mResult = ServiceFactory.CreateMasterClient().getScripexbooktype(tcScripcode);
                }
                catch (System.Exception e) {
                    // Nothing waits on the task that StartNew returns. An exception left to escape
                    // here would never reach a handler, so it is kept and passed along with the
                    // event instead.
                    _Exception = e;
                }
                // BeginInvoke only queues the lambda. Handlers therefore run on the UI thread,
                // where they may touch WPF controls, after the dispatcher reaches this item.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // The handler check happens when the queued lambda runs, not when the call
                    // starts. A handler attached in the meantime still receives this result; with
                    // no handler, the result is dropped.
                    if (this.getScripexbooktypeCompleted != null) {
                        this.getScripexbooktypeCompleted(this, new getScripexbooktypeCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }





        

        /// <summary>
        /// The lookup runs synchronously on the caller's thread, so this method returns only after
        /// the BLL or service call has finished. The Completed event is raised later, when the
        /// dispatcher processes the queued lambda. The event's results are, in order, the
        /// clsZipFile result, the record count and the role-button list.
        /// </summary>
        public void getScripCodedetailsAsync(Nullable<int> vRecordnumber, bool AllRecords, string tcOptionType, object userState = null) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            // The count starts at 0, so the event still carries an int when the call throws before
            // supplying one.
            int vCount = 0;

            try {
                if (TwoTier) {
                    BLL.bllCompBookTyp lobjCompBookTyp = new BLL.bllCompBookTyp(CurrentUserObj);
                    // The in-process path returns the role buttons as an array into the shared
                    // RoleButtonArrey. That array is then copied into RoleButton because the event
                    // carries a list. If the array is null, the List constructor throws
                    // ArgumentNullException, and the catch turns that into the event's exception.
                    mResult = lobjCompBookTyp.getScripCodedetails(vRecordnumber, AllRecords, tcOptionType, out vCount,out RoleButtonArrey);
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    // The service operation takes its out parameters first and writes the list
                    // straight into RoleButton, so no array copy is needed on this path.
                    mResult = Proxymaster.getScripCodedetails(out vCount,out RoleButton, vRecordnumber, AllRecords, tcOptionType);
                }

            }
            catch (Exception e) {
                _Exception = e;
            }

            // The lambda reads the RoleButton member when it runs, not a copy taken now. If
            // another method on this client sets RoleButton before this item is dispatched, this
            // event carries that later value.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getScripCodedetailsCompleted != null)) {
                    // Handlers unpack this array by position, so the order result, count, roles
                    // must match what getScripCodedetailsCompletedEventArgs expects.
                    object[] args = new object[] {
                        mResult, vCount, RoleButton};
                    this.getScripCodedetailsCompleted(this, new getScripCodedetailsCompletedEventArgs(args, _Exception, false, userState));
                }
            }));
        }





        

        /// <summary>
        /// Same pattern with a single clsZipFile result. The search string is passed unchanged to
        /// whichever path TwoTier selects.
        /// </summary>
        public void ScripSearchAsync(string tcmainstring, object userState = null) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try {
                if (TwoTier) {
                    BLL.bllCompBookTyp lobjCompBookTyp = new BLL.bllCompBookTyp(CurrentUserObj);
                    // The in-process path builds a new bllCompBookTyp for each call, bound to the
                    // current CurrentUserObj.
                    mResult = lobjCompBookTyp.ScripSearch(tcmainstring);
                }
                else {
                    // Each service call asks ServiceFactory for a new client instance of this same
                    // class and calls its synchronous operation.
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.ScripSearch(tcmainstring);
                }

            }
            catch (Exception e) {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.ScripSearchCompleted != null)) {
                    object[] args = new object[] {
                        mResult};
                    this.ScripSearchCompleted(this, new ScripSearchCompletedEventArgs(args, _Exception, false, userState));
                }
            }));
        }


        

        /// <summary>
        /// Sends the scrip code and its XML file content to the add operation. The string it
        /// returns is passed to handlers unchanged, or null if the call threw.
        /// </summary>
        public void ScripexbooktypeaddAsync(string tcScripcode, string tcScripxmlfile, object userState = null) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (TwoTier) {
                    BLL.bllCompBookTyp lobjCompBookTyp = new BLL.bllCompBookTyp(CurrentUserObj);
                    mResult = lobjCompBookTyp.Scripexbooktypeadd(tcScripcode, tcScripxmlfile);
                }
                else {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.Scripexbooktypeadd(tcScripcode, tcScripxmlfile);
                }

            }
            catch (Exception e) {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.ScripexbooktypeaddCompleted != null)) {
                    object[] args = new object[] {
                        mResult};
                    this.ScripexbooktypeaddCompleted(this, new ScripexbooktypeaddCompletedEventArgs(args, _Exception, false, userState));
                }
            }));
        }





        /// <summary>
        /// Returns two values: the clsZipFile result and the role-button list, with no record
        /// count.
        /// </summary>
        public void getReciptExsitingDetailsAsync(object userState = null) {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try {
                if (TwoTier) {
                    BLL.bllReciptExsiting lobjReciptExsiting = new BLL.bllReciptExsiting(CurrentUserObj);
                    // As in the other role-aware methods, the array goes through the shared
                    // RoleButtonArrey before being copied into RoleButton.
                    mResult = lobjReciptExsiting.getReciptExsitingDetails(out RoleButtonArrey);
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.getReciptExsitingDetails(out RoleButton);
                }

            }
            catch (Exception e) {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getReciptExsitingDetailsCompleted != null)) {
                    object[] args = new object[] {
                        mResult, RoleButton};
                    this.getReciptExsitingDetailsCompleted(this, new getReciptExsitingDetailsCompletedEventArgs(args, _Exception, false, userState));
                }
            }));
        }

        

        /// <summary>
        /// All five values are forwarded in the same order to both paths. UserAction reaches the
        /// BLL or service untouched, and any choice between insert and update happens there.
        /// </summary>
        public void InsertUpdateReceiptAsync(string tcCode, string tcDesc, int tnreprocess, int tnhoreprocess, string UserAction, object userState = null) {
            string mResult = null;
            Exception _Exception = null;
            try {
                if (TwoTier) {
                    BLL.bllReciptExsiting lobjReciptExsiting = new BLL.bllReciptExsiting(CurrentUserObj);
                    mResult = lobjReciptExsiting.InsertUpdateReceipt(tcCode, tcDesc, tnreprocess, tnhoreprocess, UserAction);
                }
                else {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.InsertUpdateReceipt(tcCode, tcDesc, tnreprocess, tnhoreprocess, UserAction);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.InsertUpdateReceiptCompleted != null)) {
                    object[] args = new object[] {
                        mResult};
                    this.InsertUpdateReceiptCompleted(this, new InsertUpdateReceiptCompletedEventArgs(args, _Exception, false, userState));
                }
            }));
        }



     
        /// <summary>
        /// Although the name concerns exchanges and branches, the in-process path uses
        /// bllBeneficiaryIDMap. The result is a single clsZipFile.
        /// </summary>
        public void getExchangesBranchAsync(object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllBeneficiaryIDMap lobjbllBeneficiaryIDMap = new BLL.bllBeneficiaryIDMap(CurrentUserObj);
                    mResult = lobjbllBeneficiaryIDMap.getExchangesBranch();
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.getExchangesBranch();
                }

            }
            catch (Exception ex)
            {
                _Exception = ex;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getExchangesBranchCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.getExchangesBranchCompleted(this, new getExchangesBranchCompletedEventArgs(results, _Exception, false, userState));
                }
            }));

        }

       
      
        /// <summary>
        /// Forwards the exchange, branch and the two DP values in the same order to both paths. The
        /// string result, or null on failure, is the event's only value.
        /// </summary>
        public void SetBeneFiciaryIDMapAsync(string ExchangeCode, string BranchCode, string DPID, string DPCODE, object userState = null)
        {
            string mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllBeneficiaryIDMap lobjbllBenf = new BLL.bllBeneficiaryIDMap(CurrentUserObj);
                    mResult = lobjbllBenf.SetBeneFiciaryIDMap(ExchangeCode, BranchCode, DPID, DPCODE);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.SetBeneFiciaryIDMap(ExchangeCode, BranchCode, DPID, DPCODE);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.SetBeneFiciaryIDMapCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.SetBeneFiciaryIDMapCompleted(this, new SetBeneFiciaryIDMapCompletedEventArgs(results, _Exception, false, userState));
                }
            }));

        }
        
       

        
        /// <summary>
        /// Same shape as getScripCodedetailsAsync: result, record count and role buttons. The
        /// in-process method is named GetPOAIdMaster, while the service operation is
        /// getPOAIDMaster.
        /// </summary>
        public void getPOAIDMasterAsync(Nullable<int> RecordNum, bool AllRecords, string tcOptionType, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            // The count defaults to 0 so the boxed value in the event array is defined even on
            // failure.
            int vCount = 0;
            try
            {
                if (TwoTier)
                {
                    BLL.bllPOAIDMaster lobjPOAidMaster = new BLL.bllPOAIDMaster(CurrentUserObj);
                    mResult = lobjPOAidMaster.GetPOAIdMaster(RecordNum, AllRecords, tcOptionType, out vCount,out RoleButtonArrey);
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.getPOAIDMaster(out vCount,out RoleButton, RecordNum, AllRecords, tcOptionType);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getPOAIDMasterCompleted != null)) {
                    object[] args = new object[] {
                        mResult, vCount, RoleButton};
                    this.getPOAIDMasterCompleted(this, new getPOAIDMasterCompletedEventArgs(args, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// userState has no default here, so callers must pass it, even as null.
        /// </summary>
        public void getPOAIDDosFileAsync(string tcOutputFileName, string tcAction, int tnNoOfCopies, string tcCompnayName, object userState)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllPOAIDMaster lobjPOAidMaster = new BLL.bllPOAIDMaster(CurrentUserObj);
                    // The business-logic method takes the action second: file name, action,
                    // copies, company.
                    mResult = lobjPOAidMaster.getPOAIdDosFile(tcOutputFileName, tcAction, tnNoOfCopies, tcCompnayName);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    // The service operation takes the same values in a different order: file name,
                    // copies, company, action. Keep both calls in step when changing parameters.
                    mResult = Proxymaster.getPOAIDDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }

            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getPOAIDDosFileCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.getPOAIDDosFileCompleted(this, new getPOAIDDosFileCompletedEventArgs(results, _Exception, false, userState));
                }
            }));
        }

      

        /// <summary>
        /// The POAIDMasterEntity is handed over as is to either path, together with the action and
        /// option strings. The string result, or null on failure, is the event's only value.
        /// </summary>
        public void GetPOAIDDetailsAsync(Model.POAIDMasterEntity vPOAIdParam, string UserAction, string OptionType, object userState = null)
        {
            string mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllPOAIDMaster lobjPOAidMaster = new BLL.bllPOAIDMaster(CurrentUserObj);
                    mResult = lobjPOAidMaster.GetPOAIDDetails(vPOAIdParam, UserAction, OptionType);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    // On this path the entity travels through the service call rather than being
                    // used directly in-process.
                    mResult = Proxymaster.GetPOAIDDetails(vPOAIdParam, UserAction, OptionType);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetPOAIDDetailsCompleted != null)) {
                    object[] args = new object[] {
                        mResult};
                    this.GetPOAIDDetailsCompleted(this, new GetPOAIDDetailsCompletedEventArgs(args, _Exception, false, userState));
                }
            }));
        }


        

        /// <summary>
        /// The in-process path for cheque-bounce data uses bllNarrationMaster. The event carries
        /// the clsZipFile result and the role-button list.
        /// </summary>
        public void getChqbouncemasterAsync(object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllNarrationMaster lobjchqbouncemaster = new BLL.bllNarrationMaster(CurrentUserObj);
                    // Writes through the shared RoleButtonArrey and then copies it into
                    // RoleButton, just as the other role-aware methods do.
                    mResult = lobjchqbouncemaster.getChqbouncemaster(out RoleButtonArrey);
                    RoleButton = new List<string>(RoleButtonArrey);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.getChqbouncemaster(out RoleButton);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getChqbouncemasterCompleted != null)) {
                    object[] results = new object[] {
                        mResult,RoleButton};
                    this.getChqbouncemasterCompleted(this, new getChqbouncemasterCompletedEventArgs(results, _Exception, false, userState));
                }
            }));
        }



        
        /// <summary>
        /// Returns two string lists: the role values and the role buttons. There is no clsZipFile
        /// result.
        /// </summary>
        public void RoleCheckforReqprocmastAsync(object userState = null)
        {
            string[] Roleext=null;
            // The list starts empty rather than null, so handlers get an empty list when the call
            // fails before it is replaced.
            List<string> results = new List<string>();
            Exception _Exception = null;
           
            
            try
            {
                if (TwoTier)
                {
                    BLL.bllRequestProcessMaster lobjRequestprocMas = new BLL.bllRequestProcessMaster(CurrentUserObj);
                    // The in-process RoleCheck returns an array, with the buttons as an out array.
                    // Both are copied into lists below; a null for either makes the List
                    // constructor throw, which the catch records.
                    Roleext = lobjRequestprocMas.RoleCheck(out RoleButtonArrey);
                    RoleButton = new List<string>(RoleButtonArrey);
                    results = new List<string>(Roleext);
                   
                    
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    // The service operation already returns a List, so no conversion is needed on
                    // this path.
                    results = Proxymaster.RoleCheckforReqprocmast(out RoleButton);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.RoleCheckforReqprocmastCompleted != null))
                {
                    // Named results1 because results already holds the role list. Position 0 is
                    // that list and position 1 is RoleButton, read when the lambda runs.
                    object[] results1 = new object[] {
                        results,RoleButton};
                    this.RoleCheckforReqprocmastCompleted(this, new RoleCheckforReqprocmastCompletedEventArgs(results1, _Exception, false, userState));
                }
            }));
        }

        

       

        /// <summary>
        /// The in-process method is GetData and the service operation is Getdata. Both yield a
        /// single clsZipFile for the event.
        /// </summary>
        public void GetdataAsync(object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllRequestProcessMaster lobjRequestprocMas = new BLL.bllRequestProcessMaster(CurrentUserObj);
                    mResult = lobjRequestprocMas.GetData();
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.Getdata();
                }

            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetdataCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.GetdataCompleted(this, new GetdataCompletedEventArgs(results, _Exception, false, userState));
                }
            }));
        }

        

        /// <summary>
        /// The ProcessMasterSC object, firm number and action are forwarded unchanged in the same
        /// order to both paths. The string result goes to handlers.
        /// </summary>
        public void InsertRequestprocMasAsync(Model.ProcessMasterSC _lstobj, string tcFirmNumber, string useraction, object userState = null)
        {
            string mResult = null;
            Exception _Exception = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllRequestProcessMaster lobjRequestprocMas = new BLL.bllRequestProcessMaster(CurrentUserObj);
                    mResult = lobjRequestprocMas.InsertRequestprocMas(_lstobj, tcFirmNumber, useraction);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.InsertRequestprocMas(_lstobj, tcFirmNumber, useraction);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.InsertRequestprocMasCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.InsertRequestprocMasCompleted(this, new InsertRequestprocMasCompletedEventArgs(results, _Exception, false, userState));
                
                }
            }));
        }
      


        
        /// <summary>
        /// Passes a file name and option name and receives a clsZipFile, not a status string, as
        /// the event's only value.
        /// </summary>
        public void InsertCodeChangeAsync(string FileName, string optionName, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllCodeChange lobjCodeChange = new BLL.bllCodeChange(CurrentUserObj);
                    mResult = lobjCodeChange.InsertCodeChange(FileName, optionName);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.InsertCodeChange(FileName, optionName);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.InsertCodeChangeCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.InsertCodeChangeCompleted(this, new InsertCodeChangeCompletedEventArgs(results, _Exception, false, userState));
                
                }
            }));
        }

       
        /// <summary>
        /// Same shape as RoleCheckforReqprocmastAsync, plus an option name. Note the argument
        /// order: the in-process call takes the out array first and the option second, and the
        /// service call does the same with RoleButton.
        /// </summary>
        public void RoleCheckAsync(string OptionName, object userState = null)
        {
            string[] Roleext = null;
            List<string> results = new List<string>();
            Exception _Exception = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllCodeChange lbllcodechange = new BLL.bllCodeChange(CurrentUserObj);
                    Roleext = lbllcodechange.RoleCheck(out RoleButtonArrey, OptionName);
                    RoleButton = new List<string>(RoleButtonArrey);
                    // The roles array is copied after RoleButton. If either copy throws, results
                    // stays the empty list created above.
                    results = new List<string>(Roleext);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    results = Proxymaster.RoleCheck(out RoleButton, OptionName);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.RoleCheckCompleted != null))
                {
                    object[] results1 = new object[] {
                        results,RoleButton};
                    this.RoleCheckCompleted(this, new RoleCheckCompletedEventArgs(results1, _Exception, false, userState));
                }
            }));
        }

        

        
        /// <summary>
        /// Both dates and the option name are forwarded unchanged. The in-process method is
        /// GetDetailsfromtblbrchreq and the service operation is GetDetailsfromtbl.
        /// </summary>
        public void GetDetailsfromtblAsync(System.DateTime ldStartDate, System.DateTime ldEndDate, string OptionName, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCodeChange lobjCodeChange = new BLL.bllCodeChange(CurrentUserObj);
                    mResult = lobjCodeChange.GetDetailsfromtblbrchreq(ldStartDate, ldEndDate, OptionName);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.GetDetailsfromtbl(ldStartDate, ldEndDate, OptionName);
                }

            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetDetailsfromtblCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.GetDetailsfromtblCompleted(this, new GetDetailsfromtblCompletedEventArgs(results, _Exception, false, userState));
                
                }
            }));
        }



     
        /// <summary>
        /// Carries an imported list of ModClientCodeChange rows along with the option name. The
        /// event it raises is GetDetailsfromImpCompleted, not one named after this method, and
        /// userState has no default.
        /// </summary>
        public void GetDetailsfromImportAsync(string OptionName, List<Model.ModClientCodeChange> lstClientcode, object userState)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCodeChange lobjCodeChange = new BLL.bllCodeChange(CurrentUserObj);
                    mResult = lobjCodeChange.GetDetailsfromImport(OptionName, lstClientcode);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    // The service operation is named GetDetailsfromImp and takes the same two
                    // arguments in the same order as the in-process GetDetailsfromImport.
                    mResult = Proxymaster.GetDetailsfromImp(OptionName,lstClientcode);
                }
            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetDetailsfromImpCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.GetDetailsfromImpCompleted(this, new GetDetailsfromImpCompletedEventArgs(results, _Exception, false, userState));
                
                }
            }));
        }

        

        /// <summary>
        /// Looks up scrip codes for the given substring through bllCodeChange or the service. The
        /// single clsZipFile result, or null on failure, goes to handlers.
        /// </summary>
        public void getScripCodeAsync(string tcSubString, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCodeChange lobjCodeChange = new BLL.bllCodeChange(CurrentUserObj);
                    mResult = lobjCodeChange.getScripCode(tcSubString);

                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.getScripCode(tcSubString);
                }

            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getScripCodeCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.getScripCodeCompleted(this, new getScripCodeCompletedEventArgs(results, _Exception, false, userState));
                
                }
            }));
        }

        

        /// <summary>
        /// Checks the given branch code through bllCodeChange or the service. The returned string
        /// is passed to handlers unchanged, or null if the call threw.
        /// </summary>
        public void CheckActiveBranchAsync(string lcBranchCode, object userState = null)
        {
            string mResult = null;
            Exception _Exception = null;
            try
            {
                if (TwoTier)
                {
                    BLL.bllCodeChange lobjCodeChange = new BLL.bllCodeChange(CurrentUserObj);
                    mResult = lobjCodeChange.CheckActiveBranch(lcBranchCode);

                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.CheckActiveBranch(lcBranchCode);
                }

            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.CheckActiveBranchCompleted != null))
                {
                    object[] results = new object[] {
                        mResult};
                    this.CheckActiveBranchCompleted(this, new CheckActiveBranchCompletedEventArgs(results, _Exception, false, userState));
                
                }
            }));
        }

        
        
        /// <summary>
        /// Forwards the search string and substring in the same order to both paths. As in every
        /// method here, only failures of the call itself reach the event's exception, because the
        /// dispatcher step sits outside the try.
        /// </summary>
        public void SearchAccountTableAsync(string lcSearchstring, string lcSubString, object userState = null)
        {
            Model.clsZipFile mResult = null;
            Exception _Exception = null;

            try
            {
                if (TwoTier)
                {
                    BLL.bllCodeChange lobjCodeChange = new BLL.bllCodeChange(CurrentUserObj);
                    mResult = lobjCodeChange.SearchAccountTable(lcSearchstring, lcSubString);
                }
                else
                {
                    MasterServiceClient Proxymaster = ServiceFactory.CreateMasterClient();
                    mResult = Proxymaster.SearchAccountTable(lcSearchstring, lcSubString);
                }

            }
            catch (Exception e)
            {
                _Exception = e;
            }

            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.SearchAccountTableCompleted != null)) {
                    object[] results = new object[] {
                        mResult};
                    this.SearchAccountTableCompleted(this, new SearchAccountTableCompletedEventArgs(results, _Exception, false, userState));
                
                }
            }));
        }
    }
}
