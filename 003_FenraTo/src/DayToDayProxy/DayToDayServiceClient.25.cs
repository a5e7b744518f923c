namespace FenraTo.DayToDayProxy
{
    using System.ServiceModel;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<DayToDayService>, DayToDayService 
    {
        /// <summary>
        /// Each Async method here queues the service call on a thread-pool task and returns at
        /// once, before the call has started. Nothing is handed back, so the caller cannot wait on
        /// the call, read its result or tell when it has finished.
        /// </summary>
        public void PoatoBenSaveAsync(string tcPoaxmlfile, System.DateTime tdPoadate, string tcPledgeeDpcode, string tcPledgeeDpid, string tcMarginreqfile, string tcMachineIP, string tcEntryDoneAt, System.DateTime tdExecutiondate, object userState = null)
        {
            // Two Async calls made one after another may reach the service in either order,
            // because each runs on its own task. A save that must follow a fetch has to be
            // sequenced by the caller.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    // The call uses the channel owned by this client. If the client is closed or
                    // aborted before the task runs, the call fails inside the task, not at the
                    // call site.
                    base.Channel.PoatoBenSave(tcPoaxmlfile, tdPoadate, tcPledgeeDpcode, tcPledgeeDpid, tcMarginreqfile, tcMachineIP, tcEntryDoneAt, tdExecutiondate);
                }
                catch (System.Exception e)
                {
                    // Only the message text is carried into the FaultException. The original
                    // exception type, inner exception and stack trace are dropped here.
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// There are two file name parameters, tcFilename and tcfilename, which differ only in
        /// case. Both are passed through in their own positions, so keep their order when editing
        /// the call.
        /// </summary>
        public void getDospoatomarketinstructionAsync(string tcFilename, System.DateTime tdPoadate, string tcDpid, string tcTransfercritieria, System.DateTime tdExecutiondate, string CheqSeries, int tnFileType, int tncopies, string tcfilename, object userState = null)
        {
            // Every argument is captured by the delegate and read only when the task runs.
            // Reference arguments changed by the caller in the meantime are sent in their changed
            // state.
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getDospoatomarketinstruction(tcFilename, tdPoadate, tcDpid, tcTransfercritieria, tdExecutiondate, CheqSeries, tnFileType, tncopies, tcfilename);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// This takes the same file type, copies and file name arguments as the market variant,
        /// plus tnExtraLine. The argument order must match the channel signature exactly, since
        /// several of the parameters share a type.
        /// </summary>
        public void getDospoatobeninstructionAsync(string tcdwFilename, System.DateTime tdPoadate, string tcDpid, string tcDepository, System.DateTime tdExecutiondate, string tcBendpcode, int tnFileType, int tncopies, string tcfilename, int tnExtraLine, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getDospoatobeninstruction(tcdwFilename, tdPoadate, tcDpid, tcDepository, tdExecutiondate, tcBendpcode, tnFileType, tncopies, tcfilename, tnExtraLine);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getScripwisedetailsAsync(string ScripCode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getScripwisedetails(ScripCode);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The list and param objects are serialized when the task runs, not when this method is
        /// called. The caller should not clear or reuse listDistinctiveDet until the call is known
        /// to have finished.
        /// </summary>
        public void SaveInsertPhysicalAsync(System.Collections.Generic.List<Model.DistinctiveNumbrs> listDistinctiveDet, Model.modInsertShareIOdetailsparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveInsertPhysical(listDistinctiveDet, param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tnAngleSelction is forwarded unchanged; no range is checked on the client side.
        /// </summary>
        public void getSharesDematDetailsAsync(Model.ScripWiseDematDetailsparam param, int tnAngleSelction, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getSharesDematDetails(param, tnAngleSelction);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void InsertScripDataAsync(string fileName, string tcExchange, string tcSettlement, System.DateTime tdTransactionDate, int tnUniqueMenuID, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.InsertScripData(fileName, tcExchange, tcSettlement, tdTransactionDate, tnUniqueMenuID);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// This takes no arguments besides userState. Any outcome of the role check stays on the
        /// task, and this method returns before the check completes.
        /// </summary>
        public void CheckRoleAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.CheckRole();
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// SelectedBseEXchItem is read on the worker thread. A selection bound to the UI that
        /// changes before the task runs sends the newer item.
        /// </summary>
        public void CheckSettlementAsync(Model.getSettlementMaster SelectedBseEXchItem, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.CheckSettlement(SelectedBseEXchItem);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// This is a separate role check from CheckRole. The two are not ordered against each other
        /// when both are started.
        /// </summary>
        public void CheckRoleOpeningBooksAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.CheckRoleOpeningBooks();
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getOpeningStockdetailsAsync(Model.modOpeningStockparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getOpeningStockdetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Deleted items and current items are passed as two separate lists in this order, deleted
        /// first. Swapping the arguments would still compile, because both lists have the same
        /// element type.
        /// </summary>
        public void savePortfolioAsync(System.Collections.Generic.List<Model.modOpeningStock> listdeleteditems, System.Collections.Generic.List<Model.modOpeningStock> listscrip, Model.modOpeningStockparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.savePortfolio(listdeleteditems, listscrip, param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// lcSubString is sent as given. A null or empty search string reaches the service
        /// unchanged.
        /// </summary>
        public void SearchCashCompanyMasterAsync(string lcSubString, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SearchCashCompanyMaster(lcSubString);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getInternalCloseOutDetailsAsync(Model.modInternalCloseOutparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getInternalCloseOutDetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The same param type is used by getInternalCloseOutDetailsAsync. A save started right
        /// after that fetch may still run before it.
        /// </summary>
        public void SaveinternalCloseOutAsync(System.Collections.Generic.List<Model.InternalCloseOutDetails> listinternalCloseOut, Model.modInternalCloseOutparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveinternalCloseOut(listinternalCloseOut, param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getNBFCtoPOAdetailsAsync(Model.modNBFCtoPOAparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getNBFCtoPOAdetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Only a file name is sent; the service reads the data from that file. The file must
        /// therefore stay in place until the call has run.
        /// </summary>
        public void SaveNBFCtoPOAAsync(string fileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveNBFCtoPOA(fileName);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getBuyInBookTypeAsync(Model.BuyInReversalparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getBuyInBookType(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The list and the param travel together. An empty list is still sent, and no call is
        /// skipped on the client side.
        /// </summary>
        public void SaveBuyinReversalAsync(System.Collections.Generic.List<Model.BuyInReversal> listBuyinRev, Model.BuyInReversalparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveBuyinReversal(listBuyinRev, param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// filterBranchcode is a list of branch details, not a single code. An empty list is
        /// forwarded unchanged.
        /// </summary>
        public void getBentoBendetailsAsync(System.Collections.Generic.List<Model.BranchHoldDetails> filterBranchcode, Model.modNBFCtoPOAparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getBentoBendetails(filterBranchcode, param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tlProductwiseentry is forwarded as is; this method gives it no meaning of its own.
        /// </summary>
        public void SaveBentoBenAsync(string fileName, bool tlProductwiseentry, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveBentoBen(fileName, tlProductwiseentry);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getCustodialMarkupdetailsAsync(Model.modCustodialMarkUnmarkparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getCustodialMarkupdetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The mark and unmark rows and the param are serialized when the task runs, so later edits
        /// to the list may be included.
        /// </summary>
        public void SaveCustodialMarkAsync(System.Collections.Generic.List<Model.MarkUnmarkDetails> listMarkUnmark, Model.modCustodialMarkUnmarkparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveCustodialMark(listMarkUnmark, param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getJVCheckerMakerDataAsync(Model.modMakerCheckerClearanceparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getJVCheckerMakerData(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// indeleteanswer and icjvdetail are forwarded without checks.
        /// </summary>
        public void InsertMakerCheckerAsync(int indeleteanswer, string icjvdetail, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.InsertMakerChecker(indeleteanswer, icjvdetail);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getpledgeSummaryDetailsAsync(Model.modPledgeRequestparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getpledgeSummaryDetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Like the other file-based saves, this depends on fileName still being readable by the
        /// service when the task executes.
        /// </summary>
        public void SavepledgeSummaryDetailsAsync(string fileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SavepledgeSummaryDetails(fileName);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The method name is spelled as the channel operation is, so it cannot be renamed on its
        /// own.
        /// </summary>
        public void SavePledgeResponceAsync(string fileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SavePledgeResponce(fileName);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void GetPledgeDetailsAsync(string tcoption, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.GetPledgeDetails(tcoption);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getUnpledgeReqDetailsAsync(Model.modPledgeRequestparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getUnpledgeReqDetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The unpledge update sends only a file name. The request details are expected to be in
        /// that file.
        /// </summary>
        public void UpdateUnpledgerequestAsync(string fileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.UpdateUnpledgerequest(fileName);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getInsertStockDetailsAsync(Model.InsertStockTransferparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getInsertStockDetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Three arguments go in the order: stock rows, allocation grid rows, param. The two lists
        /// have different element types, so a swap would not compile.
        /// </summary>
        public void SaveInsertStockDetailsAsync(System.Collections.Generic.List<Model.InsertStockDetails> lstInsertStockDetails, System.Collections.Generic.List<Model.DematshareInOutEditDetZoom> listallocategrid, Model.InsertStockTransferparam param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveInsertStockDetails(lstInsertStockDetails, listallocategrid, param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }

		/// <summary>
		/// The indentation of this line uses a tab where the others use spaces. It has no effect on
		/// behaviour.
		/// </summary>
		public void ChequeBounceChargesDetailsAsync(Model.getTurnChargesRefund param, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.ChequeBounceChargesDetails(param);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The same getTurnChargesRefund type serves as the parameter for the cheque bounce
        /// charges, turnover refund and FO brokerage calls.
        /// </summary>
        public void SaveChequeBounceChargesDetailsAsync(Model.getTurnChargesRefund param, string tcChequexmlfile, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveChequeBounceChargesDetails(param, tcChequexmlfile);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Starting this more than once queues independent refreshes. Nothing here prevents them
        /// from overlapping.
        /// </summary>
        public void RefreshNBFCValScAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.RefreshNBFCValSc();
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void NBFCDataSaveAsync(string XmlFileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.NBFCDataSave(XmlFileName);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tnSettlement is an int, while the exchange, book type and company codes are strings. The
        /// argument order follows the channel signature.
        /// </summary>
        public void getStrikePriceDtlsAsync(string tcExchangeCode, string tcBookType, int tnSettlement, string tcCompCode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getStrikePriceDtls(tcExchangeCode, tcBookType, tnSettlement, tcCompCode);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// This has twelve positional arguments, most of them strings, so a reordering would still
        /// compile but send filters to the wrong slots. The two bools come last: include
        /// brought-forward, then options at previous close.
        /// </summary>
        public void RefreshStrikePriceAsync(int tnAngleselection, string tcClientfilter, string tcScripfilter, string tcCashhavingfilter, string tcFohavingfilter, string tcCashTransactiontype, string tcFoTransactiontype, string tcCashsettlementfilter, string tcFosettlementfilter, string tcNotionalfilter, bool tlIncludebf, bool tlOptionsatprevclose, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.RefreshStrikePrice(tnAngleselection, tcClientfilter, tcScripfilter, tcCashhavingfilter, tcFohavingfilter, tcCashTransactiontype, tcFoTransactiontype, tcCashsettlementfilter, tcFosettlementfilter, tcNotionalfilter, tlIncludebf, tlOptionsatprevclose);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The three doubles are the bonus multiplier, reduction value and havala rate. Their
        /// positions are not interchangeable, though the compiler would accept any order.
        /// </summary>
        public void SaveStrikePriceAsync(System.DateTime tdTransactiondate, string tXmlFilename, double tnBonusmultiplier, double tnReductionvalue, string tcExchangeOperation, double tnHavalarate, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveStrikePrice(tdTransactiondate, tXmlFilename, tnBonusmultiplier, tnReductionvalue, tcExchangeOperation, tnHavalarate);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// mList is sent along with the filters; the client does not change it.
        /// </summary>
        public void getScripDemergerAsync(System.Collections.Generic.List<Model.BonusallocationSC> mList, string tcScripcode, string tcExchange, string tcBooktypecode, int tnSettlement, System.DateTime tdUptodt, bool tlMaincompanyclosure, bool tlPoastock, bool tlOnlyPOA, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getScripDemerger(mList, tcScripcode, tcExchange, tcBooktypecode, tnSettlement, tdUptodt, tlMaincompanyclosure, tlPoastock, tlOnlyPOA);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// This passes fourteen arguments, several of them DateTime and bool. tdUpdate, tdEntrydate
        /// and tdPOADate are distinct dates, and tlPoastock and tlOnlyPoastock are distinct flags,
        /// so keep each in its own position.
        /// </summary>
        public void getScripDemergerSaveAsync(System.DateTime tdUpdate, string tcExchcode, string tcBooktypecode, string tcTranBooktypecode, int tnSettlement, string tcScripcode, string tcXmlfile, int tnMaincompanyclose, string tcPOABooktypecode, bool tlPoastock, System.DateTime tdEntrydate, bool tlOnlyPoastock, int tnOpensettlement, System.DateTime tdPOADate, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getScripDemergerSave(tdUpdate, tcExchcode, tcBooktypecode, tcTranBooktypecode, tnSettlement, tcScripcode, tcXmlfile, tnMaincompanyclose, tcPOABooktypecode, tlPoastock, tdEntrydate, tlOnlyPoastock, tnOpensettlement, tdPOADate);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The start and end serial numbers are long, while tnEntireserialno is int. Values beyond
        /// the int range are carried only in the two long parameters.
        /// </summary>
        public void GetChangeExecdateDetAsync(string tcDepository, string tcExchangecode, int tnEntireserialno, long tnStartserialno, long tnEndserialno, System.DateTime tdOldExecutiondate, int tnOnlybentoclient, int tnPledgeinstruction, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.GetChangeExecdateDet(tcDepository, tcExchangecode, tnEntireserialno, tnStartserialno, tnEndserialno, tdOldExecutiondate, tnOnlybentoclient, tnPledgeinstruction);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tnPledgeinstruction is also taken by GetChangeExecdateDetAsync. A caller would normally
        /// pass the same value to both, but nothing here enforces it.
        /// </summary>
        public void SaveChangeExecDateAsync(System.DateTime tdNewExecutiondate, string FileName, int tnPledgeinstruction, string tcOptionType, string tcCurrentstatus, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SaveChangeExecDate(tdNewExecutiondate, FileName, tnPledgeinstruction, tcOptionType, tcCurrentstatus);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// dStartdate and dEnddate are passed as given; the range is not checked or swapped on the
        /// client side.
        /// </summary>
        public void getDeleteStockTransferAsync(int nAngleselection, string cDematsettlementfilter, System.DateTime dStartdate, System.DateTime dEnddate, string cScripfilter, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getDeleteStockTransfer(nAngleselection, cDematsettlementfilter, dStartdate, dEnddate, cScripfilter);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void setDeleteStockTransferAsync(string cTradexmlfile, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.setDeleteStockTransfer(cTradexmlfile);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The machine IP and the done-at text are forwarded unchanged alongside the XML file name.
        /// </summary>
        public void saveSEBIMtfOTPAsync(string cTradexmlfile, string tcMachineIP, string tcDoneAt, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.saveSEBIMtfOTP(cTradexmlfile, tcMachineIP, tcDoneAt);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The execution date comes before the transaction date, and both are DateTime. Keep that
        /// order.
        /// </summary>
        public void SavePooltoPooltransferAsync(string tcXmlFilename, System.DateTime tdExecutiondate, System.DateTime tdTransactionDate, string tcClientCode, string tcScripCode, string tcOptionType, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.SavePooltoPooltransfer(tcXmlFilename, tdExecutiondate, tdTransactionDate, tcClientCode, tcScripCode, tcOptionType);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getPledgeChargesDetailAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getPledgeChargesDetail();
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The parameter type is shared with write-off processing; this method only forwards it.
        /// </summary>
        public void ExProcPldgeeChargesAsync(Model.WriteOffExProcParam vGetWriteOffExProcExeParm, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.ExProcPldgeeCharges(vGetWriteOffExProcExeParm);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getDepositoryAsync(string Dpcode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getDepository(Dpcode);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }

        /// <summary>
        /// The four flags are ints, not bools. They are passed in a fixed order: consider as
        /// settle, ignore institution, ignore sub-broker, ignore clients with zero.
        /// </summary>
        public void getSEBQtrlySummaryAsync(int tnConsiderassettle, int tnIgnoreinstitution, int tnIgnoreSubbroker, int tnIgnoreclientwithzero, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getSEBQtrlySummary(tnConsiderassettle, tnIgnoreinstitution, tnIgnoreSubbroker, tnIgnoreclientwithzero);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getTurnoverChargesDetailsAsync(string tcOption, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getTurnoverChargesDetails(tcOption);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getTurnoChargesRefundDetailsAsync(Model.getTurnChargesRefund TurnChargesRefund, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getTurnoChargesRefundDetails(TurnChargesRefund);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        
        public void getProductFOBrokerageAsync(Model.getTurnChargesRefund TurnChargesRefund, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getProductFOBrokerage(TurnChargesRefund);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getBranchListAsync(object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getBranchList();
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }

        /// <summary>
        /// The client name goes first and the branch code second. Both are strings, so a swap would
        /// still compile.
        /// </summary>
        public void getClientListAsync(string ClientName, string BranchCode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getClientList(ClientName, BranchCode);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// OptionCalled is forwarded as is; this method gives it no meaning.
        /// </summary>
        public void getClientAsync(string ClientCode, string BranchCode, string OptionCalled, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getClient(ClientCode, BranchCode, OptionCalled);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getDPCodesAsync(string ClientCode, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getDPCodes(ClientCode);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// tnEntirerefno and tcReferencenumber are both forwarded. Their meaning is decided by the
        /// service, not here.
        /// </summary>
        public void getDeliveryRequestAsync(string ClientCode, System.DateTime transactiondate, string PanNumber, int tnEntirerefno, string tcReferencenumber, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getDeliveryRequest(ClientCode, transactiondate, PanNumber, tnEntirerefno, tcReferencenumber);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// The byte array and the entity are sent as separate arguments. The array is read when the
        /// task runs, so it must not be overwritten before then.
        /// </summary>
        public void InsertUpdateDeliveryRequestAsync(byte[] deliveryParameter, Model.DeliveryRequestEntity deliveryRequest, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.InsertUpdateDeliveryRequest(deliveryParameter, deliveryRequest);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        public void getSecuritytoNBFCAsync(Model.ModNBFCtoSecurities nbfc, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getSecuritytoNBFC(nbfc);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// Settlement is an int, while the other filters are strings.
        /// </summary>
        public void getInterMktShortAsync(string SettlementFilter, string Exchange, string BookType, int Settlement, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.getInterMktShort(SettlementFilter, Exchange, BookType, Settlement);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
        
        /// <summary>
        /// This exports to FileName on the service side. Completion is not reported back, so the
        /// caller cannot tell when the file is ready.
        /// </summary>
        public void ExportIntMktShortAsync(string FileName, object userState = null)
        {
            System.Threading.Tasks.Task.Factory.StartNew(delegate
            {
                try
                {
                    base.Channel.ExportIntMktShort(FileName);
                }
                catch (System.Exception e)
                {
                    throw new System.ServiceModel.FaultException(e.Message);
                }
            });
        }
    }
}
