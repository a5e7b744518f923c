/*
 * Runs report and email-log requests in the background and reports each result back on the UI
 * thread through a matching Completed event. Each method starts its own thread and then chooses a
 * route from TwoTier. When TwoTier is true it calls a business-logic class directly, built with
 * CurrentUserObj. Otherwise it creates a service client through ServiceFactory and calls the
 * operation of the same or a similar name. Exceptions are caught and stored rather than thrown.
 * The result, any ref/out values, the exception and the caller's userState are packed into an
 * object array in the event args and raised through Application.Current.Dispatcher, so handlers
 * can touch WPF controls.
 */
#pragma warning disable 1591

namespace FenraTo.MISReportProxy {
    using System;
    using System.Windows;
    using System.Collections.Generic;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// Returns at once without a result, and the caller gets the data only by subscribing to
        /// GetFilterDataCompleted before calling. The event args receive a one-element array
        /// holding mResult. Subscribers must check the error first, because mResult is still null
        /// when the call threw.
        /// </summary>
        public void GetFilterDataAsync(int tnignoreswprov, object userState = null) {
            // Each call gets a new dedicated thread rather than a pool thread. Two overlapping
            // calls run in parallel, and their Completed events can fire in either order, so
            // userState is the way to tell them apart.
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                // Declared outside the try so the dispatcher lambda below can hand it to the event
                // args. A null value means the call succeeded.
                System.Exception _Exception = null;
                
                try {
			  // TwoTier and CurrentUserObj are read when the thread runs, not when the method is
			  // called. Changing them in between affects calls that are already queued.
			  if (this.TwoTier) {
                mResult = new BLL.bllClientRiskTemplate(this.CurrentUserObj).GetFilterData(tnignoreswprov);
            }
            else {
                // A fresh client is created for every request and is not reused or closed here, so
                // no connection state carries over between calls.
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.GetFilterData(tnignoreswprov);
            }
            }
            catch (System.Exception e) {
                // Swallowing the exception here is what keeps it off the raw thread, where an
                // unhandled exception would end the process. It surfaces instead as the Error of
                // the completed args.
                _Exception = e;
            }
            // BeginInvoke only queues the work on the UI dispatcher, so this thread ends without
            // waiting for handlers. The handlers always run on the UI thread, whichever route
            // produced the data.
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                // With no subscriber the result and any captured exception are dropped silently,
                // so nothing reports a failure.
                if ((this.GetFilterDataCompleted != null)) {
                // The third argument is the cancelled flag. It is false in every method here
                // because none of them offers a way to cancel.
                this.GetFilterDataCompleted(this, new GetFilterDataCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Passes both dates through unchanged. Nothing here checks that the start date falls
        /// before the end date, so any range rules belong to the BLL or the service.
        /// </summary>
        public void GetProbablespanDetailsAsync(System.DateTime tdStartdate, System.DateTime tdEndDate, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
			  if (this.TwoTier) {
                // Uses bllClientOpeningDate in the in-process route, while the remote route calls
                // GetProbablespanDetails on the service. Both must return the same clsZipFile
                // shape for handlers to work in either mode.
                mResult = new BLL.bllClientOpeningDate(this.CurrentUserObj).GetProbablespanDetails(tdStartdate, tdEndDate);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.GetProbablespanDetails(tdStartdate, tdEndDate);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.GetProbablespanDetailsCompleted != null)) {
                this.GetProbablespanDetailsCompleted(this, new GetProbablespanDetailsCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Produces two values: the returned mResult and a second file object through tcOutputfile.
        /// Both are delivered together in one completed event.
        /// </summary>
        public void getAFLFileExportAsync(System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                // Starts as null and is declared outside the try. If the in-process call assigns
                // it and then throws, handlers still receive that partial value along with the
                // error.
                Model.clsZipFile tcOutputfile = null;
                
                try {
                    if (this.TwoTier) {
                        // The in-process route passes tcOutputfile by ref as the last argument,
                        // but the service route below takes it as out in the first position. When
                        // editing, keep the two argument orders matched to their own signatures.
                        mResult = new BLL.BLLDuplicateEntryReports(this.CurrentUserObj).getAFLFileExport(tdTransactionDate, tdFinancialDate, tcSegmenttype, tcFileName, ref tcOutputfile);
                    }
                    else {
                        MISReportsService client = ServiceFactory.CreateMISReportsClient();
                        mResult = client.getAFLFileExport(out tcOutputfile, tdTransactionDate, tdFinancialDate, tcSegmenttype, tcFileName);
                    }
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                    if ((this.getAFLFileExportCompleted != null)) {
                        // The order of the array is the contract with the event args: index 0 is
                        // mResult and index 1 is tcOutputfile. Reordering it here would swap what
                        // the args' properties return.
                        this.getAFLFileExportCompleted(this, new getAFLFileExportCompletedEventArgs(new object[] {
                                        mResult,
                                        tcOutputfile}, _Exception, false, userState));
                            }
			}));
            }).Start();
            }
        
        /// <summary>
        /// The two int arguments and the account code are forwarded exactly as given to both
        /// routes, so their meaning and valid values are defined by the BLL and the service, not
        /// here.
        /// </summary>
        public void getAuditMFNotionalAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
			  if (this.TwoTier) {
                // A new bllAuditAcGeneralDtls is built for every call with the current user
                // object. The same class also serves the other audit methods below, so nothing is
                // cached between them.
                mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditMFNotional(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditMFNotional(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditMFNotionalCompleted != null)) {
                this.getAuditMFNotionalCompleted(this, new getAuditMFNotionalCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Follows the same pattern with four inputs. Unlike getAuditMFNotionalAsync, it has no
        /// tnIgnoreacctopname argument.
        /// </summary>
        public void getAuditTerminalBrokAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
			  if (this.TwoTier) {
                mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditTerminalBrok(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                // The remote call shares the method name with the BLL call, and the returned
                // clsZipFile goes to handlers as it is.
                mResult = client.getAuditTerminalBrok(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditTerminalBrokCompleted != null)) {
                this.getAuditTerminalBrokCompleted(this, new getAuditTerminalBrokCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Takes only the date range and the account code, with no tnAcctorOperator flag.
        /// </summary>
        public void getAuditStateDetailsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                // The BLL method is named getAuditStateDtls while the service operation is
                // getAuditStateDetails. A rename on either side has to be tracked separately.
                mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditStateDtls(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditStateDetails(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditStateDetailsCompleted != null)) {
                this.getAuditStateDetailsCompleted(this, new getAuditStateDetailsCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Same three-input shape as getAuditStateDetailsAsync, routed to getAuditBenMaster on
        /// either side.
        /// </summary>
        public void getAuditBenMasterAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditBenMaster(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditBenMaster(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditBenMasterCompleted != null)) {
                this.getAuditBenMasterCompleted(this, new getAuditBenMasterCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Same three-input shape again. Only the BLL and service method names and the event
        /// differ.
        /// </summary>
        public void getAuditLockTableAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditLockTable(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditLockTable(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditLockTableCompleted != null)) {
                this.getAuditLockTableCompleted(this, new getAuditLockTableCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Five-input variant matching getAuditMFNotionalAsync, including both int flags.
        /// </summary>
        public void getAuditOpeningBalAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
                    if (this.TwoTier) {
                        // Runs synchronously on the background thread, so a slow BLL query delays
                        // only this request's event and does not block the UI.
                        mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditOpeningBal(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditOpeningBal(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditOpeningBalCompleted != null)) {
                this.getAuditOpeningBalCompleted(this, new getAuditOpeningBalCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Three-input audit request, following the same route selection and the same error capture
        /// as its siblings.
        /// </summary>
        public void getAuditHavalaAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditHavala(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditHavala(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditHavalaCompleted != null)) {
                this.getAuditHavalaCompleted(this, new getAuditHavalaCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Five-input variant. The flag values are forwarded without any defaulting or validation.
        /// </summary>
        public void getAuditBillSumAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditBillSum(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditBillSum(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditBillSumCompleted != null)) {
                this.getAuditBillSumCompleted(this, new getAuditBillSumCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Three-input audit request, routed to getAuditNoDelivery on both the BLL and the service.
        /// </summary>
        public void getAuditNoDeliveryAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, string tcAccountcode, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getAuditNoDelivery(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getAuditNoDelivery(tdAuditstartdate, tdAuditenddate, tcAccountcode);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getAuditNoDeliveryCompleted != null)) {
                this.getAuditNoDeliveryCompleted(this, new getAuditNoDeliveryCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// The widest audit request here, adding OptionType after the two int flags. The string
        /// passes unchanged to both routes, including when it is null.
        /// </summary>
        public void getHrtBlockAuditAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, string OptionType, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
                    if (this.TwoTier) {
                        mResult = new BLL.bllAuditAcGeneralDtls(this.CurrentUserObj).getHrtBlockAudit(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, OptionType);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getHrtBlockAudit(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, OptionType);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getHrtBlockAuditCompleted != null)) {
                this.getHrtBlockAuditCompleted(this, new getHrtBlockAuditCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// The parameter object is read on the background thread after this method returns. The
        /// caller should not change it until getEmailregisterCompleted fires, or the request may
        /// see mixed values.
        /// </summary>
        public void getEmailregisterAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                // The in-process route uses bllEmailLogReg. It is built fresh with the current
                // user object, like every other BLL class in this class.
                mResult = new BLL.bllEmailLogReg(this.CurrentUserObj).getEmailregister(vmodSMSDetailReportparam);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getEmailregister(vmodSMSDetailReportparam);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getEmailregisterCompleted != null)) {
                this.getEmailregisterCompleted(this, new getEmailregisterCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Unlike the other methods, the result here is a string rather than a clsZipFile.
        /// InsertEmailLogCompletedEventArgs must read index 0 as a string.
        /// </summary>
        public void InsertEmailLogAsync(string filePath, string fileName, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                // Stays null when the call throws, so handlers cannot tell a failure from a null
                // return except through the error.
                string mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                // The in-process route goes through bllLDClassLibrary, which is a different BLL
                // class from the one getEmailregisterAsync uses.
                mResult = new BLL.bllLDClassLibrary(this.CurrentUserObj).InsertEmailLog(filePath, fileName);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.InsertEmailLog(filePath, fileName);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.InsertEmailLogCompleted != null)) {
                this.InsertEmailLogCompleted(this, new InsertEmailLogCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Returns a clsZipFile and also reports an operation-type string through p_opType. Both
        /// are delivered in dosEmailLogRegCompleted.
        /// </summary>
        public void dosEmailLogRegAsync(Model.modSMSDetailReportparam vmodSMSDetailReportparam, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                // Starts as an empty string rather than null. If the call throws before setting
                // it, handlers receive the empty string with the error.
                string p_opType = string.Empty;
                
                try {
				if (this.TwoTier) {
                // The BLL takes p_opType by ref after the parameter object, while the service
                // takes it as out ahead of it. Each route must keep its own argument order.
                mResult = new BLL.bllEmailLogReg(this.CurrentUserObj).dosEmailLogReg(vmodSMSDetailReportparam, ref p_opType);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.dosEmailLogReg(out p_opType, vmodSMSDetailReportparam);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.dosEmailLogRegCompleted != null)) {
                // Index 0 holds the file result and index 1 holds p_opType. The order must match
                // what dosEmailLogRegCompletedEventArgs reads.
                this.dosEmailLogRegCompleted(this, new dosEmailLogRegCompletedEventArgs(new object[] {
                            mResult,
                            p_opType}, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Takes no request data, only the optional userState, which is passed back unchanged in
        /// the completed args.
        /// </summary>
        public void getPledgeCodeAsync(object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                // The in-process route uses bllBusinessIntel, so this request does not share a BLL
                // class with the other methods in this class.
                mResult = new BLL.bllBusinessIntel(this.CurrentUserObj).getPledgeCode();
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getPledgeCode();
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getPledgeCodeCompleted != null)) {
                this.getPledgeCodeCompleted(this, new getPledgeCodeCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Mirrors getAFLFileExportAsync: it uses the same BLL class, the same inputs and the same
        /// second output, but calls getomnyfileexp.
        /// </summary>
        public void getomnyfileexpAsync(System.DateTime tdTransactionDate, System.DateTime tdFinancialDate, string tcSegmenttype, string tcFileName, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                // Null until a route sets it. On failure, handlers get null or whatever the
                // in-process call assigned before throwing.
                Model.clsZipFile tcOutputfile = null ;
                
                try {
				if (this.TwoTier) {
                mResult = new BLL.BLLDuplicateEntryReports(this.CurrentUserObj).getomnyfileexp(tdTransactionDate, tdFinancialDate, tcSegmenttype, tcFileName, ref tcOutputfile);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                // As in the AFL export, the out parameter comes first in the service call, while
                // the BLL call takes it as a trailing ref.
                mResult = client.getomnyfileexp(out tcOutputfile, tdTransactionDate, tdFinancialDate, tcSegmenttype, tcFileName);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getomnyfileexpCompleted != null)) {
                // The array order is mResult first and then tcOutputfile, which is the same layout
                // the AFL export's event args rely on.
                this.getomnyfileexpCompleted(this, new getomnyfileexpCompletedEventArgs(new object[] {
                            mResult,
                            tcOutputfile}, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// Besides the date range it forwards PreFinancialYear unchanged. No format check is made
        /// on it here.
        /// </summary>
        public void getInspBookofAccountsAsync(System.DateTime tdStartDate, System.DateTime tdEndDate,string PreFinancialYear, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                
                try {
				if (this.TwoTier) {
                // The in-process route uses bllStockLimit, which the export method below also
                // uses.
                mResult = new BLL.bllStockLimit(this.CurrentUserObj).getInspBookofAccounts(tdStartDate, tdEndDate,PreFinancialYear);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.getInspBookofAccounts(tdStartDate, tdEndDate,PreFinancialYear);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.getInspBookofAccountsCompleted != null)) {
                this.getInspBookofAccountsCompleted(this, new getInspBookofAccountsCompletedEventArgs(new object[] {
                            mResult }, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
        
        /// <summary>
        /// The caller's list is handed directly to the in-process route and read on the background
        /// thread. It should not be modified until ExportInspBookofAccountsCompleted fires.
        /// </summary>
        public void ExportInspBookofAccountsAsync(System.Collections.Generic.List<Model.InspBookofAcctsSC> _listBookAc, object userState = null) {
            new System.Threading.Thread(delegate()
            {
                Model.clsZipFile mResult = null;
                System.Exception _Exception = null;
                // This and vFileDetail are extra outputs, starting as an empty string and null.
                // They stay at those values when the call throws before assigning them.
                string tcBookAcfile= string.Empty;
                Model.clsZipFile vFileDetail= null;
                
                try {
				if (this.TwoTier) {
                // The BLL takes the list first and the two outputs by ref after it. The service
                // call below puts both outs first and the list last.
                mResult = new BLL.bllStockLimit(this.CurrentUserObj).ExportInspBookofAccounts(_listBookAc, ref tcBookAcfile, ref vFileDetail);
            }
            else {
                MISReportsService client = ServiceFactory.CreateMISReportsClient();
                mResult = client.ExportInspBookofAccounts(out tcBookAcfile, out vFileDetail, _listBookAc);
            }
            }
            catch (System.Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(()=> 
            {
                if ((this.ExportInspBookofAccountsCompleted != null)) {
                // The array order is the file result, then the book-of-accounts file name, then
                // the file detail. The event args depend on indices 0, 1 and 2 in exactly this
                // order.
                this.ExportInspBookofAccountsCompleted(this, new ExportInspBookofAccountsCompletedEventArgs(new object[] {
                            mResult,
                            tcBookAcfile,
                            vFileDetail}, _Exception, false, userState));
                        }
            }));
            }).Start();
            }
    }
}

#pragma warning restore 1591
