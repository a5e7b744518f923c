/*
 * Connects the message-contract form of the MainReportsService contract to the WCF channel, and
 * adds two event-style wrappers on top of it. Each explicit interface member passes its request
 * object straight to base.Channel and returns the channel's task. These members can only be
 * reached through a MainReportsService reference and add no handling of their own.
 * ExportExcBankAccBalAsync and getproductAsync instead queue work on the thread pool, catch every
 * exception, and raise a Completed event on the WPF dispatcher with the result and error packed
 * into event args. ExportExcBankAccBalAsync chooses between the in-process business layer and a
 * new service client using TwoTier, while getproductAsync always uses this instance's own channel.
 */
using System;
using System.Collections.Generic;
using System.Xml.Schema;
using System.Xml.XPath;
using System.Windows;
using System.Data.Common;
using System.Threading;
using System.Diagnostics;
using System.Windows.Threading;
using System.Security;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel;
using System.Xml.Serialization;
using FenraTo.MainReportProxy;
using Model;
using Model;
using System.ServiceModel.Description;

namespace FenraTo.MainReportProxy
{
    public partial class MainReportsServiceClient : System.ServiceModel.ClientBase<MainReportsService>, MainReportsService
    {
        #region jvforReversalfin


        /// <summary>
        /// This is an explicit interface implementation. The debugger attribute makes stepping skip
        /// over it, and the method does nothing beyond forwarding the request to the channel.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.jvforReversalfinResponse> FenraTo.MainReportProxy.MainReportsService.jvforReversalfinAsync(FenraTo.MainReportProxy.jvforReversalfinRequest request)
        {
            // The returned task faults if the service call fails. No exception is caught here, so
            // the caller must await or observe the task to see the error.
            return base.Channel.jvforReversalfinAsync(request);
        }
                #region
                #endregion

        #endregion
        #region createjvformat


        /// <summary>
        /// Follows the same pass-through pattern: the request goes to the channel unchanged and the
        /// channel's task is returned as it is.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.createjvformatResponse> FenraTo.MainReportProxy.MainReportsService.createjvformatAsync(FenraTo.MainReportProxy.createjvformatRequest request)
        {
            return base.Channel.createjvformatAsync(request);
        }
                #region
                #endregion

        #endregion
        #region getPoaInstructions


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getPoaInstructionsResponse> FenraTo.MainReportProxy.MainReportsService.getPoaInstructionsAsync
                   (FenraTo.MainReportProxy.getPoaInstructionsRequest request)
        {
            return base.Channel.getPoaInstructionsAsync(request);
        }
                #region
                #endregion

        #endregion
        #region SaveSebiMTFshortfall


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.SaveSebiMTFshortfallResponse> FenraTo.MainReportProxy.MainReportsService.SaveSebiMTFshortfallAsync
                   (FenraTo.MainReportProxy.SaveSebiMTFshortfallRequest request)
        {
            return base.Channel.SaveSebiMTFshortfallAsync(request);
        }
                #region
                #endregion

        #endregion
        #region getSYDALIASuperSaver


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getSYDALIASuperSaverResponse> FenraTo.MainReportProxy.MainReportsService.getSYDALIASuperSaverAsync
                   (FenraTo.MainReportProxy.getSYDALIASuperSaverRequest request)
        {
            return base.Channel.getSYDALIASuperSaverAsync(request);
        }
                #region
                #endregion

        #endregion
        #region getPrintingChargesMaster


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getPrintingChargesMasterResponse> FenraTo.MainReportProxy.MainReportsService.getPrintingChargesMasterAsync
                   (FenraTo.MainReportProxy.getPrintingChargesMasterRequest request)
        {
            return base.Channel.getPrintingChargesMasterAsync(request);
        }
                #region
                #endregion

        #endregion
        #region InsertPrintingCharges


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.InsertPrintingChargesResponse> FenraTo.MainReportProxy.MainReportsService.InsertPrintingChargesAsync
                   (FenraTo.MainReportProxy.InsertPrintingChargesRequest request)
        {
            return base.Channel.InsertPrintingChargesAsync(request);
        }
                #region
                #endregion

