/*
 * Runs report and instruction-file requests as blocking calls and hands each outcome back as a
 * completion event on the WPF application's dispatcher. Every method takes the same path: when
 * TwoTier is set, it builds a SolvoRa.Report.ReportService.MyService with CurrentUserObj and calls
 * the matching operation on it; otherwise it gets a client from
 * ServiceFactory.CreateMyReportsClient and calls the same operation there. An exception from
 * either route is caught and stored, not rethrown. The result, with any out values, is packed into
 * an object array and handed to the matching Completed event through Dispatcher.BeginInvoke,
 * together with the stored exception, a false cancelled flag and the caller's userState. Apart
 * from their parameters, the methods read only TwoTier, CurrentUserObj and their own Completed
 * event.
 */
namespace FenraTo.ReportDataProxy {
    public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService {
        /// <summary>
        /// Fetches a name string for the given shortage entity. retVal stays null when the call
        /// throws, so a handler should check the event's error before it uses the name.
        /// </summary>
        private void OnBeginGetShortageReportName(Model.ShortageDeliveryEntity objShortageDeliveryEntity, object userState) {
            // Only the factory branch assigns this local, and nothing reads it after the call
            // returns.
            MyServiceClient client;
            // This stays null on success, so a non-null value is the only sign of failure that
            // reaches the Completed handler.
            System.Exception exception = null;
            System.String retVal = null;
            try {
                // TwoTier picks the route for the call. Both routes return the same type, so the
                // code after the branch works the same whichever route ran.
                if (this.TwoTier) {
                    // A new service object is built for every request, so nothing is cached
                    // between calls on this route.
                    retVal = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetShortageReportName(objShortageDeliveryEntity);
                }
                else {
                    // A fresh factory client is obtained on each call, not kept in a field.
                    client = ServiceFactory.CreateMyReportsClient();
                    retVal = client.GetShortageReportName(objShortageDeliveryEntity);
                }
            }
            catch(System.Exception e) { exception = e; }
            // BeginInvoke queues the event raise on the application's dispatcher and returns
            // without waiting, so handlers run on the UI thread while the blocking call itself ran
            // on the calling thread. The captured retVal and exception are already final at this
            // point.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
            // The null check runs when the queued action executes, not when it was posted, so a
            // handler removed in between is not called. The false argument fills the cancelled
            // slot, and no method here ever reports cancellation.
            if ((this.GetShortageReportNameCompleted != null)) this.GetShortageReportNameCompleted(this, new GetShortageReportNameCompletedEventArgs(new System.Object[] {
                        retVal}, exception, false, userState)); }));
        }
        /// <summary>
        /// Unlike the single-result methods, this one gathers five out values alongside the zip
        /// result, and all six reach the handler through one array.
        /// </summary>
        private void OnBeginRefreshBenChgParam(Model.BenCharParam vBenCharParam, string cOptionName, string LDDalvezoBranch, object userState) {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;
            // The out targets start as empty strings or null. If the call throws, the array still
            // carries whatever they hold at that moment, which is these defaults unless the callee
            // wrote to them first.
            string tcOutputfile = string.Empty;
            Model.clsZipFile SaveFile = null;
            string jvSaveFileMsg = string.Empty;
            string dpSaveFileMsg = string.Empty;
            string CsvFileName = string.Empty;

            try
            {
                if (this.TwoTier)
                {
                    // The direct service signature takes the three inputs first and the five out
                    // parameters after them.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).RefreshBenChgParam(vBenCharParam,  cOptionName,LDDalvezoBranch,out tcOutputfile,out SaveFile,out jvSaveFileMsg,out dpSaveFileMsg,out CsvFileName);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    // The factory client's signature puts the five out parameters before the three
                    // inputs, the reverse of the direct call. Adding or moving a parameter means
                    // editing both call sites separately.
                    result = client.RefreshBenChgParam(out tcOutputfile, out SaveFile, out jvSaveFileMsg, out dpSaveFileMsg, out CsvFileName,vBenCharParam, cOptionName, LDDalvezoBranch);
                }
            }
            catch (System.Exception e) { exception = e; }
            // All six captured locals are read only inside the queued action, after the try block
            // has finished assigning them.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>
            {
                // Array order is result, tcOutputfile, SaveFile, jvSaveFileMsg, dpSaveFileMsg,
                // CsvFileName. The event args get these values by position only, so reordering the
                // array changes what each slot means.
                if ((this.RefreshBenChgParamCompleted != null)) this.RefreshBenChgParamCompleted(this, new RefreshBenChgParamCompletedEventArgs(new System.Object[] {
                        result, tcOutputfile, SaveFile, jvSaveFileMsg, dpSaveFileMsg, CsvFileName}, exception, false, userState));
            }));
        }
        /// <summary>
        /// Passes the CSV file name and the option name unchanged to whichever route TwoTier
        /// selects, and reports a single clsZipFile.
        /// </summary>
        private void OnBeginBenChgCSV(string CsvFileName, string OptionName, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            // This stays null unless the call returns. On failure the array given to
            // BenChgCSVCompleted still has exactly one element, and that element is null.
            Model.clsZipFile result = null;

            try
            {
                // The branch mirrors the other methods, so only the operation name and the event
                // differ from its siblings.
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).BenChgCSV(CsvFileName, OptionName);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.BenChgCSV(CsvFileName, OptionName);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                // The single result goes into a one-element array, the same shape every
                // zip-returning method here uses.
                if ((this.BenChgCSVCompleted != null)) this.BenChgCSVCompleted(this, new BenChgCSVCompletedEventArgs(new System.Object[] { result }, exception, false, userState));
            }));
        }

        /// <summary>
        /// Forwards fourteen request parameters in the same order on both routes: a date range,
        /// contact and address strings, an int clientWise, four switches, an entry date, the
        /// ListCode offsets and RangeType.
        /// </summary>
        private void OnBeginGetBenificiaryClientPDF(System.DateTime tdStartdate, System.DateTime tdEnddate, string telnoFen, string filename, int clientWise, string Address1, string address2, string cBothSide, bool bBenToPool, bool bOffMkt, bool bIntSettle, System.DateTime tdEntryDate, System.Collections.Generic.List<Model.dpChargesOffSet> ListCode, string RangeType, object userState) {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;
            
            // No parameter is checked before the call; for example, a tdStartdate later than
            // tdEnddate is passed on exactly as given.
            try
            {
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetBenificiaryClientPDF(tdStartdate,tdEnddate, telnoFen, filename, clientWise, Address1, address2, cBothSide, bBenToPool, bOffMkt,bIntSettle,tdEntryDate,ListCode,RangeType);
                }
                else
                {
                    // The argument list matches the direct call one for one, so a new parameter
                    // must be added at the same position in both.
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.GetBenificiaryClientPDF(tdStartdate, tdEnddate, telnoFen, filename, clientWise, Address1, address2, cBothSide, bBenToPool, bOffMkt, bIntSettle,tdEntryDate, ListCode, RangeType);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                // Handlers receive a null result together with a non-null error when either route
                // throws.
                if ((this.GetBenificiaryClientPDFCompleted != null)) this.GetBenificiaryClientPDFCompleted(this, new GetBenificiaryClientPDFCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }
  
        /// <summary>
        /// Returns the interest calculation as one zip. tnChargeabove is the only double parameter,
        /// and the int inputs tnCreditInterest, tnExcludefo, tnSetoff and tnIncludemargin are
        /// forwarded with no range check.
        /// </summary>
        private void OnBeginGetSpaninterestcalculationPDF(string firm, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, string telnoFen, string filename, int clientWise, string Address1, string address2, object userState) {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;
            
            try
            {
                if (this.TwoTier)
                {
                    // firm comes first on both routes and the address pair comes last, in the same
                    // order as the method's own parameters.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetSpaninterestcalculationPDF(firm, tdStartdate, tdEnddate, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, telnoFen, filename, clientWise, Address1, address2);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.GetSpaninterestcalculationPDF(firm, tdStartdate, tdEnddate, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, telnoFen, filename, clientWise, Address1,address2);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetSpaninterestcalculationPDFCompleted != null)) this.GetSpaninterestcalculationPDFCompleted(this, new GetSpaninterestcalculationPDFCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }
        /// <summary>
        /// GetPayoutInstruction, GetActualDematData and GetInterSettlementTransfer take the same
        /// fifteen request parameters in the same order, but each method has its own two call
        /// sites. Changing the signature of one does not update the others.
        /// </summary>
        private void OnBeginGetPayoutInstruction(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState) {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;
            
            // The serial range is not validated. For example, tnStartserial 500 with tnEndserial
            // 100 reaches the service as given, and tnEntireserialno is an int while both bounds
            // are longs.
            try
            {
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetPayoutInstruction(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    // Apart from the receiver, the factory call passes exactly the same fifteen
                    // arguments as the direct call.
                    result = client.GetPayoutInstruction( tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
                    
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetPayoutInstructionCompleted != null)) this.GetPayoutInstructionCompleted(this, new GetPayoutInstructionCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// This one has no Begin in its name and returns a List of clsZipFile, not one zip.
        /// vuserState is a string sent to the service as request data, while the object userState
        /// is only handed back to the Completed handler.
        /// </summary>
        private void OngetPayoutInstructionDosFile(string _listFileName, string Depositor, string DPID, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcAction, string vuserState, bool ExtraBlankLine, bool DpName, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            // On failure the handler gets null, not an empty list, so it must check the error or
            // test for null before it reads Count.
            System.Collections.Generic.List<Model.clsZipFile> result = null;

            try
            {
                if (this.TwoTier)
                {
                    // ExtraBlankLine and DpName are the last two arguments on both routes, after
                    // vuserState.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getPayoutInstructionDosFile(_listFileName, Depositor, DPID, ExecutionDate, cOutputFileName, tnNoOfCopies, tcAction,vuserState,ExtraBlankLine,DpName);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.getPayoutInstructionDosFile(_listFileName,   Depositor, DPID, ExecutionDate, cOutputFileName, tnNoOfCopies,tcAction,vuserState ,ExtraBlankLine,DpName);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                // The whole list, not its items, becomes the single element of the result array.
                if ((this.getPayoutInstructionDosFileCompleted != null)) this.getPayoutInstructionDosFileCompleted(this, new getPayoutInstructionDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Same fifteen parameters as GetPayoutInstruction, forwarded unchanged. Only the service
        /// operation and the raised event differ.
        /// </summary>
        private void OnBeginGetActualDematData(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetActualDematData(  tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    // The trailing blank line in this branch has no effect; the call is the only
                    // statement.
                    result = client.GetActualDematData(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);

                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                // Handlers of GetActualDematDataCompleted get the same one-element array shape as
                // GetPayoutInstructionCompleted.
                if ((this.GetActualDematDataCompleted != null)) this.GetActualDematDataCompleted(this, new GetActualDematDataCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Builds one zip from a list file name plus depository, DP, client and market values.
        /// ForLast is a string and ExtraBlankLine is the only bool; both are passed straight
        /// through.
        /// </summary>
        private void OngetActualDematDataDosFile(string _listFileName, string Depositor, string DPID, string CMCLIENTID, string MarketType, System.DateTime ExecutionDate, string ForLast, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, bool ExtraBlankLine, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    // Twelve arguments go out in the declared order, with only userState kept back
                    // for the event.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getActualDematDataDosFile(_listFileName, Depositor, DPID, CMCLIENTID, MarketType, ExecutionDate, ForLast, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, ExtraBlankLine);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.getActualDematDataDosFile(_listFileName, Depositor, DPID, CMCLIENTID, MarketType, ExecutionDate, ForLast, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, ExtraBlankLine);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getActualDematDataDosFileCompleted != null)) this.getActualDematDataDosFileCompleted(this, new getActualDematDataDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Third member of the fifteen-parameter group. Its body differs from the other two only in
        /// the operation called and the event raised.
        /// </summary>
        private void OnBeginGetInterSettlementTransfer(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    // tcOperation and tnReinitialize are forwarded as given, so any meaning they
                    // carry is decided by the service, not here.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).GetInterSettlementTransfer(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.GetInterSettlementTransfer(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);

                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.GetInterSettlementTransferCompleted != null)) this.GetInterSettlementTransferCompleted(this, new GetInterSettlementTransferCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Nine parameters, eight of them forwarded. FileName comes third here, after Depositor and
        /// DPID, while the other list-based methods take their file name first.
        /// </summary>
        private void OnBegingetInterSettlementDosFile(string Depositor, string DPID, string FileName, System.DateTime ExecutionDate, string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    // The argument order matches the method's own parameter order, so a change of
                    // position has to be made in the signature and in both calls.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getInterSettlementDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.getInterSettlementDosFile(Depositor, DPID, FileName, ExecutionDate, cOutputFileName, tnNoOfCopies, tcCompnayName,tcAction);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getInterSettlementDosFileCompleted != null)) this.getInterSettlementDosFileCompleted(this, new getInterSettlementDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// getAMLDosFile, getChequeDosFile, getCTCLDosFile, getMVMDosFile and getInvestorDosFile
        /// take the same four inputs and differ only in the operation and the event. tnNoOfCopies
        /// is not checked, so 0 or a negative count is passed to the service as given.
        /// </summary>
        private void OnBegingetAMLDosFile(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    // Output file name, copy count, company name and action go in that order on
                    // both routes.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getAMLDosFile( cOutputFileName, tnNoOfCopies,tcCompnayName, tcAction);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.getAMLDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                // The AML result reaches its handler through the same one-element array shape as
                // every other zip result here.
                if ((this.getAMLDosFileCompleted != null)) this.getAMLDosFileCompleted(this, new getAMLDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Same four-input shape as getAMLDosFile; only the service operation and
        /// getChequeDosFileCompleted differ.
        /// </summary>
        private void OnBegingetChequeDosFile(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getChequeDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    // The factory route passes the four inputs in the same order as the direct
                    // route above.
                    result = client.getChequeDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getChequeDosFileCompleted != null)) this.getChequeDosFileCompleted(this, new getChequeDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Same four-input shape again, raising getCTCLDosFileCompleted.
        /// </summary>
        private void OnBegingetCTCLDosFile(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getCTCLDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    // On failure result stays null, and the stored exception is what tells the
                    // handler apart from a successful null.
                    result = client.getCTCLDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getCTCLDosFileCompleted != null)) this.getCTCLDosFileCompleted(this, new getCTCLDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Same four-input shape, wired to getMVMDosFile and its own event.
        /// </summary>
        private void OnBegingetMVMDosFile(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getMVMDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    // No state is kept between calls; each request builds its own client or
                    // service object.
                    result = client.getMVMDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getMVMDosFileCompleted != null)) this.getMVMDosFileCompleted(this, new getMVMDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// This is the only member of the four-input family with a fifth input, OptionName, which
        /// comes after tcAction on both routes.
        /// </summary>
        private void OnBegingetHolidayDosFile(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    // OptionName is the last argument in both calls, so a new parameter placed
                    // before it must go in the same slot on both routes.
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getHolidayDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    result = client.getHolidayDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                if ((this.getHolidayDosFileCompleted != null)) this.getHolidayDosFileCompleted(this, new getHolidayDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }

        /// <summary>
        /// Last of the four-input family, wired to getInvestorDosFile and
        /// getInvestorDosFileCompleted.
        /// </summary>
        private void OnBegingetInvestorDosFile(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState)
        {
            MyServiceClient client;
            System.Exception exception = null;
            Model.clsZipFile result = null;

            try
            {
                if (this.TwoTier)
                {
                    result = new SolvoRa.Report.ReportService.MyService(this.CurrentUserObj).getInvestorDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
                else
                {
                    client = ServiceFactory.CreateMyReportsClient();
                    // The factory client gets the same four arguments as the direct call, in the
                    // same order.
                    result = client.getInvestorDosFile(cOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
                }
            }
            catch (System.Exception e) { exception = e; }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() => {
                // As in every method here, userState goes back to the handler untouched, so
                // callers can match a completion to the request that started it.
                if ((this.getInvestorDosFileCompleted != null)) this.getInvestorDosFileCompleted(this, new getInvestorDosFileCompletedEventArgs(new System.Object[] { result }, exception, false, userState)); }));
        }
    }
}
