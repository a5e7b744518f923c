/*
 * Each public method runs one data operation and reports its outcome through a completion event
 * instead of a return value. The operation runs synchronously on the calling thread. When TwoTier
 * is true it runs in this process through a new business-layer object built with CurrentUserObj;
 * otherwise it runs through a fresh client from ServiceFactory. Exceptions from either path are
 * caught and passed in the event arguments. The result and any ref/out values are packed into an
 * object array, with cancelled set to false and the caller's userState. The handler is then queued
 * on the WPF dispatcher, so it runs after the method has returned.
 */
namespace FenraTo.QueryDataProxy {
    using System;
    using System.Windows;
    using System.ServiceModel;
    using Model;
    using BLL;
    using System.ServiceModel.Channels;
    
    public partial class QuanevoDataServiceClient : System.ServiceModel.ClientBase<QuanevoDataService>, QuanevoDataService {

        /// <summary>
        /// Despite the name, the query runs on the calling thread, so a slow backend blocks that
        /// thread until getregofsec returns; only the notification is deferred. Handlers receive
        /// the zip result at index 0 and the text returned through lcuccrecofile at index 1.
        /// </summary>
        public void getregofsecAsync(System.DateTime tdStartDate, System.DateTime tdEndDate, string tcStartclientcode, string tcEndclientcode, string tcClientfilter, int tnAngleselection, string tcFirmfilter, string tcoptname, int tnEntireProduct, string tcProductfilter, object userState = null) {
            // Only the remote branch assigns this variable; the in-process branch never touches
            // it.
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;
            // Holds the second output of getregofsec. It is passed by ref in-process and by out
            // remotely; ref needs a value beforehand, which the null assignment below supplies.
            string lcuccrecofile;

            // The lambda below reads these locals, so they must be definitely assigned first. They
            // are also what the handler sees when the call throws before writing them.
            _Exception = null;
            mResult = null;
            lcuccrecofile = null;

            try {
                // TwoTier is read afresh on every call, so changing it takes effect from the next
                // call without affecting one already running.
                if (this.TwoTier == true) {
                    // A new bllmutualfundSM is constructed for each call with CurrentUserObj, so
                    // no instance is reused between calls.
                    mResult = new bllmutualfundSM(this.CurrentUserObj).getregofsec(tdStartDate, tdEndDate, tcStartclientcode, tcEndclientcode, tcClientfilter, tnAngleselection, tcFirmfilter, tcoptname, tnEntireProduct, tcProductfilter, ref lcuccrecofile);
                }
                else {
                    // A new client is requested from ServiceFactory on every call and is used for
                    // this one operation only.
                    client = ServiceFactory.CreateQuanevoDataClient();
                    // With out, the service call must assign lcuccrecofile before it returns
                    // normally, so on success index 1 always holds whatever the service produced.
                    mResult = client.getregofsec(tdStartDate, tdEndDate, tcStartclientcode, tcEndclientcode, tcClientfilter, tnAngleselection, tcFirmfilter, tcoptname, tnEntireProduct, tcProductfilter, out lcuccrecofile);
                }
            }
            catch (Exception e) {
                // Catching here turns any failure from either branch into data. The exception
                // travels in the event args, and mResult stays null because the assignment never
                // completed.
                _Exception = e;
            }
            // The action is posted to the dispatcher of the current WPF Application, so handlers
            // run on its thread after this method returns, even when the caller is on that thread.
            // This line sits outside the try, so anything it throws reaches the caller and no
            // event is raised.
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                // The subscriber check happens when the dispatcher runs the action, not when the
                // call was made. A handler attached in between still receives the result; with
                // none attached, the result is dropped.
                if ((this.getregofsecCompleted != null)) {
                    // false marks the operation as not cancelled. userState is handed back
                    // unchanged, so a caller issuing several requests can match each completion to
                    // its request.
                    this.getregofsecCompleted(this, new getregofsecCompletedEventArgs(new object[] {
                        mResult, lcuccrecofile}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Same flow with bllCashSegmentCumulative as the in-process object. There is no out value,
        /// so the event array holds only the zip result.
        /// </summary>
        public void getGlobalposaddAsync(string tcXmlfile, string OptionType, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllCashSegmentCumulative(this.CurrentUserObj).getGlobalposadd(tcXmlfile, OptionType);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    // tcXmlfile and OptionType are forwarded unchanged, with no checks for null or
                    // empty strings at this level.
                    mResult = client.getGlobalposadd(tcXmlfile, OptionType);
                }
            }
            catch (Exception e) {
                // A failed call leaves index 0 null, so a handler must test the error before using
                // the result.
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getGlobalposaddCompleted != null)) {
                    this.getGlobalposaddCompleted(this, new getGlobalposaddCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Forwards the criteria object and the transaction date to GetDashBoardSelectionCriteria,
        /// on either a bllDashBoard or the service client. The event carries a single zip result.
        /// </summary>
        public void GetDashBoardSelectionCriteriaAsync(Model.modDashBoard vDashBoardCriteria, System.DateTime dTransactiondate, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    // bllDashBoard serves this method and most of the ones below; each call still
                    // constructs its own instance.
                    mResult = new bllDashBoard(this.CurrentUserObj).GetDashBoardSelectionCriteria(vDashBoardCriteria, dTransactiondate);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.GetDashBoardSelectionCriteria(vDashBoardCriteria, dTransactiondate);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetDashBoardSelectionCriteriaCompleted != null)) {
                    this.GetDashBoardSelectionCriteriaCompleted(this, new GetDashBoardSelectionCriteriaCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Both branches call an operation named GetDashBoradClientListTable with the same four
        /// arguments in the same order. The completion array has one element.
        /// </summary>
        public void GetDashBoradClientListTableAsync(int nAngleSelection, string cOrderCriteria, string cMainString, string cSubString, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    // nAngleSelection and the order and search strings reach the backend exactly
                    // as given; any filtering or sorting they imply happens there.
                    mResult = new bllDashBoard(this.CurrentUserObj).GetDashBoradClientListTable(nAngleSelection, cOrderCriteria, cMainString, cSubString);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.GetDashBoradClientListTable(nAngleSelection, cOrderCriteria, cMainString, cSubString);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetDashBoradClientListTableCompleted != null)) {
                    this.GetDashBoradClientListTableCompleted(this, new GetDashBoradClientListTableCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// vClientCode and Optype go straight to GetClientInformation on whichever branch runs.
        /// Nothing here rejects null or empty codes, so they reach the backend as given.
        /// </summary>
        public void GetClientInformationAsync(string vClientCode, string Optype, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).GetClientInformation(vClientCode, Optype);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.GetClientInformation(vClientCode, Optype);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetClientInformationCompleted != null)) {
                    this.GetClientInformationCompleted(this, new GetClientInformationCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Four identifiers are forwarded to GetClientImages. The result arrives as the zip object
        /// at index 0, with no separate out value.
        /// </summary>
        public void GetClientImagesAsync(string vClientCode, int vFirmNo, string vDpBoid, string vSoftwareType, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).GetClientImages(vClientCode, vFirmNo, vDpBoid, vSoftwareType);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.GetClientImages(vClientCode, vFirmNo, vDpBoid, vSoftwareType);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetClientImagesCompleted != null)) {
                    this.GetClientImagesCompleted(this, new GetClientImagesCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Forwards the client code and software type to GetClientNotes and reports one zip result,
        /// following the same error and dispatch rules as the methods above.
        /// </summary>
        public void GetClientNotesAsync(string vClientCode, string vSoftwareType, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).GetClientNotes(vClientCode, vSoftwareType);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.GetClientNotes(vClientCode, vSoftwareType);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetClientNotesCompleted != null)) {
                    this.GetClientNotesCompleted(this, new GetClientNotesCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// The branches differ here. In-process it calls NSDLClientWiseHolding, which takes no
        /// p_cBoidMultiple; the remote DPClientWiseHolding does receive it, so that value only
        /// takes effect when TwoTier is false. Handlers get the zip result at index 0 and the error
        /// text at index 1.
        /// </summary>
        public void DPClientWiseHoldingAsync(System.DateTime p_HoldingDate, System.DateTime p_ClosingDate, string p_FromClientCode, string p_ToClientCode, string p_FinYear, bool p_Ledgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, string p_cBoidMultiple, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;
            string vError;

            _Exception = null;
            mResult = null;
            // vError starts as string.Empty rather than null, so after a thrown exception a
            // handler reading index 1 gets an empty string.
            vError = string.Empty;

            try {
                if (this.TwoTier == true) {
                    // The error text comes back through ref in-process and through out remotely,
                    // but lands in index 1 either way.
                    mResult = new bllDashBoard(this.CurrentUserObj).NSDLClientWiseHolding(p_HoldingDate, p_ClosingDate, p_FromClientCode, p_ToClientCode, p_FinYear, p_Ledgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID, ref vError);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.DPClientWiseHolding(p_HoldingDate, p_ClosingDate, p_FromClientCode, p_ToClientCode, p_FinYear, p_Ledgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID, p_cBoidMultiple, out vError);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.DPClientWiseHoldingCompleted != null)) {
                    this.DPClientWiseHoldingCompleted(this, new DPClientWiseHoldingCompletedEventArgs(new object[] {
                        mResult,
                        vError}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Unlike the other methods, the main result here is a string. The closing date comes back
        /// through the ref or out argument and is placed at index 1.
        /// </summary>
        public void GetCDSLClosingDate22Async(object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            string mResult;
            System.DateTime vClosingDate;

            _Exception = null;
            mResult = null;
            // default(DateTime) is midnight on 1 January of year 1; index 1 holds that value when
            // the call fails before writing the date.
            vClosingDate = default(System.DateTime);

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).GetCDSLClosingDate22(ref vClosingDate);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    // Because the argument is out, a normal return from the service call
                    // guarantees vClosingDate has been assigned.
                    mResult = client.GetCDSLClosingDate22(out vClosingDate);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetCDSLClosingDate22Completed != null)) {
                    this.GetCDSLClosingDate22Completed(this, new GetCDSLClosingDate22CompletedEventArgs(new object[] {
                        mResult,
                        vClosingDate}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Both branches take the same eleven arguments in the same order. In-process calls
        /// NSDLClientWiseTransaction and remote calls DPClientWiseTransaction, with IsNSDL passed
        /// on both. Index 1 carries the error text.
        /// </summary>
        public void DPClientWiseTransactionAsync(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, int p_SortOrder, string p_FinYear, bool p_HoldingLedgerbal, bool p_NoHolding, bool IsNSDL, int vFirmNumber, string vDp_ID, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;
            string vError;

            _Exception = null;
            mResult = null;
            // Same empty-string starting value as the holding method, so a failure shows as a null
            // result with an empty error string plus the exception.
            vError = string.Empty;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).NSDLClientWiseTransaction(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinYear, p_HoldingLedgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID, ref vError);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.DPClientWiseTransaction(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinYear, p_HoldingLedgerbal, p_NoHolding, IsNSDL, vFirmNumber, vDp_ID, out vError);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.DPClientWiseTransactionCompleted != null)) {
                    this.DPClientWiseTransactionCompleted(this, new DPClientWiseTransactionCompletedEventArgs(new object[] {
                        mResult,
                        vError}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// p_SortOrder is a long here, unlike the int in the transaction method. Nine arguments are
        /// forwarded, in-process to NSDLClientWiseLedger and remotely to DPClientWiseLedger, and
        /// the error string comes back at index 1.
        /// </summary>
        public void DPClientWiseLedgerAsync(System.DateTime p_FromTransactionDate, System.DateTime p_ToTransactionDate, string p_FromClientCode, string p_ToClientCode, long p_SortOrder, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;
            string vError;

            _Exception = null;
            mResult = null;
            vError = string.Empty;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).NSDLClientWiseLedger(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, ref vError);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.DPClientWiseLedger(p_FromTransactionDate, p_ToTransactionDate, p_FromClientCode, p_ToClientCode, p_SortOrder, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, out vError);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.DPClientWiseLedgerCompleted != null)) {
                    this.DPClientWiseLedgerCompleted(this, new DPClientWiseLedgerCompletedEventArgs(new object[] {
                        mResult,
                        vError}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// The slip numbers p_FormSlipNo to p_ToSlipNo and the two instruction dates are forwarded
        /// without checking that each start precedes its end. How a reversed range is treated is
        /// left to the backend.
        /// </summary>
        public void DPClientInstructionsAsync(string p_ClientCode, System.DateTime p_FromInstructionDate, System.DateTime p_ToInstructionDate, int p_FormSlipNo, int p_ToSlipNo, string p_SettlementNo, int p_InstructionsType, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;
            string vError;

            _Exception = null;
            mResult = null;
            vError = string.Empty;

            try {
                if (this.TwoTier == true) {
                    // In-process the call goes to NSDLClientInstructions; remotely to
                    // DPClientInstructions with the identical eleven arguments.
                    mResult = new bllDashBoard(this.CurrentUserObj).NSDLClientInstructions(p_ClientCode, p_FromInstructionDate, p_ToInstructionDate, p_FormSlipNo, p_ToSlipNo, p_SettlementNo, p_InstructionsType, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, ref vError);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.DPClientInstructions(p_ClientCode, p_FromInstructionDate, p_ToInstructionDate, p_FormSlipNo, p_ToSlipNo, p_SettlementNo, p_InstructionsType, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, out vError);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.DPClientInstructionsCompleted != null)) {
                    this.DPClientInstructionsCompleted(this, new DPClientInstructionsCompletedEventArgs(new object[] {
                        mResult,
                        vError}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Sixteen arguments are forwarded unchanged. Besides the zip result, the call yields a
        /// signature byte array and an error string.
        /// </summary>
        public void DPClientInformationAsync(string p_ClientCode, bool p_IsHolding, bool p_IsTransaction, bool p_IsLedgerBalance, bool p_IsInstruction, bool p_IsFees, bool p_IsSignature, bool p_IsDemat, bool p_IsRemat, string p_FinancialYear, bool IsNSDL, int vFirmNumber, string vDp_ID, bool vCDSLAllHolding, System.DateTime vCDSLFromDate, System.DateTime vCDSLToDate, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;
            byte[] vSignature;
            string vError;

            _Exception = null;
            mResult = null;
            vError = string.Empty;
            // vSignature starts null, which is what index 2 holds when the call throws before
            // filling it.
            vSignature = null;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).NSDLClientInformation(p_ClientCode, p_IsHolding, p_IsTransaction, p_IsLedgerBalance, p_IsInstruction, p_IsFees, p_IsSignature, p_IsDemat, p_IsRemat, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, vCDSLAllHolding, vCDSLFromDate, vCDSLToDate, ref vSignature, ref vError);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    // The out order is signature then error, matching the ref order of the
                    // in-process NSDLClientInformation call.
                    mResult = client.DPClientInformation(p_ClientCode, p_IsHolding, p_IsTransaction, p_IsLedgerBalance, p_IsInstruction, p_IsFees, p_IsSignature, p_IsDemat, p_IsRemat, p_FinancialYear, IsNSDL, vFirmNumber, vDp_ID, vCDSLAllHolding, vCDSLFromDate, vCDSLToDate, out vSignature, out vError);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.DPClientInformationCompleted != null)) {
                    // The array order is result, error, signature, which differs from the out
                    // argument order. Index 1 is the error text and index 2 the byte array.
                    this.DPClientInformationCompleted(this, new DPClientInformationCompletedEventArgs(new object[] {
                        mResult,
                        vError,
                        vSignature}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// IsNSDL reaches only the remote GetDPParam. The in-process GetNSDLParam takes no such
        /// argument, so with TwoTier set the flag has no effect.
        /// </summary>
        public void GetDPParamAsync(string Clientcode, bool vIsFinanciaYear, bool vIsDpDetails, bool vIsHoldingDates, bool IsNSDL, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;
            string vError;

            _Exception = null;
            mResult = null;
            vError = string.Empty;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).GetNSDLParam(Clientcode, vIsFinanciaYear, vIsDpDetails, vIsHoldingDates, ref vError);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.GetDPParam(Clientcode, vIsFinanciaYear, vIsDpDetails, vIsHoldingDates, IsNSDL, out vError);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetDPParamCompleted != null)) {
                    // As in the other DP methods, index 0 is the zip result and index 1 the error
                    // text.
                    this.GetDPParamCompleted(this, new GetDPParamCompletedEventArgs(new object[] {
                        mResult,
                        vError}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Passes the client code and the MISCDetails object to getMiscDetails and reports one zip
        /// result.
        /// </summary>
        public void getMiscDetailsAsync(string tcClientCode, Model.MISCDetails MISCDataContext, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllDashBoard(this.CurrentUserObj).getMiscDetails(tcClientCode, MISCDataContext);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.getMiscDetails(tcClientCode, MISCDataContext);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.getMiscDetailsCompleted != null)) {
                    this.getMiscDetailsCompleted(this, new getMiscDetailsCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// Uses bllCashDerFinPortfolio in-process. All eight arguments are forwarded in identical
        /// order on both branches, and the event array has one element.
        /// </summary>
        public void GetClientlisttableAsync(int tnAngleselection, int tnDatasessionid, string tcDbfalias, string OrderCriteria, string tcMainstring, string tcSubstring, string tcBackend, string tcFirmFilter, object userState = null) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    mResult = new bllCashDerFinPortfolio(this.CurrentUserObj).GetClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend, tcFirmFilter);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    mResult = client.GetClientlisttable(tnAngleselection, tnDatasessionid, tcDbfalias, OrderCriteria, tcMainstring, tcSubstring, tcBackend, tcFirmFilter);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetClientlisttableCompleted != null)) {
                    this.GetClientlisttableCompleted(this, new GetClientlisttableCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }

        /// <summary>
        /// userState has no default here, unlike every other method in this class, so callers must
        /// pass it explicitly, even as null.
        /// </summary>
        public void GetCashDerFinPortfolioAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, System.DateTime tdPoadate, System.DateTime tdFinancialstartdate, int tnAngleselection, string tcMainstring, string tcSubstring, string tcClientfilter, string tcStartclientcode, string tcEndclientcode, string tcStartclientname, string tcEndclientname, object userState) {
            QuanevoDataServiceClient client;
            Exception _Exception;
            Model.clsZipFile mResult;

            _Exception = null;
            mResult = null;

            try {
                if (this.TwoTier == true) {
                    // The literal "Oracle" is inserted as the sixth argument on both branches,
                    // between tnAngleselection and tcMainstring, so callers cannot choose that
                    // value.
                    mResult = new bllCashDerFinPortfolio(this.CurrentUserObj).GetCashDerFinPortfolio(tdStartdate, tdEnddate, tdPoadate, tdFinancialstartdate, tnAngleselection, "Oracle", tcMainstring, tcSubstring, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
                }
                else {
                    client = ServiceFactory.CreateQuanevoDataClient();
                    // The remote call mirrors the in-process argument list exactly, including the
                    // fixed literal, and the completion carries a single zip result.
                    mResult = client.GetCashDerFinPortfolio(tdStartdate, tdEnddate, tdPoadate, tdFinancialstartdate, tnAngleselection, "Oracle", tcMainstring, tcSubstring, tcClientfilter, tcStartclientcode, tcEndclientcode, tcStartclientname, tcEndclientname);
                }
            }
            catch (Exception e) {
                _Exception = e;
            }
            Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                if ((this.GetCashDerFinPortfolioCompleted != null)) {
                    this.GetCashDerFinPortfolioCompleted(this, new GetCashDerFinPortfolioCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
                }
            }));
        }
    }
}
