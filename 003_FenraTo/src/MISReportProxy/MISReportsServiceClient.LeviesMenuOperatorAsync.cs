namespace FenraTo.MISReportProxy {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class MISReportsServiceClient : System.ServiceModel.ClientBase<MISReportsService>, MISReportsService {
        
        public void getExtraLeviesDosFileAsync(int tnEntireexchange, string tcExchangecode, int tnEntirebooktype, string tcBooktypecode, int tnStartsettlement, int tnEndsettlement, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnIgnorefirmnumber, int tnAngleselection, int tnDatasessionid, string tcBackend, string tcDbfalias, string tcMainstring, string tcSubstring, int tnEntireZone, string tcZonefilter, int tnEntireregion, string tcRegionfilter, int tnEntirebranch, string tcBranchfilter, string tcFirmFilter, string ctxtFileName, int tnCopies, int lnOption, string gcTelnoFen, bool gcSetupDate, bool gcSetupTime, string lcClientCode, string lcClientName, string OptionType, string tnReportOutput, int tnEntireproduct, string tnProductcode, string tcBookTypeName, string lcReportType, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().getExtraLeviesDosFile(tnEntireexchange, tcExchangecode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndsettlement, tdStartdate, tdEnddate, tnIgnorefirmnumber, tnAngleselection, tnDatasessionid, tcBackend, tcDbfalias, tcMainstring, tcSubstring, tnEntireZone, tcZonefilter, tnEntireregion, tcRegionfilter, tnEntirebranch, tcBranchfilter, tcFirmFilter, ctxtFileName, tnCopies, lnOption, gcTelnoFen, gcSetupDate, gcSetupTime, lcClientCode, lcClientName, OptionType, tnReportOutput, tnEntireproduct, tnProductcode, tcBookTypeName, lcReportType);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.getExtraLeviesDosFileCompleted != null) {
                        this.getExtraLeviesDosFileCompleted(this, new getExtraLeviesDosFileCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void MenuOperatorLoadedEventAsync(System.DateTime dtFromDate, System.DateTime dtToDate, string cSoftwareType, string cFiredFrom, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(delegate {
                Model.clsZipFile mResult = default(Model.clsZipFile);
                System.Exception _Exception = null;
                try {
                    mResult = ServiceFactory.CreateMISReportsClient().MenuOperatorLoadedEvent(dtFromDate, dtToDate, cSoftwareType, cFiredFrom);
                }
                catch (System.Exception e) {
                    _Exception = e;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                    if (this.MenuOperatorLoadedEventCompleted != null) {
                        this.MenuOperatorLoadedEventCompleted(this, new MenuOperatorLoadedEventCompletedEventArgs(new object[] {
                                mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
