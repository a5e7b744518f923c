/*
 * Runs the second ledger interface on a thread pool task, via the business layer when TwoTier is
 * set or a new factory client otherwise, then queues LD_PSGLInterface_2Completed on the UI
 * dispatcher with the zip result, the email-details pair and any caught exception. Returning void,
 * it signals completion only through that event.
 */
#pragma warning disable 1591

namespace FenraTo.ServiceReference1 {
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {
        public void LD_PSGLInterface_2Async(string p_Str, string tcFinancialyear, string srvSendEmailDet, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                (string, byte[]) AbstractEmailDetails = (null,null);
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        mResult = inst.LD_PSGLInterface_2(p_Str, tcFinancialyear, out AbstractEmailDetails, srvSendEmailDet, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        // The out argument comes first here but third in the business-layer call.
                        // The updated p_Error is not put into the event args.
                        mResult = cl.LD_PSGLInterface_2(out AbstractEmailDetails, p_Str, tcFinancialyear, srvSendEmailDet, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    LD_PSGLInterface_2Completed?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.LD_PSGLInterface_2CompletedEventArgs(new object[] {
                                mResult, AbstractEmailDetails}, _Exception, false, userState));
                }));
            });
        }
    }
}
