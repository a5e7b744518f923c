/*
 * Lets callers start service operations without waiting for them, as extra members of the
 * generated WCF client Service1Client. Each method wraps one synchronous operation on the service
 * contract: it queues a task with Task.Factory.StartNew, and that task calls the same-named
 * operation on base.Channel with the arguments unchanged. The method returns once the task is
 * queued. No result, ref value or out value reaches the caller, and the events below are only
 * declared.
 */
namespace FenraTo.ServiceReference1 {
    using System;
    
    
    public partial class Service1Client : System.ServiceModel.ClientBase<Service1>, Service1 {
        
        /// <summary>
        /// Each completion event carries its own EventArgs type, so a handler must match the
        /// signature of the operation it follows.
        /// </summary>
        public event System.EventHandler<getSettlementmasterCompletedEventArgs> getSettlementmasterCompleted;
        public event System.EventHandler<getsetupparametersCompletedEventArgs> getsetupparametersCompleted;
        public event System.EventHandler<LD_SetJob_CollCompletedEventArgs> LD_SetJob_CollCompleted;
        public event System.EventHandler<LD_SetJobCompletedEventArgs> LD_SetJobCompleted;
        public event System.EventHandler<GetDateCompletedEventArgs> GetDateCompleted;
        
        /// <summary>
        /// DebuggerStepThrough makes the debugger step over this wrapper rather than into it, and
        /// the same holds for each method below.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_KYCDatatableAsync(string p_SQL, string p_UserName, string p_Password, string p_Datastring, string tcFirmnumber, string tcFinancialyear, string p_Error, object userState = null) {
            // The anonymous delegate takes no arguments, so StartNew treats it as an Action and
            // runs it as a task on the factory's scheduler, while this method returns immediately.
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The ref argument binds to p_Error as captured by the delegate. Because the
                // caller passed that string by value, anything the service writes back stays in
                // the captured copy.
                base.Channel.LD_KYCDatatable(p_SQL, p_UserName, p_Password, p_Datastring, tcFirmnumber, tcFinancialyear, ref p_Error);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_DatatableAsync(byte[] p_value, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The byte array is passed by reference, and the channel reads it only when the
                // task runs. Changes the caller makes to its contents after this method returns
                // but before the call is serialized would therefore be sent.
                base.Channel.LD_Datatable(p_value, ref p_Error);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_DataSetAsync(byte[] p_value, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.LD_DataSet(p_value, ref p_Error);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_GetbrokerageOnlineOfflineAsync(string tcFirmfilter, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBranchFilter, string tcProductFilter, string tcUserid, string tcUserpass, string lcDataString, string tcFirmnumber, string tcFinancialyear, string lcXmlFileName, string p_Error, string p_Date, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // This operation returns two ref strings, p_Error and p_Date. Both land in the
                // delegate's captured parameters, and the DateTime arguments were already copied
                // when the method was called.
                base.Channel.LD_GetbrokerageOnlineOffline(tcFirmfilter, tdStartdate, tdEnddate, tcBranchFilter, tcProductFilter, tcUserid, tcUserpass, lcDataString, tcFirmnumber, tcFinancialyear, lcXmlFileName, ref p_Error, ref p_Date);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_GetServicetaxPayableAsync(System.DateTime tdFromdate, System.DateTime tdTodate, string tcScripcharges, string tcTrxCharges, string tcSebifees, string tcMultifirm, string tcUserid, string tcUserpass, string tcFinancialyear, string lcDataString, string tcFirmnumber, string p_Error, string p_Date, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The argument order differs from the brokerage call above: tcFinancialyear comes
                // before lcDataString, then tcFirmnumber. All three are strings, so a swap would
                // still compile.
                base.Channel.LD_GetServicetaxPayable(tdFromdate, tdTodate, tcScripcharges, tcTrxCharges, tcSebifees, tcMultifirm, tcUserid, tcUserpass, tcFinancialyear, lcDataString, tcFirmnumber, ref p_Error, ref p_Date);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_GetNrifileExportAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, string tcBankCode, string tcStartClientCode, string tcEndClientCode, string tcFirmnumber, string tcBankAccount, string tcFileFormat, string tcFinancialyear, int tnUccClientCategory, string tcUserid, string tcUserpass, string lcDataString, string p_Error, string p_Date, int tnExportTerminalcode, int tnConsolidate, int tnClearing, int tnClubpurchasesales, string tcStartFamilyCode, string tcEndFamilyCode, string tcBranchCode, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The out argument comes first in the contract and is declared inline, so
                // loNriDetails exists only inside the delegate. The four int arguments and the
                // family and branch codes follow the two ref strings.
                base.Channel.LD_GetNrifileExport(out Model.clsZipFile loNriDetails, tdStartdate, tdEnddate, tcBankCode, tcStartClientCode, tcEndClientCode, tcFirmnumber, tcBankAccount, tcFileFormat, tcFinancialyear, tnUccClientCategory, tcUserid, tcUserpass, lcDataString, ref p_Error, ref p_Date, tnExportTerminalcode, tnConsolidate, tnClearing, tnClubpurchasesales, tcStartFamilyCode, tcEndFamilyCode, tcBranchCode);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_DalvezoInterfaceAsync(string p_Str, string lcDataString, string P_Msg, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The ref argument here is the message string P_Msg rather than an error string,
                // but it is handled the same way.
                base.Channel.LD_DalvezoInterface(p_Str, lcDataString, ref P_Msg);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void DeleteLayoutAsync(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // DeleteLayout and RestoreLayout take identical parameters and differ only in the
                // operation they call on the channel.
                base.Channel.DeleteLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void RestoreLayoutAsync(string lcSqluser, string lcSQlpassword, int lnReportId, string lcReportName, string lcDataString, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.RestoreLayout(lcSqluser, lcSQlpassword, lnReportId, lcReportName, lcDataString, ref p_Error);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_GetNorkomMastAsync(int tnEntireDate, int tnEntireModified, System.DateTime tdFromDate, System.DateTime tdToDate, int tnEntireBranch, string tcBrcode, int tnEntireRegion, string tcRegCode, string tcFirmnumber, string tcDatastring, string tcUserid, string tcUserpass, string tcFinancialyear, string tcXmlFileName, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // The integer tn arguments are passed straight through, and this wrapper gives
                // them no meaning.
                base.Channel.LD_GetNorkomMast(tnEntireDate, tnEntireModified, tdFromDate, tdToDate, tnEntireBranch, tcBrcode, tnEntireRegion, tcRegCode, tcFirmnumber, tcDatastring, tcUserid, tcUserpass, tcFinancialyear, tcXmlFileName, ref p_Error);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_NorkomExportAsync(string p_Str, string tcFirmnumber, string lcDataString, string tcUserid, string tcUserpass, string tcFinancialyear, string P_Msg, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                base.Channel.LD_NorkomExport(p_Str, tcFirmnumber, lcDataString, tcUserid, tcUserpass, tcFinancialyear, ref P_Msg);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void AccruedrealizedAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartvallan, int tnEndvallan, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFirmnumber, string tcFinancialyear, string tcDatastring, string tcUserid, string tcUserpass, string lcDataString, string tcDatacriteria, string tcExchangeoperation, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Both tcDatastring and lcDataString are forwarded, in that order. Since both are
                // strings, mixing them up would compile without warning, so keep this order in
                // line with the contract.
                base.Channel.Accruedrealized(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartvallan, tnEndvallan, tdStartdate, tdEnddate, tcFirmnumber, tcFinancialyear, tcDatastring, tcUserid, tcUserpass, lcDataString, tcDatacriteria, tcExchangeoperation, ref p_Error);
            });
        }
        
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        public void LD_PSGLInterfaceAsync(string p_Str, string tcFinancialyear, string p_Error, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                // Like every wrapper here, this one ignores userState and forwards only the
                // arguments the contract operation declares.
                base.Channel.LD_PSGLInterface(p_Str, tcFinancialyear, ref p_Error);
            });
        }
    }
}
