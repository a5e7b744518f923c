namespace FenraTo.ReportDataProxy
{
	using System.ServiceModel;

	public partial class MyServiceClient : System.ServiceModel.ClientBase<FenraTo.ReportDataProxy.MyService>, FenraTo.ReportDataProxy.MyService
    {          
    	/// <summary>
    	/// Starts the print-file job for the MVM output on a thread-pool task and returns at once.
    	/// The caller gets no task handle, no result and no completion signal. The userState
    	/// argument is accepted but never passed to the task or the service call.
    	/// </summary>
    	public void getMVMDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null)
    	{
    	    // StartNew with a plain delegate uses the default scheduler, so the remote call runs
    	    // on a pool thread and not on the caller's thread. Arguments are captured by the
    	    // closure when the task runs.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // The cast to the service contract calls the blocking contract method. The pool
    	        // thread stays busy until the service replies or the channel gives up.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).getMVMDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
    	        }
    	        catch (System.Exception ex) {
    	            // The test is for the exact type, not "is". A typed FaultException<T>, a
    	            // CommunicationException or a TimeoutException skips this branch. Any
    	            // exception, matched or not, stops inside the catch and is never rethrown to
    	            // the caller.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // The fault is turned back into a MessageFault so its detail can be read
    	                // as raw XML. This does not depend on any data contract for the detail
    	                // type.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Matching on local-name() finds an element named "message" at any depth
    	                // and in any namespace. If there are several matches, the first in
    	                // document order wins.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    // Only the text content is kept. Child markup inside the message
    	                    // element is flattened into one string.
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // This fallback covers a fault whose detail has no message element.
    	                    // The text stays in this local variable and goes no further.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }
    	    });        }
        
    	/// <summary>
    	/// Same background pattern as the other DOS-file starters, with one more argument,
    	/// OptionName. It is passed through unchanged as the fifth argument of the contract call.
    	/// </summary>
    	public void getHolidayDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string OptionName, object userState = null)
    	{
    	    // The task is not awaited or stored. Two calls in a row can reach the service in
    	    // either order.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // A failure here can't reach the caller. It is handled only by the catch below.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).getHolidayDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction, OptionName);
    	        }
    	        catch (System.Exception ex) {
    	            // Exact-type check. A subclass of FaultException falls through with no
    	            // handling.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // The detail is read as an XmlElement so any fault body shape can be
    	                // inspected.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // The search is namespace-agnostic, so a prefixed or default-namespaced
    	                // message element still matches.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Used when the detail has no message element.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }
    	    });        }
        
    	/// <summary>
    	/// Starts the investor print-file job in the background. The argument order matches the
    	/// contract method one for one: file name, copies, company, action.
    	/// </summary>
    	public void getInvestorDosFileAsync(string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null)
    	{
    	    // The call is fire-and-forget. The method returns before the service has even been
    	    // contacted.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // The cast selects the synchronous operation from the contract this client
    	        // implements.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).getInvestorDosFile(tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
    	        }
    	        catch (System.Exception ex) {
    	            // Only a plain FaultException enters this branch. Other failures end silently
    	            // in the catch.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Reads the fault detail as a generic XML element.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // The first element named "message", whatever its namespace, supplies the
    	                // text.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text when no message element exists.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }
    	    });        }
        
        
        
        
        
        

        
        
        
        
        
        
        
        
		/// <param name="tnDatasessionid">
		/// A value of type int.
		/// </param>
		/// <param name="tcExchangecode">
		/// A value of type string.
		/// </param>
		/// <param name="tcBooktypecode">
		/// A value of type string.
		/// </param>
		/// <param name="tnVallan">
		/// A value of type int.
		/// </param>
		/// <param name="tdTransactiondate">
		/// A value of type <xref href="System.DateTime?displayProperty=fullName">System.DateTime</xref>.
		/// </param>
		/// <param name="tcDbfalias">
		/// A value of type string.
		/// </param>
		/// <param name="tnAngleselection">
		/// A value of type int.
		/// </param>
		/// <param name="tcBackend">
		/// A value of type string.
		/// </param>
		/// <param name="tnOnlyfofa">
		/// A value of type int.
		/// </param>
		/// <param name="tdFinancedate">
		/// A value of type <xref href="System.DateTime?displayProperty=fullName">System.DateTime</xref>.
		/// </param>
		/// <param name="tnExcludebillspan">
		/// A value of type int.
		/// </param>
		/// <param name="tlFamily">
		/// A value of type bool.
		/// </param>
		/// <param name="tnOnlyviolation">
		/// A value of type int.
		/// </param>
		/// <param name="tnViolationamount">
		/// A value of type double.
		/// </param>
		/// <param name="tcOrderdataby">
		/// A value of type string.
		/// </param>
		/// <param name="tnIgnoresubbroker">
		/// A value of type int.
		/// </param>
		/// <param name="tnClienttrades">
		/// A value of type int.
		/// </param>
		/// <param name="tnFoStocks">
		/// A value of type int.
		/// </param>
		/// <param name="tnMarginstock">
		/// A value of type int.
		/// </param>
		/// <param name="tcSettlementfilter">
		/// A value of type string.
		/// </param>
		/// <param name="tnIlliquidpickup">
		/// A value of type int.
		/// </param>
		/// <param name="tdIlliquiddate">
		/// A value of type <xref href="System.DateTime?displayProperty=fullName">System.DateTime</xref>.
		/// </param>
		/// <param name="tnCorporateCollateralfactor">
		/// A value of type int.
		/// </param>
		/// <param name="tnPickupltp">
		/// A value of type int.
		/// </param>
		/// <param name="tdMarketdate">
		/// A value of type <xref href="System.DateTime?displayProperty=fullName">System.DateTime</xref>.
		/// </param>
		/// <param name="userState">
		/// User-supplied state to be passed to the asynchronous operation when it is completed.
		/// </param>                
    	public void derpossummaryAsync(int tnDatasessionid, string tcExchangecode, string tcBooktypecode, int tnVallan, System.DateTime tdTransactiondate, string tcDbfalias, int tnAngleselection, string tcBackend, int tnOnlyfofa, System.DateTime tdFinancedate, int tnExcludebillspan, bool tlFamily, int tnOnlyviolation, double tnViolationamount, string tcOrderdataby, int tnIgnoresubbroker, int tnClienttrades, int tnFoStocks, int tnMarginstock, string tcSettlementfilter, int tnIlliquidpickup, System.DateTime tdIlliquiddate, int tnCorporateCollateralfactor, int tnPickupltp, System.DateTime tdMarketdate, object userState = null)
    	{
    	    // Derivative position summary job. tnViolationamount is a double and is passed as is,
    	    // including zero, negative or NaN values. tlFamily is the only bool.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // The pool thread waits on the service for the whole job.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).derpossummary(out string vXmlFileName, tnDatasessionid, tcExchangecode, tcBooktypecode, tnVallan, tdTransactiondate, tcDbfalias, tnAngleselection, tcBackend, tnOnlyfofa, tdFinancedate, tnExcludebillspan, tlFamily, tnOnlyviolation, tnViolationamount, tcOrderdataby, tnIgnoresubbroker, tnClienttrades, tnFoStocks, tnMarginstock, tcSettlementfilter, tnIlliquidpickup, tdIlliquiddate, tnCorporateCollateralfactor, tnPickupltp, tdMarketdate);
    	        }
    	        catch (System.Exception ex) {
    	            // Other exception types end here without inspection.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Detail read as XML.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // First message element, any namespace.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Fallback text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
        /// <param name="tcMainString">
        /// A value of type string.
        /// </param>
        /// <param name="tcOutputFileName">
        /// A value of type string.
        /// </param>
        /// <param name="tnNoOfCopies">
        /// A value of type int.
        /// </param>
        /// <param name="tcCompnayName">
        /// A value of type string.
        /// </param>
        /// <param name="tcAction">
        /// A value of type string.
        /// </param>
        /// <param name="userState">
        /// User-supplied state to be passed to the asynchronous operation when it is completed.
        /// </param>                
    	public void getDpDetailsAsync(string tcMainString, string tcOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, object userState = null)
    	{
    	    // Depository-participant details print job. tcMainString comes before the usual file,
    	    // copies, company and action arguments.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Synchronous contract operation.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).getDpDetails(tcMainString, tcOutputFileName, tnNoOfCopies, tcCompnayName, tcAction);
    	        }
    	        catch (System.Exception ex) {
    	            // Only a plain FaultException is handled.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Raw XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Lookup ignores namespaces.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	/// <summary>
    	/// Span interest calculation. tnChargeabove is a double threshold. Options is a model
    	/// object passed by reference, so changes the caller makes before the task serializes it
    	/// may be sent. The four GST offset accounts are forwarded in the order CGST, SGST, IGST,
    	/// UGST.
    	/// </summary>
    	public void SpaninterestcalculationAsync(string tcfirmnumber, System.DateTime tdStartdate, System.DateTime tdEnddate, int tnCreditInterest, int tnExcludefo, int tnSetoff, string tcExchangecode, int tnIncludemargin, double tnChargeabove, int tnAngleSelection, Model.SpanInterest Options, string tcClientCode, string tcCgstoffsetaccount, string tcSgstoffsetaccount, string tcIgstoffsetaccount, string tcUgstoffsetaccount, int tnApplygst, string tcServicestate, object userState = null)
    	{
    	    // The task captures Options, not a snapshot of its contents.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Blocking call that runs after this method has returned.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).Spaninterestcalculation(out string CsvFileName, tcfirmnumber, tdStartdate, tdEnddate, tnCreditInterest, tnExcludefo, tnSetoff, tcExchangecode, tnIncludemargin, tnChargeabove, tnAngleSelection, Options, tcClientCode, tcCgstoffsetaccount, tcSgstoffsetaccount, tcIgstoffsetaccount, tcUgstoffsetaccount, tnApplygst, tcServicestate);
    	        }
    	        catch (System.Exception ex) {
    	            // Exact-type match only.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Detail as an XML element.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // First "message" element in any namespace.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Fallback text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }
    	    });        }
        
    	/// <summary>
    	/// Starts the CSV export of the span interest calculation. Only the file name is sent, so a
    	/// prior calculation call that is still running may not have finished.
    	/// </summary>
    	public void SpaninterestcalculationCSVAsync(string CsvFileName, object userState = null)
    	{
    	    // Detached task with no completion signal.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Synchronous contract operation.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).SpaninterestcalculationCSV(CsvFileName);
    	        }
    	        catch (System.Exception ex) {
    	            // A derived fault type is not handled.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Namespace-agnostic match.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	/// <summary>
    	/// Requests the ultimate-status report name. Any name the service returns is discarded,
    	/// because the task result is not kept.
    	/// </summary>
    	public void GetUltimateReportNameAsync(Model.UltimateStatusDeliveryCriteria objUltimateStatus, object userState = null)
    	{
    	    // Fire-and-forget background call.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // The criteria object is read when the task runs, not when this method is called.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetUltimateReportName(objUltimateStatus);
    	        }
    	        catch (System.Exception ex) {
    	            // Only a plain FaultException is handled.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Untyped detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // First message element, any namespace.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Fallback text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	/// <summary>
    	/// Ultimate-status export. It uses the same criteria type as the name request.
    	/// </summary>
    	public void ExportUltimateRptAsync(Model.UltimateStatusDeliveryCriteria objUltimate, object userState = null)
    	{
    	    // Runs detached, with no ordering against GetUltimateReportNameAsync.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Blocking call on a pool thread.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).ExportUltimateRpt(objUltimate);
    	        }
    	        catch (System.Exception ex) {
    	            // Exact-type check.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // XML detail extraction.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Namespace-independent lookup.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	/// <summary>
    	/// Requests the global delivered-shares report name, reusing the ultimate-status criteria
    	/// type. The result is not returned.
    	/// </summary>
    	public void GetGlobalDelSharesReportNameAsync(Model.UltimateStatusDeliveryCriteria objUltimateStatus, object userState = null)
    	{
    	    // Background task.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Synchronous contract operation.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetGlobalDelSharesReportName(objUltimateStatus);
    	        }
    	        catch (System.Exception ex) {
    	            // Subclass faults fall through.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Raw XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // First message element in any namespace.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Fallback text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	/// <summary>
    	/// Global delivered-shares report job.
    	/// </summary>
    	public void GetGlobalDelSharesRptAsync(Model.UltimateStatusDeliveryCriteria objGlobal, object userState = null)
    	{
    	    // Detached task, with no ordering against the name request.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Blocking call.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetGlobalDelSharesRpt(objGlobal);
    	        }
    	        catch (System.Exception ex) {
    	            // Only the base fault type is handled.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Namespace-agnostic match.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
		/// <param name="tnLastserialno">
		/// A value of type long.
		/// </param>
		/// <param name="tcSlipbookxmlfile">
		/// A value of type string.
		/// </param>
		/// <param name="tcDpid">
		/// A value of type string.
		/// </param>
		/// <param name="tcDepository">
		/// A value of type string.
		/// </param>
		/// <param name="tnOptionselected">
		/// A value of type int.
		/// </param>
		/// <param name="tcExchangecode">
		/// A value of type string.
		/// </param>
		/// <param name="tdExecutiondate">
		/// A value of type <xref href="System.DateTime?displayProperty=fullName">System.DateTime</xref>.
		/// </param>
		/// <param name="tnEntireserialno">
		/// A value of type int.
		/// </param>
		/// <param name="tnStartserial">
		/// A value of type long.
		/// </param>
		/// <param name="tnEndserial">
		/// A value of type long.
		/// </param>
		/// <param name="tcParentbroker">
		/// A value of type string.
		/// </param>
		/// <param name="tcOperation">
		/// A value of type string.
		/// </param>
		/// <param name="tnReinitialize">
		/// A value of type int.
		/// </param>
		/// <param name="tnClubisin">
		/// A value of type int.
		/// </param>
		/// <param name="tcOrderby">
		/// A value of type string.
		/// </param>
		/// <param name="OptionType">
		/// A value of type string.
		/// </param>
		/// <param name="userState">
		/// User-supplied state to be passed to the asynchronous operation when it is completed.
		/// </param>                
    	public void GetNormalDepositoryAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string OptionType, object userState = null)
    	{
    	    // Normal depository slip-book job. The serial range tnStartserial to tnEndserial is
    	    // long and is not checked for order here. tnLastserialno is also long.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Synchronous call on the pool thread.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetNormalDepository(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby, OptionType);
    	        }
    	        catch (System.Exception ex) {
    	            // Exact FaultException only.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Detail as XML.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    // First "message" element, any namespace.
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Fallback text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	public void GetNormalDepositoryDosFileAsync(string listFileName, string DPName, string DpCode, System.DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address, string OptionName, object userState = null)
    	{
    	    // Normal depository print file. Address and OptionName are forwarded unchanged. The
    	    // order of this task against GetNormalDepositoryAsync is not guaranteed.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Blocking contract call.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetNormalDepositoryDosFile(listFileName, DPName, DpCode, ExecutionDate, TextFileName, NoCopies, SelectedInput, Address, OptionName);
    	        }
    	        catch (System.Exception ex) {
    	            // A derived fault is not handled.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Untyped XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Lookup ignores namespaces.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
		/// <param name="tnLastserialno">
		/// A value of type long.
		/// </param>
		/// <param name="tcSlipbookxmlfile">
		/// A value of type string.
		/// </param>
		/// <param name="tcDpid">
		/// A value of type string.
		/// </param>
		/// <param name="tcDepository">
		/// A value of type string.
		/// </param>
		/// <param name="tnOptionselected">
		/// A value of type int.
		/// </param>
		/// <param name="tcExchangecode">
		/// A value of type string.
		/// </param>
		/// <param name="tdExecutiondate">
		/// A value of type <xref href="System.DateTime?displayProperty=fullName">System.DateTime</xref>.
		/// </param>
		/// <param name="tnEntireserialno">
		/// A value of type int.
		/// </param>
		/// <param name="tnStartserial">
		/// A value of type int.
		/// </param>
		/// <param name="tnEndserial">
		/// A value of type int.
		/// </param>
		/// <param name="tcParentbroker">
		/// A value of type string.
		/// </param>
		/// <param name="tcOperation">
		/// A value of type string.
		/// </param>
		/// <param name="tnReinitialize">
		/// A value of type int.
		/// </param>
		/// <param name="tnClubisin">
		/// A value of type int.
		/// </param>
		/// <param name="tcOrderby">
		/// A value of type string.
		/// </param>
		/// <param name="OptionType">
		/// A value of type string.
		/// </param>
		/// <param name="userState">
		/// User-supplied state to be passed to the asynchronous operation when it is completed.
		/// </param>                
    	public void GetPoolToPrincipalAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, int tnStartserial, int tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, string OptionType, object userState = null)
    	{
    	    // Pool-to-principal slip-book job. tnStartserial and tnEndserial are int here, not
    	    // long as in the normal and actual-transfer jobs, so serials above int.MaxValue can't
    	    // be passed through this method.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Synchronous operation in the background.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetPoolToPrincipal(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby, OptionType);
    	        }
    	        catch (System.Exception ex) {
    	            // Exact-type match only.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // First message element in any namespace.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Fallback text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	public void GetPoolToPrincipalDosFileAsync(string listFileName, string DPName, string DpCode, System.DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address, string tcExchange, object userState = null)
    	{
    	    // Pool-to-principal print file. The last argument is an exchange code, where the
    	    // normal depository variant takes OptionName.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Blocking call.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetPoolToPrincipalDosFile(listFileName, DPName, DpCode, ExecutionDate, TextFileName, NoCopies, SelectedInput, Address, tcExchange);
    	        }
    	        catch (System.Exception ex) {
    	            // Only a plain FaultException is handled.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Raw XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Namespace-agnostic match.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
		/// <param name="tnLastserialno">
		/// A value of type long.
		/// </param>
		/// <param name="tcSlipbookxmlfile">
		/// A value of type string.
		/// </param>
		/// <param name="tcDpid">
		/// A value of type string.
		/// </param>
		/// <param name="tcDepository">
		/// A value of type string.
		/// </param>
		/// <param name="tnOptionselected">
		/// A value of type int.
		/// </param>
		/// <param name="tcExchangecode">
		/// A value of type string.
		/// </param>
		/// <param name="tdExecutiondate">
		/// A value of type <xref href="System.DateTime?displayProperty=fullName">System.DateTime</xref>.
		/// </param>
		/// <param name="tnEntireserialno">
		/// A value of type int.
		/// </param>
		/// <param name="tnStartserial">
		/// A value of type long.
		/// </param>
		/// <param name="tnEndserial">
		/// A value of type long.
		/// </param>
		/// <param name="tcParentbroker">
		/// A value of type string.
		/// </param>
		/// <param name="tcOperation">
		/// A value of type string.
		/// </param>
		/// <param name="tnReinitialize">
		/// A value of type int.
		/// </param>
		/// <param name="tnClubisin">
		/// A value of type int.
		/// </param>
		/// <param name="tcOrderby">
		/// A value of type string.
		/// </param>
		/// <param name="userState">
		/// User-supplied state to be passed to the asynchronous operation when it is completed.
		/// </param>                
    	public void GetActualTransferAsync(long tnLastserialno, string tcSlipbookxmlfile, string tcDpid, string tcDepository, int tnOptionselected, string tcExchangecode, System.DateTime tdExecutiondate, int tnEntireserialno, long tnStartserial, long tnEndserial, string tcParentbroker, string tcOperation, int tnReinitialize, int tnClubisin, string tcOrderby, object userState = null)
    	{
    	    // Actual-transfer slip-book job. It has the same arguments as the normal depository
    	    // job but no OptionType, and its serial range is long.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Synchronous call on a pool thread.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetActualTransfer(tnLastserialno, tcSlipbookxmlfile, tcDpid, tcDepository, tnOptionselected, tcExchangecode, tdExecutiondate, tnEntireserialno, tnStartserial, tnEndserial, tcParentbroker, tcOperation, tnReinitialize, tnClubisin, tcOrderby);
    	        }
    	        catch (System.Exception ex) {
    	            // A subclass fault falls through.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // XML detail.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // First "message" element, any namespace.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Fallback text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
        
    	public void GetActualTransferDosFileAsync(string listFileName, string DPName, string DpCode, System.DateTime ExecutionDate, string TextFileName, int NoCopies, string SelectedInput, string Address, object userState = null)
    	{
    	    // Actual-transfer print file. It takes no option or exchange argument after Address.
    	    System.Threading.Tasks.Task.Factory.StartNew(delegate()
    	    {
    	        // Blocking contract call.
    	        try {
    	            ((FenraTo.ReportDataProxy.MyService)(this)).GetActualTransferDosFile(listFileName, DPName, DpCode, ExecutionDate, TextFileName, NoCopies, SelectedInput, Address);
    	        }
    	        catch (System.Exception ex) {
    	            // Exact-type check.
    	            if ((ex.GetType() == typeof(System.ServiceModel.FaultException))) {
    	                string detail = "";
    	                System.ServiceModel.FaultException fe = ((System.ServiceModel.FaultException)(ex));
    	                // Untyped detail element.
    	                System.Xml.XmlElement errorElement = fe.CreateMessageFault().GetDetail<System.Xml.XmlElement>();
    	                // Lookup ignores namespaces.
    	                System.Xml.XmlNode errorNode = errorElement.SelectSingleNode("//*[local-name() = \'message\']");
    	                if ((errorNode != null)) {
    	                    detail = errorNode.InnerText;
    	                }
    	                else {
    	                    // Default text.
    	                    detail = "Unknown error encountered. Please try again.";
    	                }
    	            }
    	        }        });
    	}
	}
}
