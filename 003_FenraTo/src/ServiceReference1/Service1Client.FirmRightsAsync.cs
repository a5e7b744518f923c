/*
 * Fetches firm rights and login settings on a background task and hands every output to
 * getFirmRightsCompleted on the WPF dispatcher thread. The data comes from the local business
 * layer when TwoTier is set, or otherwise through a new remote client.
 */
#pragma warning disable 1591

namespace FenraTo.ServiceReference1 {
    public partial class Service1Client : System.ServiceModel.ClientBase<FenraTo.ServiceReference1.Service1>, FenraTo.ServiceReference1.Service1 {


        /// <summary>
        /// Returns void, so callers can only learn of completion through the event.
        /// </summary>
        public void getFirmRightsAsync(int tnTransactiontype, string tcTransactioncriteria, string p_UserName, string p_Password, string p_Datastring, string p_Error, object userState = null) {
            Service1Client __service1ClientClient = this;
            System.Threading.Tasks.Task.Factory.StartNew(delegate () {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                string LoginDateTime = string.Empty;
                Model.clsZipFile clsDisclaimer = null;
                bool OleClass = false;
                // Starts as an empty list rather than null, so a failed call still gives handlers
                // a list at the last index.
                System.Collections.Generic.List<Model.tblld> tblOTPDet = new System.Collections.Generic.List<Model.tblld>();
                string EmployeeID = string.Empty;
                string Employeepass = string.Empty;
                string HOLoginIpFilter = string.Empty;
                string PassGrace = string.Empty;
                try {
                    if (__service1ClientClient.TwoTier) {
                        BLL.bllService1 inst = new BLL.bllService1(__service1ClientClient.CurrentUserObj);
                        // The local layer takes all outputs by ref and sees these defaults, while
                        // the remote proxy takes them as out, so each argument list must follow
                        // its own signature.
                        mResult = inst.getFirmRights(ref LoginDateTime, ref clsDisclaimer, ref OleClass , ref EmployeeID , ref Employeepass , ref HOLoginIpFilter , ref PassGrace , ref tblOTPDet, ref p_Error);
                    }
                    else {
                        FenraTo.ServiceReference1.Service1Client cl = ServiceFactory.CreateService1Client();
                        mResult = cl.getFirmRights(out LoginDateTime, out clsDisclaimer, out OleClass, out EmployeeID, out Employeepass, out HOLoginIpFilter, out PassGrace, out tblOTPDet, ref p_Error);
                    }
                } catch (System.Exception e1) {
                    _Exception = e1;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(delegate () {
                    // The array order differs from the call, with p_Error at index 8 and tblOTPDet
                    // at index 9, and the event-args type reads results by these positions.
                    getFirmRightsCompleted?.Invoke(__service1ClientClient, new FenraTo.ServiceReference1.getFirmRightsCompletedEventArgs(new object[] {
                                mResult, LoginDateTime, clsDisclaimer ,OleClass , EmployeeID , Employeepass , HOLoginIpFilter , PassGrace , p_Error ,tblOTPDet }, _Exception, false, userState));
                }));
            });
        }




    }
}

#pragma warning restore 1591
