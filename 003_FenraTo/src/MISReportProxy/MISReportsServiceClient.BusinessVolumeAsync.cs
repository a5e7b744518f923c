/*
 * Starts report requests on background tasks so the caller returns at once. Every method except
 * DosBusinessVolumeAsync passes its arguments to the matching synchronous call on this client
 * inside Task.Factory.StartNew and keeps the task only in a local, so any result or exception
 * stays on that task. DosBusinessVolumeAsync instead calls the service through a new client from
 * ServiceFactory, then queues DosBusinessVolumeCompleted on the application dispatcher with the
 * zipped result, the output type and any error. userState is used only by that method.
 */
namespace FenraTo.MISReportProxy {
    using System;
    using System.Threading.Tasks;
    
    
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        /// <summary>
        /// tnEntrireDate is a float here, while BusinessVolumeAsync and DosBusinessVolumeAsync take
        /// an int of the same name. An int passed in converts implicitly to float, but the float
        /// cannot be passed back where an int is expected without a cast.
        /// </summary>
        public void getInstitutionalMarketDifferenceAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, float tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            // The float goes straight to the synchronous call; the task is held only in t, and
            // nothing here waits on it or reads its result.
            var t = Task.Factory.StartNew(() => getInstitutionalMarketDifference(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tnEntrireDate, tdStartdate, tdEnddate));
            return;
        }
        
        public void BusinessVolumeAsync(string tcExchangeString, string tcProductString, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, object userState = null) {
            // Returns as soon as the task is queued; an exception from BusinessVolume is held on
            // the task and not thrown to the caller.
            var t= Task.Factory.StartNew(() => BusinessVolume(tcExchangeString, tcProductString, tnEntrireDate, tdStartdate, tdEnddate));
            return;
        }
        
        public void DosBusinessVolumeAsync(int tnEntireexchange, int tnEntireProduct, string tcProductCode, string tcProdDesc, string tcExchangecode, int tnEntrireDate, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnFileType, int tncopies, string tcfilename, string OptionType, string tcReportOutput, object userState = null) {
            // Unlike getClientDetailsAsync, this runs on a Task rather than a dedicated thread and
            // has no in-process path, because TwoTier is not checked.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Filled by the out parameter; if the call throws first, it and mResult keep these
                // defaults, and both still reach the event args, result first and output type
                // second.
                string p_OutputType = default(string);
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    // A new client is made per call, so concurrent calls share no client.
                    mResult = ServiceFactory.CreateMISReportsClient().DosBusinessVolume(out p_OutputType, tnEntireexchange, tnEntireProduct, tcProductCode, tcProdDesc, tcExchangecode, tnEntrireDate, tdStartdate, tdEnddate, tnFileType, tncopies, tcfilename, OptionType, tcReportOutput);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                // Application.Current must be non-null when the task ends, because the handler is
                // queued through its dispatcher to run on the user-interface thread.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    // Checked when the dispatcher runs this, so a handler attached after the call
                    // started still gets the result.
                    if (this.DosBusinessVolumeCompleted != null) {
                        this.DosBusinessVolumeCompleted(this, new DosBusinessVolumeCompletedEventArgs(new object[] {
                                mResult, p_OutputType}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void getAuditCollateralDetailsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, int tnCollType, object userState = null) {
            // Arguments pass through in the order received, so their order must match the
            // synchronous call's order.
            var t= Task.Factory.StartNew(() => getAuditCollateralDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname, tnCollType));
            return;
        }
        
        /// <summary>
        /// The parameters follow the same order as getAuditDematAsync, with different names. Keep
        /// the two in step if either one changes.
        /// </summary>
        public void getAuditTransactionChangesAsync(System.DateTime vAuditStartDate, System.DateTime vAuditEndDate, int vOperator, string vAccountFilter, int vIgnoreAcctOpnName, int vAcctorOperator, string vExchangeFilter, string vBookTypeFilter, string vSettlementFilter, string vOperation, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditTransactionChanges(vAuditStartDate, vAuditEndDate, vOperator, vAccountFilter, vIgnoreAcctOpnName, vAcctorOperator, vExchangeFilter, vBookTypeFilter, vSettlementFilter, vOperation));
            return;
        }
        
        public void getAuditFatcaDetailsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, int tnIgnoreacctopname, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditFatcaDetails(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tnIgnoreacctopname));
            return;
        }
        
        /// <summary>
        /// getAuditJobbingDtlsAsync and getAuditDeliveryDtlsAsync take identical parameter lists,
        /// so a call meant for one compiles against the other as well.
        /// </summary>
        public void getAuditJobbingDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType, object userState = null) {
            var t= Task.Factory.StartNew(() => getAuditJobbingDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType));
            return;
        }
        
        public void getAuditDeliveryDtlsAsync(System.DateTime tdAuditstartdate, System.DateTime tdAuditenddate, int tnAcctorOperator, string tcAccountcode, string tcOptionType, object userState = null) {
            // Same shape as getAuditJobbingDtlsAsync, but it forwards to getAuditDeliveryDtls.
            var t= Task.Factory.StartNew(() => getAuditDeliveryDtls(tdAuditstartdate, tdAuditenddate, tnAcctorOperator, tcAccountcode, tcOptionType));
            return;
        }
    }
}
