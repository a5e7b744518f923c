/*
 * Runs the SEBI MTF position export on a background task, either in-process through the business
 * layer or through a service client. It then raises the completed event on the WPF dispatcher with
 * the result, the single file and any caught exception.
 */
namespace FenraTo.UtilityServiceProxy {
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<FenraTo.UtilityServiceProxy.UtilityService>, FenraTo.UtilityServiceProxy.UtilityService {
        
        public void getUnregisteredSubBrokDetailsAsync(string Clientcode, System.DateTime ldStartDate, System.DateTime ldEndDate, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
            });
        }
        
        public void SEBIMTFpositionAsync(Model.FTPositionExportParam vParam, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // Both lists are filled by reference only on the in-process path and are not
                // passed on to the event.
                System.Collections.Generic.List<string[]> dataModelCollection= new System.Collections.Generic.List<string[]>();
                System.Collections.Generic.List<string> iList = new System.Collections.Generic.List<string>();
            
                // Holding the exception here lets it reach handlers through the event args.
                System.Exception _exception = null;
                Model.clsZipFile vSingleFile = null;
                Model.clsZipFile mResult = null;
            
                try
                {
                    if (this.TwoTier)
                    {
                        mResult= new BLL.bllFTPostionExport(this.CurrentUserObj). SEBIMTFposition(vParam,ref dataModelCollection,ref iList, ref vSingleFile);
                    }
                    else
                    {
                        var client = ServiceFactory.CreateUtilityServiceClient();
                        // The service path fills vSingleFile through an out parameter.
                        mResult= client. SEBIMTFposition( out vSingleFile,vParam);
                    }
                }
                catch (System.Exception e)
                {
                    _exception = e;
                }
                // Handlers run on the UI thread, so they may update controls.
                System.Windows.Application.Current.Dispatcher.BeginInvoke((System.Action) (() =>
                {
                    // The event still fires after a failure, with mResult left null and cancelled
                    // always false.
                    if (this.SEBIMTFpositionCompleted != null)
                         this.SEBIMTFpositionCompleted(this, new  SEBIMTFpositionCompletedEventArgs(new  object[] { mResult, vSingleFile }, _exception, false, userState));
                }));
            });
         }
    }
}
