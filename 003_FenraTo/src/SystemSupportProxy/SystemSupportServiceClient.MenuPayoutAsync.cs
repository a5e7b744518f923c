/*
 * Defines nineteen void methods on the service client, each of which takes its arguments and an
 * optional userState, starts a task whose delegate does nothing, and returns at once. No argument
 * reaches the task, and no method returns a value or raises a callback, so callers get nothing
 * back from these calls. The methods share no state and need no particular call order, and the
 * body is the same in every method.
 */
namespace FenraTo.SystemSupportProxy
{
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService
    {
        public void ImportAdhocFileAsync(string tcFileName, string OptionName, string lcmainfilename, bool lbStockhold, object userState =null)
        {
            // Task.Factory.StartNew queues the empty lambda on the default scheduler, and the
            // returned Task is discarded, so nothing observes when it finishes; tcFileName,
            // OptionName, lcmainfilename, lbStockhold and userState are never read.
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getExpoDemattransAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void GetChatMessageAsync(string tcMessage, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getMasterLabelidentifierAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void updateMasterlabelAsync(string tcMstLblxmlfile, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getDalvezoMenuAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void UpdateDalvezoMenuSecurityAsync(string CfileName, string CroleID, string cSameAsUserName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// This method takes the same Model.ExchSpanMarginSC list type as getExpoDemattransAsync
        /// and TerminalUpdateAsync, and none of the three reads or changes the list, so the
        /// caller's list is left as it was.
        /// </summary>
        public void getSettleMastImportAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void ExProcDeleteOpeningDetAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void TerminalUpdateAsync(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getBranchCodeAsync(object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getDirectPayoutddetailsAsync(string fileName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getAutobenformulaAsync(string fileName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SaveDirectpayoutAsync(string fileName, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void ExportDirectpayoutAsync(Model.modDirectPayoutparam param, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void getreportdetailsAsync(string CalledFrom, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// RptCode is the only parameter besides userState that has a default, so both can be
        /// omitted in a call; neither value is used.
        /// </summary>
        public void getReportwiseBodyAsync(string RptCode="", object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        public void SaveMailBodyAsync(System.Collections.Generic.List<Model.ReportDetailsEmailSend> listreports, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
        
        /// <summary>
        /// The four filter strings are accepted in order but not used, so passing null for any of
        /// them changes nothing in this method.
        /// </summary>
        public void getClientdetailsAsync(string Calledfrom, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, object userState =null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() => { });
        }
    }
}
