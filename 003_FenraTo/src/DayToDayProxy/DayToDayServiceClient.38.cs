namespace FenraTo.DayToDayProxy {
    using System;
    using System.Threading.Tasks;
    using System.Collections.Generic;
    using System.Windows;
    using System.ServiceModel;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        
        /// <summary>
        /// Runs only when IsLocalCall is true; otherwise this method starts no work and raises no
        /// event. Every method below has the same shape.
        /// </summary>
        public void getExchangeOfDateAsync(System.DateTime tdTransactiondate, object userState) {
            if (this.IsLocalCall)
            {
                // The call runs on a thread-pool task so the UI thread is never blocked. Its
                // result is handed back through the dispatcher below.
                Task.Factory.StartNew(() =>
                {
                    // The result stays null if the call throws, so handlers must check Error
                    // before reading Result.
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        // In two-tier mode a new business-layer object is built for this call,
                        // using the current user's context. Otherwise a fresh service client is
                        // created through ServiceFactory for each call.
                        if (this.TwoTier)
                        {
                            mResult = new BLL.BLLPOAtoNBFC(this.CurrentUserObj).getExchangeOfDate(tdTransactiondate);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.getExchangeOfDate(tdTransactiondate);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    // The completion event is raised on the WPF UI thread, so handlers may touch
                    // controls directly. This needs Application.Current to be non-null, which is
                    // not the case outside a running WPF application.
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The cancelled flag is always false, because these calls cannot be
                        // cancelled. If no handler is attached, the result is silently dropped.
                        OnLocalDayToDay_getExchangeOfDateCompleted?.Invoke(this, new getExchangeOfDateCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }

        public void getDPDetAndFirmNumAsync(object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        // The business layer fills RoleButtonArrey through ref, and RoleButton is
                        // then rebuilt from it as a new list. The remote path instead assigns
                        // RoleButton directly through out and leaves RoleButtonArrey untouched.
                        if (this.TwoTier)
                        {
                            // These instance fields are written from the background task, not from
                            // the UI thread.
                            mResult = new BLL.BLLPOAtoNBFC(this.CurrentUserObj).getDPDetAndFirmNum(ref this.RoleButtonArrey);
                            this.RoleButton = new List<string>(this.RoleButtonArrey);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.getDPDetAndFirmNum(out this.RoleButton);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // this.RoleButton is read when the dispatched action runs, not when the
                        // task finished. If another call changes the field in between, the handler
                        // sees the newer value.
                        OnLocalDayToDay_getDPDetAndFirmNumCompleted?.Invoke(this, new getDPDetAndFirmNumCompletedEventArgs(new object[] { mResult, this.RoleButton }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poatonbfcinstructionAsync(System.DateTime tdPoadate, string tcTransfercritieria, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktypecode, int tnSettlement, int tnBenapprovedscrips, string tcBendpid, string tcBendpcode, string tcSecuritiesFirmnumber, double tnMarketcap, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // In both branches the eleven arguments are passed in the same order.
                            // Keep the two call sites in step when adding a parameter.
                            mResult = new BLL.BLLPOAtoNBFC(this.CurrentUserObj).poatonbfcinstruction(tdPoadate, tcTransfercritieria, tdExecutiondate, tcExchangecode, tcBooktypecode, tnSettlement, tnBenapprovedscrips, tcBendpid, tcBendpcode, tcSecuritiesFirmnumber, tnMarketcap);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poatonbfcinstruction(tdPoadate, tcTransfercritieria, tdExecutiondate, tcExchangecode, tcBooktypecode, tnSettlement, tnBenapprovedscrips, tcBendpid, tcBendpcode, tcSecuritiesFirmnumber, tnMarketcap);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocaDayToDay_poatonbfcinstructionCompleted?.Invoke(this, new poatonbfcinstructionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poatonbfcUpdationAsync(string tcFilePOAtoNBFC, string tcIsNegligible, System.DateTime tdPoadate, string tcExchCode, string tcBookType, int tnVallan, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, string tcTransferType, string tcReasonForTransfer, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    // This operation returns a string instead of a zipped payload. It stays null
                    // if the call throws.
                    string mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The thirteen arguments are passed identically to the business layer
                            // and to the service. Any change to one signature must be mirrored in
                            // the other branch.
                            mResult = new BLL.BLLPOAtoNBFC(this.CurrentUserObj).poatonbfcUpdation(tcFilePOAtoNBFC, tcIsNegligible, tdPoadate, tcExchCode, tcBookType, tnVallan, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm, tcTransferType, tcReasonForTransfer);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poatonbfcUpdation(tcFilePOAtoNBFC, tcIsNegligible, tdPoadate, tcExchCode, tcBookType, tnVallan, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm, tcTransferType, tcReasonForTransfer);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocalDayToDay_poatonbfcUpdationCompleted?.Invoke(this, new poatonbfcUpdationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poaofftobeninstructionAsync(System.DateTime tdPoadate, string tcDpid, string tcDepository, string tcBackend, System.DateTime tdExecutiondate, string tcBendpid, string tcBendpcode, string tcSecuritiesfirmno, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            mResult = new BLL.BLLPOAtoNBFC(this.CurrentUserObj).poaofftobeninstruction(tdPoadate, tcDpid, tcDepository, tcBackend, tdExecutiondate, tcBendpid, tcBendpcode, tcSecuritiesfirmno);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poaofftobeninstruction(tdPoadate, tcDpid, tcDepository, tcBackend, tdExecutiondate, tcBendpid, tcBendpcode, tcSecuritiesfirmno);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocalDayToDay_poaofftobeninstructionCompleted?.Invoke(this, new poaofftobeninstructionCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poaofftonbfcUpdationAsync(string tcFilePOAOffToNBFC, string tcExchCode, string tcBookType, int tnVallan, string tcTransferType, System.DateTime tdTranDate, string tcBendpid, string tcBendpcode, double tnToBeHold, string tcSecuritiesFirm, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    string mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The argument order here mirrors the service contract for
                            // poaofftonbfcUpdation. It differs from the order used by
                            // poatonbfcUpdation above, so do not copy call sites between the two.
                            mResult = new BLL.BLLPOAtoNBFC(this.CurrentUserObj).poaofftonbfcUpdation(tcFilePOAOffToNBFC, tcExchCode, tcBookType, tnVallan, tcTransferType, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poaofftonbfcUpdation(tcFilePOAOffToNBFC, tcExchCode, tcBookType, tnVallan, tcTransferType, tdTranDate, tcBendpid, tcBendpcode, tnToBeHold, tcSecuritiesFirm);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocalDayToDay_poaofftonbfcUpdationCompleted?.Invoke(this, new poaofftonbfcUpdationCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void getQuasalixDetailsAsync(int tnAngleSelection, string Filename, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // QUASALIX details come from a different business class than the other
                            // pool-account calls. The remote side exposes the same operation name.
                            mResult = new BLL.BLLQuasalixDataMig(this.CurrentUserObj).getQuasalixDetails(tnAngleSelection, Filename);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.getQuasalixDetails(tnAngleSelection, Filename);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocalDayToDay_getQuasalixDetailsCompleted?.Invoke(this, new getQuasalixDetailsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void getSetupParameterAsync(string Option, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The local method is named getSetupParameters (plural), while the
                            // service operation is getSetupParameter.
                            mResult = new BLL.bllOfflineOrderEntry(this.CurrentUserObj).getSetupParameters(Option);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.getSetupParameter(Option);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocaloffline_getSetupParameterCompleted?.Invoke(this, new getSetupParameterCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void RefereshDataAsync(System.DateTime previuosDate, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // Locally this is RefereshData, while the service operation is
                            // RefreshOfflineData. Both receive the same previous date.
                            mResult = new BLL.bllOfflineOrderEntry(this.CurrentUserObj).RefereshData(previuosDate);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.RefreshOfflineData(previuosDate);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocaloffline_RefreshOfflineDataCompleted?.Invoke(this, new RefreshOfflineDataCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void SaveOfflineEntryAsync(Model.ModOfflineOrderEntry formParam, System.Collections.Generic.List<Model.ModOfflineOrderEntryGrid> gridParam, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    string mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The form header and its grid rows travel together in one call. The
                            // list is passed as given, with no copy made here.
                            mResult = new BLL.bllOfflineOrderEntry(this.CurrentUserObj).SaveOfflineEntry(formParam, gridParam);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.SaveOfflineEntry(formParam, gridParam);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocaloffline_SaveOfflineEntryCompleted?.Invoke(this, new SaveOfflineEntryCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void getExchnageAndClosingMarketAsync(string exchange, string booktype, int settlement, string tcScripCode, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    string mResult = null;
                    // Marketrate starts as an empty string, so the handler receives empty rather
                    // than null if the call fails before filling it.
                    string Marketrate = string.Empty;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The business layer returns the market rate through a trailing ref
                            // argument. The service proxy returns it through a leading out
                            // argument instead, so the position differs between the two branches.
                            mResult = new BLL.bllOfflineOrderEntry(this.CurrentUserObj).getExchnageAndClosingMarket(exchange, booktype, settlement, tcScripCode, ref Marketrate);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.getExchnageAndClosingMarket(out Marketrate, exchange, booktype, settlement, tcScripCode);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The second element of the result array is the market rate. The event
                        // args class is expected to read the result array at index 1.
                        OnLocaloffline_getExchnageAndClosingMarketCompleted?.Invoke(this, new getExchnageAndClosingMarketCompletedEventArgs(new object[] { mResult, Marketrate }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void getBenHoldingAsync(int tnEntireexchange, string tcExchange, System.DateTime tdTransactiondate, string tcBeneficiaryfilter, System.DateTime tdMarketdate, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The business layer receives tdMarketdate as well as the other four
                            // filters.
                            mResult = new BLL.bllOfflineOrderEntry(this.CurrentUserObj).getBenHolding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter, tdMarketdate);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            // The service call takes only four arguments.
                            mResult = objDayToDayClient.getBenHolding(tnEntireexchange, tcExchange, tdTransactiondate, tcBeneficiaryfilter);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocaloffline_getBenHoldingCompleted?.Invoke(this, new getBenHoldingCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poatobendetailsAsync(object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    // NextTrdDate defaults to an empty string. If the call throws, the handler
                    // gets that empty value alongside a null result.
                    string NextTrdDate = string.Empty;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The next trading date comes back through ref locally and through out
                            // on the service. In both branches it is the only secondary output.
                            mResult = new BLL.bllPOAtoBen(this.CurrentUserObj).poatobendetails(ref NextTrdDate);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poatobendetails(out NextTrdDate);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The result array holds the payload at index 0 and the next trading date
                        // at index 1.
                        OnLocalDayToDay_poatobendetailsCompleted?.Invoke(this, new poatobendetailsCompletedEventArgs(new object[] { mResult, NextTrdDate }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poatobeninstructionAsync(int tnDatasessionid, System.DateTime tdPoadate, string tcDpid, int tnProductpickup, string tcDepository, string tcTransfercritieria, string tcBackend, System.DateTime tdExecutiondate, int tnBenapprovedscrips, int tnIlliquidscrips, string tcBendpid, string tcBendpcode, System.DateTime tdMarketdate, System.DateTime tdIlldate, string tcExchangecode, string tcBooktypecode, int tnSebimtfapprovedscrips, int tnOnlySebimtfclients, int tnOnlyApprovedScrips, int tnAngleselection, string ImportfileName, string tcCashsettlementfilter, string tcPhysicalsettlementfilter, string tcDematsettlementfilter, int tnPeakshortage, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    // XmlFileName is an empty string until the call sets it. Later steps such as
                    // the margin shortfall check, the export and the SMS call take a POA XML file
                    // name, so an empty value here means no file is available for them.
                    string XmlFileName = string.Empty;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // Locally the ref XmlFileName sits between tcExchangecode and
                            // tcBooktypecode. On the service it is the first, out, argument, and
                            // all other arguments keep the same relative order.
                            mResult = new BLL.bllPOAtoBen(this.CurrentUserObj).poatobeninstruction(tnDatasessionid, tdPoadate, tcDpid, tnProductpickup, tcDepository, tcTransfercritieria, tcBackend, tdExecutiondate, tnBenapprovedscrips, tnIlliquidscrips, tcBendpid, tcBendpcode, tdMarketdate, tdIlldate, tcExchangecode, ref XmlFileName, tcBooktypecode, tnSebimtfapprovedscrips, tnOnlySebimtfclients, tnOnlyApprovedScrips, tnAngleselection, ImportfileName, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tnPeakshortage);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poatobeninstruction(out XmlFileName, tnDatasessionid, tdPoadate, tcDpid, tnProductpickup, tcDepository, tcTransfercritieria, tcBackend, tdExecutiondate, tnBenapprovedscrips, tnIlliquidscrips, tcBendpid, tcBendpcode, tdMarketdate, tdIlldate, tcExchangecode, tcBooktypecode, tnSebimtfapprovedscrips, tnOnlySebimtfclients, tnOnlyApprovedScrips, tnAngleselection, ImportfileName, tcCashsettlementfilter, tcPhysicalsettlementfilter, tcDematsettlementfilter, tnPeakshortage);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The generated XML file name is returned at index 1 of the result array.
                        OnLocalDayToDay_poatobeninstructionCompleted?.Invoke(this, new poatobeninstructionCompletedEventArgs(new object[] { mResult, XmlFileName }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poatobenmarginshortfallAsync(string tcPoaxmlfile, System.DateTime tdPoadate, int tnSpanshortfall, int tnpeakshortage, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The XML file passed in here is the one produced by the beneficiary
                            // instruction step. The two integers act as flags for span and peak
                            // shortage.
                            mResult = new BLL.bllPOAtoBen(this.CurrentUserObj).poatobenmarginshortfall(tcPoaxmlfile, tdPoadate, tnSpanshortfall, tnpeakshortage);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poatobenmarginshortfall(tcPoaxmlfile, tdPoadate, tnSpanshortfall, tnpeakshortage);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocalDayToDay_poatobenmarginshortfallCompleted?.Invoke(this, new poatobenmarginshortfallCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void PoatobenexportAsync(string tcCertificateSubject, string tcDpid, string tcDepository, string tcPoadepository, string tcPoaXmlfile, System.DateTime tdExecutiondate, string tcExchangecode, string tcBooktype, string tcBooktypecode, int tnSettlement, string tcExchangeOperation, int tnSpicePoa, long tnChequeno, string tcPoadpid, int tnDirectexport, int tnNsdledpm, string tcDpcode, int tnSettlementPocket, string tcLastExportedFile, string tcReasoncode, string tcReasondesc, int tnPhysicaltransfer, int tnPrefixformat, string tcPrefix, string tcPoadpcode, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    // WarningMsg stays empty unless the export reports a warning. A non-empty
                    // warning can arrive together with a successful result.
                    string WarningMsg = string.Empty;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // The twenty-five arguments go in the same order in both branches.
                            // Only WarningMsg moves: it is last, by ref, locally, and first, by
                            // out, on the service.
                            mResult = new BLL.bllPOAtoBen(this.CurrentUserObj).Poatobenexport(tcCertificateSubject, tcDpid, tcDepository, tcPoadepository, tcPoaXmlfile, tdExecutiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnSpicePoa, tnChequeno, tcPoadpid, tnDirectexport, tnNsdledpm, tcDpcode, tnSettlementPocket, tcLastExportedFile, tcReasoncode, tcReasondesc, tnPhysicaltransfer, tnPrefixformat, tcPrefix, tcPoadpcode, ref WarningMsg);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.Poatobenexport(out WarningMsg, tcCertificateSubject, tcDpid, tcDepository, tcPoadepository, tcPoaXmlfile, tdExecutiondate, tcExchangecode, tcBooktype, tcBooktypecode, tnSettlement, tcExchangeOperation, tnSpicePoa, tnChequeno, tcPoadpid, tnDirectexport, tnNsdledpm, tcDpcode, tnSettlementPocket, tcLastExportedFile, tcReasoncode, tcReasondesc, tnPhysicaltransfer, tnPrefixformat, tcPrefix, tcPoadpcode);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // The warning text is returned at index 1 of the result array, next to the
                        // export payload.
                        OnLocalDayToDay_PoatobenexportCompleted?.Invoke(this, new PoatobenexportCompletedEventArgs(new object[] { mResult, WarningMsg }, _Exception, false, userState));
                    }), null);
                });
            }
        }
        
        public void poatobenSmsAsync(string tcPoabenXmlfile, object userState) {
            if (this.IsLocalCall)
            {
                Task.Factory.StartNew(() =>
                {
                    Model.clsZipFile mResult = null;
                    Exception _Exception = null;
                    try
                    {
                        if (this.TwoTier)
                        {
                            // SMS alerts are driven entirely by the POA beneficiary XML file. No
                            // date or filter is passed, so the file must already hold the
                            // instructions to notify about.
                            mResult = new BLL.bllPOAtoBen(this.CurrentUserObj).poatobenSms(tcPoabenXmlfile);
                        }
                        else
                        {
                            FenraTo.DayToDayProxy.DayToDayServiceClient objDayToDayClient = ServiceFactory.CreateDayToDayClient();
                            mResult = objDayToDayClient.poatobenSms(tcPoabenXmlfile);
                        }
                    }
                    catch (Exception ex)
                    {
                        _Exception = ex;
                    }
                    Application.Current.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        OnLocalDayToDay_poatobenSmsCompleted?.Invoke(this, new poatobenSmsCompletedEventArgs(new object[] { mResult }, _Exception, false, userState));
                    }), null);
                });
            }
        }
    }
}
