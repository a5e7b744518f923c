/*
 * Runs a set of delivery, shortage, valuation, allocation and brokerage operations off the calling
 * thread and reports each outcome through a matching Completed event raised on the WPF dispatcher
 * thread. Every method follows the same path. It starts a task, then calls either a business-layer
 * class in-process when TwoTier is set or a freshly created service client otherwise. It catches
 * any exception into a local, then posts a delegate to Application.Current.Dispatcher that raises
 * the event with the result, the exception and the caller's userState. Results are packed into an
 * object array, and each event-args class reads items from it by position, so the array order must
 * match what that args type expects. The inter-market shortage method also writes the instance
 * fields RoleButtonArrey and RoleButton, which outlive the call.
 */
using System;
using System.Windows;
using System.Threading.Tasks;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Collections.Generic;
using System.Data.SqlClient;

using Model;

namespace FenraTo.DayToDayProxy
{
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService {

        /// <summary>
        /// Fetches a client record plus two text messages. The event receives a three-item array:
        /// the zip-file result first, then ClientExistMessage, then TransDateCheck. On failure the
        /// result stays null and both messages stay empty strings, so handlers should check the
        /// args' error before reading them.
        /// </summary>
        private void OngetClientOperationCompleted(string ClientCode, string BranchCode, string OptionCalled, object userState) {
            // The work is wrapped in a task so the caller returns at once. Nothing in this method
            // awaits or keeps the task, so the getClientCompleted event is the only sign that the
            // operation finished.
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                // These locals are declared inside the lambda, so each call gets its own result
                // and exception. The dispatched delegate captures these locals rather than any
                // shared field.
                System.Exception _Exception = null;
                // Stays null unless one of the two paths returns, so a failed call always reports
                // a null result.
                Model.clsZipFile mResult = null;
                string ClientExistMessage = string.Empty;
                string TransDateCheck = string.Empty;

                try
                {
                    // TwoTier chooses the in-process path. A new business-layer object built with
                    // CurrentUserObj does the work directly, with no service round trip.
                    if (TwoTier)
                    {
                        // The business layer fills the two messages through ref parameters, which
                        // must be assigned before the call. The string.Empty values above satisfy
                        // that and are also what the event gets if this call throws.
                        mResult = new BLL.bllDeliveryRequest(this.CurrentUserObj).getClient(ClientCode, BranchCode, OptionCalled, ref ClientExistMessage, ref TransDateCheck);
                    }
                    else
                    {
                        // On this path ServiceFactory supplies a separate client for every call;
                        // the request is not sent through this instance.
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        // The service proxy returns the messages as out parameters placed before
                        // the inputs. The argument order therefore differs from the business-layer
                        // call, although the same values flow back.
                        mResult = client.getClient(out ClientExistMessage, out TransDateCheck, ClientCode, BranchCode, OptionCalled);
                    }
                }
                catch (System.Exception e)
                {
                    // Any exception from either path is stored rather than rethrown. An exception
                    // escaping the lambda would fault a task that nothing observes, and the event
                    // would never be raised.
                    _Exception = e;
                }

                // BeginInvoke queues the event onto the UI thread without waiting, so subscribers
                // may update WPF controls directly. The task ends right after posting.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       // With no subscriber the outcome is simply dropped. The third argument,
                       // false, marks the operation as not cancelled. userState is handed back
                       // unchanged so the caller can match the event to its request.
                       if ((this.getClientCompleted != null))
                           this.getClientCompleted(this, new getClientCompletedEventArgs(new object[] {mResult,ClientExistMessage,TransDateCheck}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Same pattern as the client lookup, but for the DP codes of one client code. The event
        /// array holds only the zip-file result, which is null on failure.
        /// </summary>
        private void OngetDPCodesOperationCompleted(string ClientCode, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // Each call constructs a new bllDeliveryRequest, so no business-layer
                        // state carries over between requests.
                        mResult = new BLL.bllDeliveryRequest(this.CurrentUserObj).getDPCodes(ClientCode);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getDPCodes(ClientCode);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getDPCodesCompleted != null))
                           this.getDPCodesCompleted(this, new getDPCodesCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Loads delivery request data for a client, transaction date, PAN number and two reference
        /// values. All five inputs pass unchanged, in the same order, to whichever path runs.
        /// </summary>
        private void OngetDeliveryRequestOperationCompleted(string ClientCode, DateTime transactiondate, string PanNumber, int tnEntirerefno, string tcReferencenumber, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllDeliveryRequest(this.CurrentUserObj).getDeliveryRequest(ClientCode, transactiondate, PanNumber, tnEntirerefno, tcReferencenumber);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getDeliveryRequest(ClientCode, transactiondate, PanNumber, tnEntirerefno, tcReferencenumber);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getDeliveryRequestCompleted != null))
                           this.getDeliveryRequestCompleted(this, new getDeliveryRequestCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Saves a delivery request built from a byte array plus an entity. Unlike the read
        /// operations its result is a string, which stays null if the save throws.
        /// </summary>
        private void OnInsertUpdateDeliveryRequestOperationCompleted(byte[] deliveryParameter, Model.DeliveryRequestEntity deliveryRequest, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                Exception _Exception = null;
                // String results are used for the write-style operations here; most read-style
                // ones return a zip-file object instead.
                System.String mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllDeliveryRequest(this.CurrentUserObj).InsertUpdateDeliveryRequest(deliveryParameter, deliveryRequest);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.InsertUpdateDeliveryRequest(deliveryParameter, deliveryRequest);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }

                Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.InsertUpdateDeliveryRequestCompleted != null))
                           this.InsertUpdateDeliveryRequestCompleted(this, new InsertUpdateDeliveryRequestCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Same pattern for the securities lookup, except the in-process path uses
        /// bllNBFCtoSecurities and receives the whole nbfc model object.
        /// </summary>
        private void OngetSecuritytoNBFCOperationCompleted(Model.ModNBFCtoSecurities nbfc, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllNBFCtoSecurities(this.CurrentUserObj).getSecuritytoNBFC(nbfc);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getSecuritytoNBFC(nbfc);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getSecuritytoNBFCCompleted != null))
                           this.getSecuritytoNBFCCompleted(this, new getSecuritytoNBFCCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Loads inter-market shortage data together with a list of role buttons. Unlike the other
        /// methods, that second output is written into instance fields. It is therefore shared by
        /// every call on this client and remains after the event.
        /// </summary>
        private void OngetInterMktShortOperationCompleted(string SettlementFilter, string Exchange, string BookType, int Settlement, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // The business layer fills the RoleButtonArrey field by reference, and the
                        // next line copies it into a new List stored in RoleButton. If the array
                        // comes back null, the List constructor throws ArgumentNullException and
                        // that becomes the reported error.
                        mResult = new BLL.bllShortageAllocation(this.CurrentUserObj).getInterMktShort(SettlementFilter, Exchange, BookType, Settlement, ref this.RoleButtonArrey);

                        // If the business call throws, this copy is skipped and RoleButton keeps
                        // whatever value an earlier call left in it.
                        this.RoleButton = new List<string>(this.RoleButtonArrey);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();

                        // Here the proxy writes RoleButton directly through its out parameter, so
                        // no array copy is involved.
                        mResult = client.getInterMktShort(out this.RoleButton, SettlementFilter, Exchange, BookType, Settlement);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       // RoleButton is read from the field when this delegate runs on the UI
                       // thread, not captured when the work finished. The second array item is
                       // therefore whatever the field holds at that moment.
                       if ((this.getInterMktShortCompleted != null))
                           this.getInterMktShortCompleted(this, new getInterMktShortCompletedEventArgs(new object[] { mResult, this.RoleButton }, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Exports the inter-market shortage data for the given file name and returns it as a
        /// zip-file result. It does not touch the RoleButton fields.
        /// </summary>
        private void OnExportIntMktShortOperationCompleted(string FileName, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // Uses the same bllShortageAllocation class as the shortage lookup above,
                        // in a new instance per call.
                        mResult = new BLL.bllShortageAllocation(this.CurrentUserObj).ExportIntMktShort(FileName);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ExportIntMktShort(FileName);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.ExportIntMktShortCompleted != null))
                           this.ExportIntMktShortCompleted(this, new ExportIntMktShortCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Computes square-off data for the given product and dates, using bllNBFCValuation on the
        /// in-process path. Its nine inputs mix ints, strings, dates and one double, and both paths
        /// receive them in the same order.
        /// </summary>
        private void OngetSebiMtfSqrOffOperationCompleted(int tnProductcode, string tcProducttype, DateTime tdTransactiondate, DateTime tdLedgerdate, int tnOnlyproductcr, string OptionName, int tnMtfvalfactor, double tnManualvalfactor, DateTime tdPreviousDt, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllNBFCValuation(this.CurrentUserObj).getSebiMtfSqrOff(tnProductcode, tcProducttype, tdTransactiondate, tdLedgerdate, tnOnlyproductcr, OptionName, tnMtfvalfactor, tnManualvalfactor, tdPreviousDt);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getSebiMtfSqrOff(tnProductcode, tcProducttype, tdTransactiondate, tdLedgerdate, tnOnlyproductcr, OptionName, tnMtfvalfactor, tnManualvalfactor, tdPreviousDt);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getSebiMtfSqrOffCompleted != null))
                           this.getSebiMtfSqrOffCompleted(this, new getSebiMtfSqrOffCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Writes square-off data for an exchange, book type and settlement. Although it is a set
        /// operation, it returns a zip-file result rather than a string.
        /// </summary>
        private void OnsetSebiMtfSqrOffOperationCompleted(string tcFileName, string tcExchangecode, string tcBooktypecode, string tcExchangeOperation, string tcBooktype, string tcProducttype, DateTime tdTransactiondate, int tnSettlement, int tnProductcode, string tcSqExchangecode, string tcSqExchangeOperation, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // Uses the same valuation class as the read above, with eleven arguments
                        // in the order of the method's parameters.
                        mResult = new BLL.bllNBFCValuation(this.CurrentUserObj).setSebiMtfSqrOff(tcFileName, tcExchangecode, tcBooktypecode, tcExchangeOperation, tcBooktype, tcProducttype, tdTransactiondate, tnSettlement, tnProductcode, tcSqExchangecode, tcSqExchangeOperation);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.setSebiMtfSqrOff(tcFileName, tcExchangecode, tcBooktypecode, tcExchangeOperation, tcBooktype, tcProducttype, tdTransactiondate, tnSettlement, tnProductcode, tcSqExchangecode, tcSqExchangeOperation);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }

                Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.setSebiMtfSqrOffCompleted != null))
                           this.setSebiMtfSqrOffCompleted(this, new setSebiMtfSqrOffCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Gets IPO allocation data through bllBeneficiaryDivAllocation. IsNsdl and IsDP28file are
        /// forwarded unchanged, and the outcome is raised on getipoallocationCompleted.
        /// </summary>
        private void ongetipoallocationOperationCompleted(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnSettlement, string tcDp29file, DateTime tdTransactiondate, string tcBooktype, string tcExchangeOperation, bool IsNsdl, int IsDP28file, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllBeneficiaryDivAllocation(this.CurrentUserObj).getipoallocation(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tcDp29file, tdTransactiondate, tcBooktype, tcExchangeOperation, IsNsdl, IsDP28file);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getipoallocation(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tcDp29file, tdTransactiondate, tcBooktype, tcExchangeOperation, IsNsdl, IsDP28file);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }

                Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getipoallocationCompleted != null))
                           this.getipoallocationCompleted(this, new getipoallocationCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Saves an IPO allocation for one scrip and settlement from an XML file name and a market
        /// rate. The string result is null if the save fails.
        /// </summary>
        private void OnsaveipoallocOperationCompleted(string tcExchcode, string tcBooktypecode, int tnSettlement, string tcScripcode, string tcXmlFile, DateTime tdTransactiondt, double tnMarketrate, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                Exception _Exception = null;
                System.String mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        // Uses the same bllBeneficiaryDivAllocation class as the allocation
                        // lookup, in a new instance.
                        mResult = new BLL.bllBeneficiaryDivAllocation(this.CurrentUserObj).saveipoalloc(tcExchcode, tcBooktypecode, tnSettlement, tcScripcode, tcXmlFile, tdTransactiondt, tnMarketrate);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.saveipoalloc(tcExchcode, tcBooktypecode, tnSettlement, tcScripcode, tcXmlFile, tdTransactiondt, tnMarketrate);
                    }
                }
                catch (Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.saveipoallocCompleted != null))
                           this.saveipoallocCompleted(this, new saveipoallocCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Runs a procedure through bllInstitutionalsumm with eight inputs. The int flags are
        /// passed as given, and the string outcome reaches ExProcTurnbrokrestoremktprocCompleted.
        /// </summary>
        private void OnExProcTurnbrokrestoremktprocOperationCompleted(string tcOption, string tcxmlfile, DateTime tdTrandate, int tnOptionpremiumcheck, int tnIgnorecustodiantrad, int tnManualoverride, int tnOnlyInst, string tcOptionType, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                System.String mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).ExProcTurnbrokrestoremktproc(tcOption, tcxmlfile, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tcOptionType);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.ExProcTurnbrokrestoremktproc(tcOption, tcxmlfile, tdTrandate, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tcOptionType);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.ExProcTurnbrokrestoremktprocCompleted != null))
                           this.ExProcTurnbrokrestoremktprocCompleted(this, new ExProcTurnbrokrestoremktprocCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Takes no inputs besides userState. The event receives the product data as a zip-file
        /// result.
        /// </summary>
        private void OngetProductOperationCompleted(object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getProduct();
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getProduct();
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getProductCompleted != null))
                           this.getProductCompleted(this, new getProductCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Applies bulk brokerage changes named by an XML file. The three bool flags, the product
        /// code and the client code are forwarded unchanged, and the result is a string.
        /// </summary>
        private void OnUpdateBulkbrokerageOperationCompleted(string tcXmlfilename, DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                System.String mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).UpdateBulkbrokerage(tcXmlfilename, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.UpdateBulkbrokerage(tcXmlfilename, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.UpdateBulkbrokerageCompleted != null))
                           this.UpdateBulkbrokerageCompleted(this, new UpdateBulkbrokerageCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Loads bulk brokerage detail. It takes the same flags, product code and client code as
        /// the update above, plus a brokerage amount, type, option name and code, and returns a
        /// zip-file result.
        /// </summary>
        private void OngetBulkbrokeragedetOperationCompleted(string tcXmlfilename, double tnBrokerage, string tcBroktype, string tcOptionname, string tcBrokcode, DateTime tdTransactiondate, bool tlProductchange, int tnProductcode, bool tlCashSegment, bool tlClientcodechange, string tcClientcode, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getBulkbrokeragedet(tcXmlfilename, tnBrokerage, tcBroktype, tcOptionname, tcBrokcode, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getBulkbrokeragedet(tcXmlfilename, tnBrokerage, tcBroktype, tcOptionname, tcBrokcode, tdTransactiondate, tlProductchange, tnProductcode, tlCashSegment, tlClientcodechange, tcClientcode);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getBulkbrokeragedetCompleted != null))
                           this.getBulkbrokeragedetCompleted(this, new getBulkbrokeragedetCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Computes lot brokerage data from an XML file and a brokerage amount and returns a
        /// zip-file result. setLotbrok below takes only the file and returns a string.
        /// </summary>
        private void OngetLotbrokOperationCompleted(string tcXmlfile, double tnBrokerageamount, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).getLotbrok(tcXmlfile, tnBrokerageamount);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.getLotbrok(tcXmlfile, tnBrokerageamount);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.getLotbrokCompleted != null))
                           this.getLotbrokCompleted(this, new getLotbrokCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Same single-result pattern as the other writes. The XML file name goes unchanged to
        /// bllInstitutionalsumm or to the service.
        /// </summary>
        private void OnsetLotbrokOperationCompleted(string tcXmlfile, object userState) {
            System.Threading.Tasks.Task.Factory.StartNew(() => {
                System.Exception _Exception = null;
                System.String mResult = null;

                try
                {
                    if (TwoTier)
                    {
                        mResult = new BLL.bllInstitutionalsumm(this.CurrentUserObj).setLotbrok(tcXmlfile);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
                        mResult = client.setLotbrok(tcXmlfile);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       if ((this.setLotbrokCompleted != null))
                           this.setLotbrokCompleted(this, new setLotbrokCompletedEventArgs(new object[] {mResult}, _Exception, false, userState));
                   }));
            });
        }

        /// <summary>
        /// Finds non-eligible scrips and returns three outputs: the zip-file result, an output file
        /// name, and a second zip-file with file details. They are packed in that order for
        /// NonEligibleScripsCompletedEventArgs.
        /// </summary>
        private void OnNonEligibleScripsCompletedOperationCompleted(int tnProductcode, string tcProducttype, DateTime tdTransactiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnOdinfile, object userState)
        {
            System.Threading.Tasks.Task.Factory.StartNew(() =>
            {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                // tcOutputfile and vFileDetail start as an empty string and null. The business
                // layer takes them by ref, so they must be assigned first, and they keep these
                // values if the call throws.
                string tcOutputfile = string.Empty;
                Model.clsZipFile vFileDetail = null;

                try
                {
                    if (TwoTier)
                    {
                        // In the business-layer call the two outputs sit between
                        // tcExchangeOperation and tnOdinfile, while the proxy lists them first as
                        // out parameters. Keep each order when changing either signature.
                        mResult = new BLL.bllNBFCValuation(this.CurrentUserObj).NonEligibleScrips(tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktype,
                        tcBooktypecode, tnSettlement, tcExchangeOperation, ref tcOutputfile, tnOdinfile, ref vFileDetail);
                    }
                    else
                    {
                        DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();

                        mResult = client.NonEligibleScrips(out tcOutputfile, out vFileDetail, tnProductcode, tcProducttype, tdTransactiondate, tcExchangecode, tcBooktype,
                        tcBooktypecode, tnSettlement, tcExchangeOperation, tnOdinfile);
                    }
                }
                catch (System.Exception e)
                {
                    _Exception = e;
                }

                System.Windows.Application.Current.Dispatcher.BeginInvoke(
                   new Action(delegate
                   {
                       // The three array items follow the same order as the outputs above: result,
                       // output file name, file detail.
                       if ((this.NonEligibleScripsCompleted != null))
                           this.NonEligibleScripsCompleted(this, new NonEligibleScripsCompletedEventArgs(new object[] { mResult, tcOutputfile, vFileDetail }, _Exception, false, userState));
                   }));
            });
        }
    }
}
