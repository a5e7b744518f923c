/*
 * Runs each service operation either through a local business-layer object or through a fresh
 * service client, and reports the outcome through the operation's Completed event. Every method
 * first tests whether a WPF Application and Dispatcher exist and whether the caller is already on
 * the dispatcher thread. If any of those holds, the call is passed unchanged to the matching
 * lower-case on-method. Otherwise the work runs synchronously on the calling thread: TwoTier
 * selects a BLL class built from CurrentUserObj, while the other path asks ServiceFactory for a
 * new SystemSupportServiceClient and calls its synchronous operation. Any exception is caught and
 * stored rather than thrown, and the result or error is posted with Dispatcher.BeginInvoke so the
 * Completed event is raised on the UI thread with the caller's userState.
 */
namespace FenraTo.SystemSupportProxy {
    using System;
    
    
    public partial class SystemSupportServiceClient : System.ServiceModel.ClientBase<SystemSupportService>, SystemSupportService {
        /// <summary>
        /// Runs getClientList for the event-based API. Example: called from a worker thread while a
        /// WPF application runs, CheckAccess returns false, so the list is fetched here and
        /// getClientListCompleted fires later on the UI thread. Called from the UI thread, the same
        /// call goes to ongetClientList instead.
        /// </summary>
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
        partial void OngetClientList(object userState) {
            // The null tests come first so the short-circuit never reads Dispatcher when no
            // Application exists; CheckAccess is true only when this thread owns the dispatcher.
            if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null ||
                System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetClientList(userState);
            else {
                // Both start null so the event still gets a value for whichever one the try block
                // does not set, and neither changes after the lambda below captures them.
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try{
                           // TwoTier picks the in-process path: a BLLInterestCalc object is built
                           // for this call from CurrentUserObj and queried directly, with no
                           // service round trip.
                           if(this.TwoTier)
				   mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).getClientList();
				else
				{
					// The other path creates a client from ServiceFactory for this call alone and
					// uses its synchronous getClientList, so the calling thread waits for the
					// reply before anything is posted.
					SystemSupportServiceClient client1=ServiceFactory.CreateSystemSupportClient();
					 mResult = client1.getClientList();
					
				}
					} catch (System.Exception e) {
                             // The failure is kept rather than rethrown, so the caller of this
                             // method sees no exception; it reaches handlers as the event's error,
                             // and mResult stays null because the assignment never completed.
                             _Exception = e;
                     }
            // BeginInvoke queues the event on the UI thread and returns at once, so handlers may
            // touch UI objects; Application.Current was non-null at the test above.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
         new System.Action(() =>{
         // The event is read when the queued action runs, so a handler attached while the work was
         // running still receives it; with no handler attached, the result and error are dropped.
         if(getClientListCompleted != null) {
                // The result goes in a one-element array at index 0, and false marks the call as
                // not cancelled.
                getClientListCompleted(this, new getClientListCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
            }}));
            }
        }

        /// <summary>
        /// Same dispatch as the client list, for one client code: lcClientCode is passed unchanged
        /// to getClientName on either path, and the reply is a string.
        /// </summary>
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
        partial void OngetClientName(string lcClientCode, object userState) {
            if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null ||
                System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetClientName(lcClientCode, userState);
            else {
                System.Exception _Exception = null;
                string mResult = null;
                try{
                           // In-process mode uses BLLInterestCalc here too, the same business
                           // class as the client list.
                           if(this.TwoTier)
				   mResult = new BLL.BLLInterestCalc(this.CurrentUserObj).getClientName(lcClientCode);
				else
				{
					SystemSupportServiceClient client1=ServiceFactory.CreateSystemSupportClient();
					 mResult = client1.getClientName(lcClientCode);
					
				}
					} catch (System.Exception e) {
                             // Handlers that see a null string together with a non-null error can
                             // tell a failed lookup from an empty reply.
                             _Exception = e;
                     }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
         new System.Action(() =>{
         if(getClientNameCompleted != null) {
                // The string reply sits at index 0 of the results array, as with the other
                // single-value operations.
                getClientNameCompleted(this, new getClientNameCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
            }}));
            }
        }