        #endregion
        #region updateprintingchqdet


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.updateprintingchqdetResponse> FenraTo.MainReportProxy.MainReportsService.updateprintingchqdetAsync
                   (FenraTo.MainReportProxy.updateprintingchqdetRequest request)
        {
            return base.Channel.updateprintingchqdetAsync(request);
        }
                #region
                #endregion

        #endregion
        #region getSubFinClientlisttable


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getSubFinClientlisttableResponse> FenraTo.MainReportProxy.MainReportsService.getSubFinClientlisttableAsync
                   (FenraTo.MainReportProxy.getSubFinClientlisttableRequest request)
        {
            return base.Channel.getSubFinClientlisttableAsync(request);
        }
                #region
                #endregion

        #endregion
        #region ExportExcBankAccBal


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.ExportExcBankAccBalResponse> FenraTo.MainReportProxy.MainReportsService.ExportExcBankAccBalAsync
                   (FenraTo.MainReportProxy.ExportExcBankAccBalRequest request)
        {
            // This pass-through is separate from the public ExportExcBankAccBalAsync overload
            // below, which takes plain arguments and reports through an event instead of a task.
            return base.Channel.ExportExcBankAccBalAsync(request);
        }

        /// <summary>
        /// Returns at once, so subscribe to ExportExcBankAccBalCompleted before calling. The
        /// handler gets the main result at Results[0] and the out value excdownload at Results[1],
        /// and userState is passed through unchanged.
        /// </summary>
        public void ExportExcBankAccBalAsync(System.DateTime tdTransactiondate, string tcXmlFile, string tccircularid, string tcDocpath, string tcoptiontype, string cscripcode, object userState)
        {
            // The delegate runs on a pool thread, where an exception that escapes is unhandled.
            // That is why the try below wraps the whole body, including the creation of the
            // service client.
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // This has to be a captured local so the out argument has somewhere to write. If
                // the call throws before assigning it, the handler receives null here along with
                // Error.
                Model.clsZipFile excdownload = null;
                try
                {
                    // TwoTier is read when the work item runs, not when the method is called, so a
                    // change made in between decides the branch.
                    if (TwoTier)
                    {
                        // Runs the business layer in this process as CurrentUserObj, with no
                        // service round trip.
                        mResult = new BLL.bllBankRecoSummary(CurrentUserObj).ExportExcBankAccBal(tdTransactiondate, tcXmlFile, tccircularid, tcDocpath, tcoptiontype, cscripcode, out excdownload);
                    }
                    else
                    {
                        // A new client is created for each call, so concurrent exports share no
                        // channel state with each other or with this instance.
                        MainReportsServiceClient reportsClient = ServiceFactory.CreateMainReportsClient();
                        mResult = reportsClient.ExportExcBankAccBal(tdTransactiondate, tcXmlFile, tccircularid, tcDocpath, tcoptiontype, cscripcode, out excdownload);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                // Moves to the WPF dispatcher so handlers can update controls, which depends on
                // Application.Current being non-null when the pool thread gets here. BeginInvoke
                // only queues the callback, so the worker does not wait for the handlers.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                // Checked when the callback runs on the UI thread. If there is no
                                // subscriber, the result and any error are dropped.
                                if (this.ExportExcBankAccBalCompleted != null)
                                {
                                    this.ExportExcBankAccBalCompleted(this, new ExportExcBankAccBalCompletedEventArgs(new object[] {
                                                mResult, excdownload}, _Exception, false, userState));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region GetRolesDetails


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.GetRolesDetailsResponse> FenraTo.MainReportProxy.MainReportsService.GetRolesDetailsAsync
                   (FenraTo.MainReportProxy.GetRolesDetailsRequest request)
        {
            return base.Channel.GetRolesDetailsAsync(request);
        }
                #region
                #endregion

        #endregion
        #region GetExchangeDetails


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.GetExchangeDetailsResponse> FenraTo.MainReportProxy.MainReportsService.GetExchangeDetailsAsync
                   (FenraTo.MainReportProxy.GetExchangeDetailsRequest request)
        {
            return base.Channel.GetExchangeDetailsAsync(request);
        }
                #region
                #endregion

        #endregion
        #region Bloombergcode


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.BloombergcodeResponse> FenraTo.MainReportProxy.MainReportsService.BloombergcodeAsync
                   (FenraTo.MainReportProxy.BloombergcodeRequest request)
        {
            return base.Channel.BloombergcodeAsync(request);
        }
                #region
                #endregion

        #endregion
        #region GetVoucherSignature


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.GetVoucherSignatureResponse> FenraTo.MainReportProxy.MainReportsService.GetVoucherSignatureAsync
                   (FenraTo.MainReportProxy.GetVoucherSignatureRequest request)
        {
            return base.Channel.GetVoucherSignatureAsync(request);
        }
                #region
                #endregion

        #endregion
        #region cashplusfonetoutstandingposition


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.cashplusfonetoutstandingpositionResponse> FenraTo.MainReportProxy.MainReportsService.cashplusfonetoutstandingpositionAsync
                   (FenraTo.MainReportProxy.cashplusfonetoutstandingpositionRequest request)
        {
            return base.Channel.cashplusfonetoutstandingpositionAsync(request);
        }
                #region
                #endregion

        #endregion
        #region getPreFinancialYear


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getPreFinancialYearResponse> FenraTo.MainReportProxy.MainReportsService.getPreFinancialYearAsync
                   (FenraTo.MainReportProxy.getPreFinancialYearRequest request)
        {
            return base.Channel.getPreFinancialYearAsync(request);
        }
                #region
                #endregion

        #endregion
        #region getproduct


        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.getproductResponse> FenraTo.MainReportProxy.MainReportsService.getproductAsync
                   (FenraTo.MainReportProxy.getproductRequest request)
        {
            return base.Channel.getproductAsync(request);
        }

        /// <summary>
        /// Unlike the wrapper above, this one has no TwoTier branch. It always goes through this
        /// instance's own channel instead of a client from ServiceFactory. It takes no userState,
        /// so handlers cannot tell overlapping calls apart.
        /// </summary>
        public void getproductAsync()
        {
            ThreadPool.QueueUserWorkItem(delegate
            {
                #region
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try
                {
                    // Result blocks the pool thread until the reply arrives, and an empty request
                    // object is sent. A failed task shows up here as an AggregateException, so the
                    // handler's Error wraps the service exception instead of being that exception.
                    mResult = base.Channel.getproductAsync(new getproductRequest { }).Result.getproductResult;
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }
                // Uses the same dispatcher hand-off as ExportExcBankAccBalAsync and has the same
                // dependency on Application.Current.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(
                            delegate
                            {
                                if (this.getproductCompleted != null)
                                {
                                    // The event args are built without a userState. The single
                                    // result sits at Results[0] and is null whenever Error is set.
                                    this.getproductCompleted(this, new getproductCompletedEventArgs(new object[] {
                                                mResult}, _Exception, false));
                                }
                            }
                            ));
                #endregion
            });
        }
        #endregion
        #region SaveActiveflag


        /// <summary>
        /// The last pass-through member. Like the others, it only returns the channel's task for
        /// the request and leaves any failure on that task.
        /// </summary>
        [System.Diagnostics.DebuggerStepThroughAttribute()]
        System.Threading.Tasks.Task<FenraTo.MainReportProxy.SaveActiveflagResponse> FenraTo.MainReportProxy.MainReportsService.SaveActiveflagAsync(FenraTo.MainReportProxy.SaveActiveflagRequest request)
        {
            return base.Channel.SaveActiveflagAsync(request);
        }
                #region
                #endregion

        #endregion
    }
}
