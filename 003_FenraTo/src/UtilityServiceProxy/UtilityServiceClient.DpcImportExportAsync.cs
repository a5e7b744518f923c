namespace FenraTo.UtilityServiceProxy {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;
    using System.ServiceModel;
    using System.ComponentModel;
    using System.Threading.Tasks;
    using System.Collections.Generic;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {

        public void DPCFileImportAsync(System.Collections.Generic.List<Model.Dpc9fileconvert> mlistdpc9, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                Model.clsZipFile mResult = null;
                string tcdpc9file = string.Empty;
                Model.clsZipFile vFileDetail = null;

                try {
                    if (TwoTier) {
                        mResult = new BLL.blldpc9fileconversion(CurrentUserObj).getDpc9file(mlistdpc9, ref tcdpc9file, ref vFileDetail);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.Getdpc9file( out tcdpc9file, out vFileDetail, mlistdpc9);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.Getdpc9fileCompleted != null)
                        this.Getdpc9fileCompleted(this, new Getdpc9fileCompletedEventArgs(new object[] { mResult, tcdpc9file, vFileDetail }, error, false, userState));
                }));
            });
        }

        public void ExportAsync(int tnEntireclients, string tcClientcode, int tnIgnoreInternetclients, int tnTimeselection, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcFilepath, string tcFilename, System.DateTime tdTodaydate, int tnExportactiveclients, int tnMapclientacrossdealers, string tcExportdatafor, string tcFirmfilter, int tnCntDealermapping, int tnIgnoreprovider, int tnDealerHomapping, string OptionTyp, int tnOnlyFileexport, string tcVersionnumber, int tnOnlymodified, int tncodefilter, object userState) {
            int millisecondsTimeout = base.InnerChannel.OperationTimeout.Milliseconds;

            base.InnerChannel.OperationTimeout = new System.TimeSpan(0, 0, 10, 0, millisecondsTimeout);
            System.Threading.Tasks.Task
            .Factory
            .StartNew(() => {
                System.Exception error = null;
                Model.clsZipFile mResult = null;
                var tcExportPaths = string.Empty;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllFTDealerMasterExport(CurrentUserObj).Export(tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter, out tcExportPaths);
                    }
                    else {
                        var TestClient_ = ServiceFactory.CreateUtilityServiceClient();
                        mResult = TestClient_.Export( out tcExportPaths, 
                        tnEntireclients, tcClientcode, tnIgnoreInternetclients, tnTimeselection, tdStartdate, tdEnddate, tcFilepath, tcFilename, tdTodaydate, tnExportactiveclients, tnMapclientacrossdealers, tcExportdatafor, tcFirmfilter, tnCntDealermapping, tnIgnoreprovider, tnDealerHomapping, OptionTyp, tnOnlyFileexport, tcVersionnumber, tnOnlymodified, tncodefilter);
                    }
                }
                catch (System.Exception ex) {
                    error = ex;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if (this.ExportCompleted != null)
                        this.ExportCompleted(this, new ExportCompletedEventArgs(new object[] { mResult, tcExportPaths }, error, false, userState));
                }));
            });
        }

    }
}