        /// <summary>
        /// Fetches ad hoc details for an option name and a date. The in-process path goes through
        /// BLLAdhocAmtImp rather than the interest class, and the result is a clsZipFile.
        /// </summary>
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
        partial void OngetAdhocDetails(string OptionName, System.DateTime tdDate, object userState) {
            if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null ||
                System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetAdhocDetails(OptionName, tdDate, userState);
            else {
                System.Exception _Exception = null;
                Model.clsZipFile mResult = null;
                try{
                           // OptionName and tdDate reach the BLL and the remote call in the same
                           // order and unchanged.
                           if(this.TwoTier)
				   mResult = new BLL.BLLAdhocAmtImp(this.CurrentUserObj).getAdhocDetails(OptionName, tdDate);
				else
				{
					SystemSupportServiceClient client1=ServiceFactory.CreateSystemSupportClient();
					 mResult = client1.getAdhocDetails(OptionName, tdDate);
					
				}
					} catch (System.Exception e) {
                             // A failure from either path is stored the same way, so handlers
                             // cannot tell from the error slot which mode produced it.
                             _Exception = e;
                     }
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
         new System.Action(() =>{
         if(getAdhocDetailsCompleted != null) {
                // The clsZipFile, or null on failure, is handed to handlers at index 0.
                getAdhocDetailsCompleted(this, new getAdhocDetailsCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
            }}));
            }
        }
        
       
        /// <summary>
        /// Imports a file named by tcFileName, with OptionName, the main file name and the
        /// lbStockhold flag, and reports the string the import returns.
        /// </summary>
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
        partial void OnImportAdhocFile(string tcFileName, string OptionName, string lcmainfilename, bool lbStockhold, object userState) {
            if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null ||
                System.Windows.Application.Current.Dispatcher.CheckAccess()) onImportAdhocFile(tcFileName, OptionName, lcmainfilename, lbStockhold, userState);
            else {
                System.Exception _Exception = null;
                string mResult = null;
               
                        try{
                              if(this.TwoTier){
							 // The BLL import needs a ref argument for warnings; this local is
							 // scoped to the block and is not placed in the event's results.
							 string WarningMsg = "";
							 mResult = new BLL.BLLAdhocAmtImp(this.CurrentUserObj).ImportAdhocFile(tcFileName, OptionName, lcmainfilename, lbStockhold, ref WarningMsg);
						}
						else
						{
							SystemSupportServiceClient client1=ServiceFactory.CreateSystemSupportClient();
							 // The remote ImportAdhocFile takes only the four inputs, with no
							 // warning argument.
							 mResult = client1.ImportAdhocFile(tcFileName, OptionName, lcmainfilename, lbStockhold);
						}
					} catch (System.Exception e) {
                             _Exception = e;
                     }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(
         new System.Action(() =>{
         if(ImportAdhocFileCompleted != null) {
                // Only mResult goes into the results array here, so handlers read a single string
                // at index 0.
                ImportAdhocFileCompleted(this, new ImportAdhocFileCompletedEventArgs(new object[] {
                        mResult}, _Exception, false, userState));
            }}));
   }
  }  

	/// <summary>
	/// Unlike the other operations here, this one reports two values: a list of clsZipFile items
	/// and a warning text. Example: a remote call that returns 3 items and a warning yields a
	/// results array of length 2, with the 3-item list at index 0 and the warning at index 1.
	/// </summary>
	[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetExpoDemattrans(System.Collections.Generic.List<Model.ExchSpanMarginSC> _listExpoDem, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetExpoDemattrans(_listExpoDem,userState);
		else {
		System.Exception _Exception = null;
		// The result is a generic List of clsZipFile rather than a single clsZipFile.
		System.Collections.Generic.List<Model.clsZipFile> mResult = null;
		// WarningMsg is declared outside the try so the lambda can read it; it starts empty and
		// stays empty unless a call writes to it.
		string WarningMsg = string.Empty;
		try{
				// In-process, bllImportExchange returns the warning through a ref parameter.
				if(this.TwoTier){
					mResult = new BLL.bllImportExchange(this.CurrentUserObj).getExpoDemattrans(_listExpoDem,ref WarningMsg);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					// The remote operation takes the warning as an out argument placed before the
					// list.
					mResult = client1.getExpoDemattrans(out WarningMsg , _listExpoDem);
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getExpoDemattransCompleted != null) {
				
					// Both values are packed into the array in this order; handlers rely on index
					// 1 for the warning text.
					getExpoDemattransCompleted(this, new getExpoDemattransCompletedEventArgs(new object[] {
					mResult, WarningMsg},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Sends tcMessage and reports the string reply. In-process it uses
			/// bllGroupMenuRoleUser, which receives CurrentUserObj like the other BLL classes.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnGetChatMessage(string tcMessage, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onGetChatMessage(tcMessage,userState);
		else {
		System.Exception _Exception = null;
		string mResult = null;
		try{
				if(this.TwoTier){
				mResult = new BLL.bllGroupMenuRoleUser(this.CurrentUserObj).GetChatMessage(tcMessage);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					// The reply from the new client is kept as it is and posted at index 0.
					mResult = client1.GetChatMessage(tcMessage);
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(GetChatMessageCompleted != null) {
				
					GetChatMessageCompleted(this, new GetChatMessageCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
		//Firm Setting
		
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetMasterLabelidentifier(object userState)
	{
		// Fetches the master label identifier, taking no input besides userState. In-process it
		// uses bllFirmLvlSecurity and returns a clsZipFile.
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetMasterLabelidentifier(userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					 mResult = new BLL.bllFirmLvlSecurity(this.CurrentUserObj).getMasterLabelidentifier();
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getMasterLabelidentifier();
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				// As elsewhere, posting through the dispatcher keeps
				// getMasterLabelidentifierCompleted on the UI thread even though the fetch ran on
				// the caller's thread.
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getMasterLabelidentifierCompleted != null) {
				
					getMasterLabelidentifierCompleted(this, new getMasterLabelidentifierCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}

	/// <summary>
	/// Sends tcMstLblxmlfile unchanged to bllFirmLvlSecurity or to the service and reports the
	/// returned string. It shares the business class with the label fetch above.
	/// </summary>
	[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnupdateMasterlabel(string tcMstLblxmlfile, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onupdateMasterlabel(tcMstLblxmlfile,userState);
		else {
		System.Exception _Exception = null;
		string mResult = null;
		try{
				if(this.TwoTier){
				// The BLL object here is a new instance separate from any used by the label fetch;
				// both take CurrentUserObj at construction.
				mResult = new BLL.bllFirmLvlSecurity(this.CurrentUserObj).updateMasterlabel(tcMstLblxmlfile);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.updateMasterlabel(tcMstLblxmlfile);
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(updateMasterlabelCompleted != null) {
				
					updateMasterlabelCompleted(this, new updateMasterlabelCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
		
		//Dalvezo Menu Security
		
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetDalvezoMenu(object userState)
	{
		// Off the UI thread, the menu is fetched here and posted back. Otherwise it goes to
		// ongetDalvezoMenu.
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetDalvezoMenu(userState);
		else {
		// The reply is a clsZipFile from bllDalvezoMenuLevelSecurity or from the service; a failed
		// fetch reaches getDalvezoMenuCompleted with the error set and a null result.
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					 mResult = new BLL.bllDalvezoMenuLevelSecurity(this.CurrentUserObj).getDalvezoMenu();
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getDalvezoMenu();
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getDalvezoMenuCompleted != null) {
				
					getDalvezoMenuCompleted(this, new getDalvezoMenuCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Updates menu security from CfileName for CroleID, with cSameAsUserName forwarded as
			/// the third argument. Both paths take the three strings in the same order and return a
			/// string.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnUpdateDalvezoMenuSecurity(string CfileName, string CroleID, string cSameAsUserName, object userState)
	{
		// Off the UI thread, the update runs here. Otherwise it goes to
		// onUpdateDalvezoMenuSecurity.
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onUpdateDalvezoMenuSecurity( CfileName,CroleID, cSameAsUserName,userState);
		else {
		System.Exception _Exception = null;
		string mResult = null;
		try{
				if(this.TwoTier){
					 // A new bllDalvezoMenuLevelSecurity is built here as well, so nothing from
					 // the menu fetch carries over between calls.
					 mResult = new BLL.bllDalvezoMenuLevelSecurity(this.CurrentUserObj).UpdateDalvezoMenuSecurity(CfileName,CroleID,cSameAsUserName);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.UpdateDalvezoMenuSecurity(CfileName,CroleID,cSameAsUserName);
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(UpdateDalvezoMenuSecurityCompleted != null) {
				
					UpdateDalvezoMenuSecurityCompleted(this, new UpdateDalvezoMenuSecurityCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
		// for Settle mast import
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	    partial void OngetSettleMastImport(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState)
	{
		// For the settle master import, the in-process method is ImportSettleMast while the remote
		// operation is getSettleMastImport. Both take lstExch and return a clsZipFile.
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetSettleMastImport(lstExch,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					// bllImportExchange also serves the exposure and terminal operations; each
					// call builds its own instance.
					mResult = new BLL.bllImportExchange(this.CurrentUserObj).ImportSettleMast(lstExch);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getSettleMastImport(lstExch);
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getSettleMastImportCompleted != null) {
				
					getSettleMastImportCompleted(this, new getSettleMastImportCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
		
			// For Delete Opening
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
		partial void OnExProcDeleteOpeningDet(object userState)
		{
			// Runs the delete of opening details with no arguments and reports its string result;
			// in-process it uses bllDeleteDematDetail.
			if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onExProcDeleteOpeningDet(userState);
			else {
			System.Exception _Exception = null;
			string mResult = null;
			try{
					if(this.TwoTier){
						mResult = new BLL.bllDeleteDematDetail(this.CurrentUserObj).ExProcDeleteOpeningDet();
					}
					else
					{
						SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
						mResult = client1.ExProcDeleteOpeningDet();
						
						
					}
					}catch (System.Exception e){_Exception = e;}
					System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
					if(ExProcDeleteOpeningDetCompleted != null) {
					
						ExProcDeleteOpeningDetCompleted(this, new ExProcDeleteOpeningDetCompletedEventArgs(new object[] {
						mResult},_Exception,false, userState));
					}}));
				}
			}

		//For Terminal Update
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnTerminalUpdate(System.Collections.Generic.List<Model.ExchSpanMarginSC> lstExch, object userState)
	{
		// TerminalUpdate forwards lstExch unchanged to bllImportExchange or to the service and
		// reports a clsZipFile.
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onTerminalUpdate(lstExch,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					mResult = new BLL.bllImportExchange(this.CurrentUserObj).TerminalUpdate(lstExch);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.TerminalUpdate(lstExch);
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(TerminalUpdateCompleted != null) {
				
					// The handler receives the clsZipFile, or null with an error, at index 0.
					TerminalUpdateCompleted(this, new TerminalUpdateCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
		//for direct payout
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetBranchCode(object userState)
	{
		// The direct-payout operations from here to ExportDirectpayout use bllDirectPayout
		// in-process. This first one takes no input and returns a clsZipFile.
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetBranchCode(userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					 mResult = new BLL.bllDirectPayout(this.CurrentUserObj).getBranchCode();
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getBranchCode();
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getBranchCodeCompleted != null) {
				
					getBranchCodeCompleted(this, new getBranchCodeCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Passes fileName unchanged to getDirectPayoutddetails on either path and reports a
			/// clsZipFile.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetDirectPayoutddetails(string fileName, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetDirectPayoutddetails(fileName,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					 mResult = new BLL.bllDirectPayout(this.CurrentUserObj).getDirectPayoutddetails(fileName);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getDirectPayoutddetails(fileName);
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getDirectPayoutddetailsCompleted != null) {
				
					getDirectPayoutddetailsCompleted(this, new getDirectPayoutddetailsCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Same shape for getAutobenformula: fileName in, clsZipFile out, bllDirectPayout
			/// in-process.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetAutobenformula(string fileName, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetAutobenformula(fileName,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					 mResult = new BLL.bllDirectPayout(this.CurrentUserObj).getAutobenformula(fileName);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getAutobenformula(fileName);
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getAutobenformulaCompleted != null) {
				
					getAutobenformulaCompleted(this, new getAutobenformulaCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Saves a direct payout identified by fileName; unlike the fetches above, the result
			/// is a string.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnSaveDirectpayout(string fileName, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onSaveDirectpayout(fileName,userState);
		else {
		System.Exception _Exception = null;
		string mResult = null;
		try{
				if(this.TwoTier){
				mResult = new BLL.bllDirectPayout(this.CurrentUserObj).SaveDirectpayout(fileName);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.SaveDirectpayout(fileName);
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(SaveDirectpayoutCompleted != null) {
				
					SaveDirectpayoutCompleted(this, new SaveDirectpayoutCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
		/// <summary>
		/// Exports using a modDirectPayoutparam object, the only operation here that takes a model
		/// object instead of strings or a list.
		/// </summary>
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnExportDirectpayout(Model.modDirectPayoutparam param, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onExportDirectpayout(param,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
				 // The same param instance goes to the BLL in-process; the remote call receives
				 // whatever the client sends for it.
				 mResult = new BLL.bllDirectPayout(this.CurrentUserObj).ExportDirectpayout(param);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.ExportDirectpayout(param);
					
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(ExportDirectpayoutCompleted != null) {
				
					ExportDirectpayoutCompleted(this, new ExportDirectpayoutCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
		//Send Email
		
		[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetreportDetails(string CalledFrom, object userState)
	{
		// The partial method and the on-method spell it getreportDetails, while the BLL method,
		// the remote operation and the event spell it getreportdetails. CalledFrom is forwarded
		// unchanged, and the result is a clsZipFile.
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetreportDetails(CalledFrom,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
				mResult = new BLL.bllSendEmail(this.CurrentUserObj).getreportdetails(CalledFrom);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getreportdetails(CalledFrom);
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getreportdetailsCompleted != null) {
				
					// The event raised is getreportdetailsCompleted, the lower-case spelling, so
					// handlers must attach to that name.
					getreportdetailsCompleted(this, new getreportdetailsCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Fetches the body for one report code through bllSendEmail or the service and reports
			/// a clsZipFile.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetReportwiseBody(string RptCode, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetReportwiseBody(RptCode,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
				mResult = new BLL.bllSendEmail(this.CurrentUserObj).getReportwiseBody(RptCode);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getReportwiseBody(RptCode);
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getReportwiseBodyCompleted != null) {
				
					getReportwiseBodyCompleted(this, new getReportwiseBodyCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Saves the mail bodies in listreports and reports a string. The list is passed as the
			/// same reference to the BLL in-process.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnSaveMailBody(System.Collections.Generic.List<Model.ReportDetailsEmailSend> listreports, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onSaveMailBody(listreports,userState);
		else {
		System.Exception _Exception = null;
		string mResult = null;
		try{
				if(this.TwoTier){
				mResult = new BLL.bllSendEmail(this.CurrentUserObj).SaveMailBody(listreports);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.SaveMailBody(listreports);
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(SaveMailBodyCompleted != null) {
				
					SaveMailBodyCompleted(this, new SaveMailBodyCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Fetches client details for Calledfrom and three filters, branch, family and client,
			/// passed in that order to both paths. Example: calling with four strings sends exactly
			/// those four strings to getClientdetails, whichever mode TwoTier selects.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OngetClientdetails(string Calledfrom, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) ongetClientdetails(Calledfrom, lcBranchfilter, lcFamilyfilter, lcClientfilter, userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					mResult = new BLL.bllSendEmail(this.CurrentUserObj).getClientdetails(Calledfrom, lcBranchfilter, lcFamilyfilter, lcClientfilter);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.getClientdetails(Calledfrom, lcBranchfilter, lcFamilyfilter, lcClientfilter);
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(getClientdetailsCompleted != null) {
				
					getClientdetailsCompleted(this, new getClientdetailsCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
		
			/// <summary>
			/// Sends mail for listClients with the same three filters. In-process it calls
			/// bllSendEmail.SendDueDateEmail; remotely it calls SendValueMail.
			/// </summary>
			[global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes", Justification="Member added by Code Construction tool.")]
	partial void OnSendValueMail(System.Collections.Generic.List<Model.SendEmailClientDetails> listClients, string lcBranchfilter, string lcFamilyfilter, string lcClientfilter, object userState)
	{
		if (System.Windows.Application.Current == null || System.Windows.Application.Current.Dispatcher == null || System.Windows.Application.Current.Dispatcher.CheckAccess()) onSendValueMail(listClients,lcBranchfilter, lcFamilyfilter, lcClientfilter,userState);
		else {
		System.Exception _Exception = null;
		Model.clsZipFile mResult = null;
		try{
				if(this.TwoTier){
					System.Data.DataTable dt = new BLL.bllSendEmail(this.CurrentUserObj).SendDueDateEmail(listClients, lcBranchfilter, lcFamilyfilter, lcClientfilter);
				}
				else
				{
					SystemSupportServiceClient client1 = ServiceFactory.CreateSystemSupportClient();
					mResult = client1.SendValueMail(listClients, lcBranchfilter, lcFamilyfilter, lcClientfilter);
					
				}
				}catch (System.Exception e){_Exception = e;}
				System.Windows.Application.Current.Dispatcher.BeginInvoke(new System.Action(() =>{
				if(SendValueMailCompleted != null) {
				
					// The event still carries mResult at index 0, together with any stored error
					// and the caller's userState.
					SendValueMailCompleted(this, new SendValueMailCompletedEventArgs(new object[] {
					mResult},_Exception,false, userState));
				}}));
			}
		}
	}
}
