/*
 * Starts four UtilityService operations in the background and reports each outcome through a
 * Completed event on the WPF dispatcher thread. Each method queues a task that runs the operation
 * in-process through a BLL class built with CurrentUserObj when TwoTier is set, or through a new
 * UtilityServiceClient from ServiceFactory otherwise. The task catches any exception, then posts a
 * callback that raises the event with the outputs packed into an object array, the exception, a
 * cancelled flag of false and the caller's userState. The method returns before the work finishes,
 * so results are only seen by subscribing to the event.
 */
namespace FenraTo.UtilityServiceProxy {
    using System;
    
    
    public partial class UtilityServiceClient : System.ServiceModel.ClientBase<UtilityService>, UtilityService {

        /// <summary>
        /// The outputs reach the handler as {mResult, tcdealerfile}, read by position, so this
        /// order fixes slots 0 and 1.
        /// </summary>
        public void dealer2fapswAsync(System.DateTime tdStartdate, System.DateTime tdEnddate, int tnOnlyactiveclient, string tcVersionnumber, bool tlOmnesysfile, string tcfilename, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // Initialized to null because the in-process call passes it by ref, which requires
                // a definitely assigned variable; the remote call's out would not need this.
                Model.clsZipFile tcdealerfile = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.BLLClientMasterExport(CurrentUserObj).dealer2fapsw(tdStartdate, tdEnddate, tnOnlyactiveclient, ref tcdealerfile, tcVersionnumber, tlOmnesysfile, tcfilename);
                    } else {
                        // A fresh client is created for each call; the instance this method runs
                        // on does not itself make the remote call.
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.dealer2fapsw(tdStartdate, tdEnddate, tnOnlyactiveclient, out tcdealerfile, tcVersionnumber, tlOmnesysfile, tcfilename);
                    }
                } catch (Exception ex) {
                    // The exception is stored for the event instead of being rethrown, because the
                    // caller has already returned and would never see an exception escaping the
                    // task.
                    _Exception = ex;
                }
                // This requires a running WPF Application, and the handler runs later on its
                // dispatcher thread. The event is checked for null only at that moment, so a
                // handler subscribed after the call but before completion still receives it, and
                // with no subscriber the outcome is discarded.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.dealer2fapswCompleted != null)) {
                        this.dealer2fapswCompleted(this, new dealer2fapswCompletedEventArgs(new object[] {
                                    mResult, tcdealerfile}, _Exception, false, userState));
                    }
                }));
            });
        }

        public void updatepaymententriesAsync(string tcxmlfilename, string tcJvseriescode, string tcDebitac, string tcNarration1, string tcNarration2, string tcNarration3, string tcNarration4, System.DateTime tdJvdate, string tcReceiptseriescode, string tcbankcode, string tcChequenumber, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // These start as empty strings rather than null, so if the call fails without
                // assigning them, slots 1 and 2 carry empty strings.
                string vFileName = string.Empty;
                string tcRecfile = string.Empty;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllPrintingcharges(CurrentUserObj).updatepaymententries(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcReceiptseriescode, tcbankcode, tcChequenumber, ref vFileName, ref tcRecfile);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.updatepaymententries(tcxmlfilename, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, tdJvdate, tcReceiptseriescode, tcbankcode, tcChequenumber, out vFileName, out tcRecfile);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.updatepaymententriesCompleted != null)) {
                        // The array order mResult, vFileName, tcRecfile fixes slots 0, 1 and 2 for
                        // the handler.
                        this.updatepaymententriesCompleted(this, new updatepaymententriesCompletedEventArgs(new object[] {
                                    mResult, vFileName, tcRecfile}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void UpdateDormantAccAsync(string tcDormantAccfile, bool tldormant, string tcRemark, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Exception _Exception = null;
                string mResult = null;
                try {
                    if (TwoTier) {
                        // Only a single string result exists here, which the handler receives in
                        // slot 0.
                        mResult = new BLL.BLLDormantAcc(CurrentUserObj).UpdateDormantAcc(tcDormantAccfile, tldormant, tcRemark);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        mResult = client.UpdateDormantAcc(tcDormantAccfile, tldormant, tcRemark);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.UpdateDormantAccCompleted != null)) {
                        this.UpdateDormantAccCompleted(this, new UpdateDormantAccCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
        
        public void OfflinenettoonlineAsync(Model.FTMobileTrading _Ftmobiletrading, string tcFirmfilter, int tnEntiredate, System.DateTime tdStartdate, System.DateTime tdEnddate, string tcVersioncontrol, int tnConverttoonline, int tnOnlymodified, int tcTempid, string tcFilename, int tcTempid2, int tcTempid3, object userState = null) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Model.clsZipFile Rectfile;
                Exception _Exception = null;
                System.Collections.Generic.List<Model.clsZipFile> mResult = null;
                // Rectfile is set to null here because the in-process call passes it by ref, which
                // needs a definitely assigned variable.
                Rectfile = null;
                try {
                    if (TwoTier) {
                        mResult = new BLL.bllMaxPosLmt(CurrentUserObj).Offlinenettoonline(_Ftmobiletrading, tcFirmfilter, ref Rectfile, tnEntiredate, tdStartdate, tdEnddate, tcVersioncontrol, tnConverttoonline, tnOnlymodified, tcTempid, tcFilename, tcTempid2, tcTempid3);
                    } else {
                        UtilityServiceClient client = ServiceFactory.CreateUtilityServiceClient();
                        // The remote signature takes the out parameter first, whereas the
                        // in-process call takes Rectfile third, so the argument order differs
                        // between the two paths.
                        mResult = client.Offlinenettoonline(out Rectfile, _Ftmobiletrading, tcFirmfilter, tnEntiredate, tdStartdate, tdEnddate, tcVersioncontrol, tnConverttoonline, tnOnlymodified, tcTempid, tcFilename, tcTempid2, tcTempid3);
                    }
                } catch (Exception ex) {
                    _Exception = ex;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(() => {
                    if ((this.OfflinenettoonlineCompleted != null)) {
                        // The list of clsZipFile values goes into slot 0 as the only element of
                        // the array.
                        this.OfflinenettoonlineCompleted(this, new OfflinenettoonlineCompletedEventArgs(new object[] {
                                    mResult}, _Exception, false, userState));
                    }
                }));
            });
        }
    }
}
