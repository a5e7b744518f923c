/*
 * Releases everything a SendEmailMain control holds when it is disposed: it unhooks and aborts
 * each service proxy, breaks the data bindings of its editors and grids, empties its lists, and
 * resets its counters and query strings. For each proxy the Completed handlers are removed first,
 * and in most blocks the handler on the static ServiceFactory.PdfGeneratedCountReceived event too,
 * so that neither the proxy nor that static event keeps a reference to this control. Controls get
 * DataContext set to null before their field is set to null. Several lists are cleared with no
 * null check, so Dispose relies on them still existing. A second call would throw at the first
 * such Clear.
 */
#region Using directives
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Resources;
using System.Windows.Markup;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Hierarchy;
using System.Timers;
using DevExpress.Xpf.Docking;
using AppControls;


using System.ServiceModel;
using FenraTo.MasterProxy;
using FenraTo.MainReportProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.ReportDataProxy;
using FenraTo.SystemSupportProxy;

#endregion

namespace FenraTo.SystemSupport
{
    public partial class SendEmailMain : AppControls.BaseControl, AppControls.IBaseControl, IComponentConnector
    {
        /// <summary>
        /// Runs as a single straight sequence with no try/catch. An exception in any step, for
        /// example a null list reaching an unguarded Clear, stops the rest of the teardown and
        /// leaves the later fields still set. Apart from param, every reference field touched is
        /// left null, and every counter is left at 0 or false.
        /// </summary>
        public void Dispose()
        {

            // Resetting the flag that generated InitializeComponent checks lets the XAML content
            // be connected again if InitializeComponent is called on this instance later.
            this._contentLoaded = false;

            // Cleared before it is set to null so that anything else still holding the same list
            // instance also sees it empty. There is no null check here, so the list must exist
            // when Dispose runs.
            _EmailLogStatus.Clear();
            _EmailLogStatus = null;

            if (_Exchanges != null)
                _Exchanges = null;
            // Each proxy block follows the same order: remove the Completed handlers, remove the
            // shared PDF-count handler, then Abort. Removing the handlers first means a completion
            // that the proxy raises afterwards no longer reaches this control.
            if (_InitialloReportProgressServiceClient != null)
            {
                // A new delegate built from the same method and target compares equal to the one
                // originally added, so this removes that subscription. If the handler was never
                // added, nothing changes and nothing is thrown.
                _InitialloReportProgressServiceClient.getWinInitialmarginCompleted -= new EventHandler<ReportProgressDuplexProxy.getWinInitialmarginCompletedEventArgs>(_InitialloReportProgressServiceClient_getWinInitialmarginCompleted);
                // PdfGeneratedCountReceived is reached through the type name, so it is a static
                // event that would keep this control alive. Each removal takes off one matching
                // occurrence. If the handler was added once, the later removals in the other proxy
                // blocks find nothing and do nothing.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                // Abort drops the client channel at once instead of closing it gracefully. It does
                // not wait for outstanding calls, and it does not throw when the channel is
                // already faulted.
                _InitialloReportProgressServiceClient.Abort();
            }
            _InitialloReportProgressServiceClient = null;
            // Like _EmailLogStatus, this list and _listGetClientBillEntity are cleared without a
            // null check, so they must still be allocated at this point.
            _ListFilled.Clear();
            _ListFilled = null;

             _listGetClientBillEntity.Clear();
            _listGetClientBillEntity = null;
            
            if (_loReportProgressServiceClient != null)
            {
                _loReportProgressServiceClient.getWindowRptdemattransCompleted -= new EventHandler<ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs>(_loReportProgressServiceClient_getWindowRptdemattransCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _loReportProgressServiceClient.Abort();
            }
            _loReportProgressServiceClient = null;
            if (_proxymain != null)
            {
                // The repeated removal of getUserProfDownldLoctnCompleted below finds no further
                // occurrence once one subscription is gone, so it has no effect.
                _proxymain.getUserProfDownldLoctnCompleted -= new EventHandler<MainReportProxy.getUserProfDownldLoctnCompletedEventArgs>(_proxymain_getUserProfDownldLoctnCompleted);
                _proxymain.getClientEmailInformationCompleted -= new EventHandler<MainReportProxy.getClientEmailInformationCompletedEventArgs>(loWebSrv_getClientEmailInformationCompleted);
                _proxymain.getUserProfDownldLoctnCompleted -= new EventHandler<MainReportProxy.getUserProfDownldLoctnCompletedEventArgs>(_proxymain_getUserProfDownldLoctnCompleted);
                _proxymain.Abort();
            }
            _proxymain = null;
            if (_proxymaster != null)
            {
                _proxymaster.getpoductCodeCompleted -= new EventHandler<MasterProxy.getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
                _proxymaster.Abort();
            }
            _proxymaster = null;
            if (_proxyQueryData != null)
            {
                _proxyQueryData.SendEmailCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_proxyQueryData_SendEmailCompleted);
                _proxyQueryData.Abort();
            }
            _proxyQueryData = null;
            if (_proxysystem != null)
            {
                _proxysystem.SaveMailBodyCompleted -= new EventHandler<SystemSupportProxy.SaveMailBodyCompletedEventArgs>(_proxysystem_SaveMailBodyCompleted);
                _proxysystem.getreportdetailsCompleted -= new EventHandler<SystemSupportProxy.getreportdetailsCompletedEventArgs>(_proxysystem_getreportdetailsCompleted);
                _proxysystem.getClientdetailsCompleted -= new EventHandler<SystemSupportProxy.getClientdetailsCompletedEventArgs>(_proxysystem_getClientdetailsCompleted);
                _proxysystem.getReportwiseBodyCompleted -= new EventHandler<SystemSupportProxy.getReportwiseBodyCompletedEventArgs>(_proxysystem_getReportwiseBodyCompleted);
                _proxysystem.Abort();
            }
            _proxysystem = null;
            if (_ReportData != null)
            {
                _ReportData.MergedContractCompleted -= new EventHandler<ReportDataProxy.MergedContractCompletedEventArgs>(_ReportData_MergedContractCompleted);
                _ReportData.getClientBillExportListCompleted -= new EventHandler<ReportDataProxy.getClientBillExportListCompletedEventArgs>(_ReportData_getClientBillExportListCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportData.Abort();
            }
            _ReportData = null;
            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.getDosInitialmarginCompleted -= new EventHandler<ReportDataProxy.getDosInitialmarginCompletedEventArgs>(_ReportDataProxy_getDosInitialmarginCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportDataProxy.Abort();
            }
            _ReportDataProxy = null;
            if (_ReportProgressClientbill != null)
            {
                _ReportProgressClientbill.GenerateClientBillPDFCompleted -= new EventHandler<ReportProgressDuplexProxy.GenerateClientBillPDFCompletedEventArgs>(_ReportProgressClientbill_GenerateClientBillPDFCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportProgressClientbill.Abort();
            }
            _ReportProgressClientbill = null;
            if (_ReportProgressduplexformdb != null)
            {
                _ReportProgressduplexformdb.getSttcalculationPDFCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressduplexformdb_getSttcalculationPDFCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportProgressduplexformdb.Abort();
            }
            _ReportProgressduplexformdb = null;
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.GeneratePdfCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
                _ReportProgressDuplexProxy.GetFinanceDematReportPDFCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(proxy_GetFinanceDematReportPDFCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportProgressDuplexProxy.Abort();
            }
            _ReportProgressDuplexProxy = null;
            if (_ReportProgressDuplexProxyFin != null)
            {
                _ReportProgressDuplexProxyFin.getLedgerPdfCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxyFin_getLedgerPdfCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportProgressDuplexProxyFin.Abort();
            }
            _ReportProgressDuplexProxyFin = null;
            if (_ReportProxy != null)
            {
                _ReportProxy.getExportdematCompleted -= new EventHandler<ReportDataProxy.getExportdematCompletedEventArgs>(_ReportProxy_getExportdematCompleted);
                _ReportProxy.getSTTClientListCompleted -= new EventHandler<ReportDataProxy.getSTTClientListCompletedEventArgs>(_ReportProxy_getSTTClientListCompleted);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportProxy.Abort();
            }
            _ReportProxy = null;

            // mOptionHistory is aborted without removing any event handler, and it is nulled only
            // inside the guard; when it is already null it simply stays null.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // Counters and indexes are reset to 0 so that any code reading them after teardown
            // sees the starting state rather than counts from the last run.
            BillCount = 0;
            brfilter = null;
            // Clearing DataContext before dropping the field breaks the control's bindings, so the
            // bound source object is no longer referenced through the control.
            btnRefrsh.DataContext =  null;
			btnRefrsh = null;
			btnSave.DataContext =  null;
			btnSave = null;
			btntransdt.DataContext =  null;
			btntransdt = null;
			btnbasic.DataContext =  null;
			btnbasic = null;
			checkStatus = null;
			chkBCC.DataContext =  null;
			chkBCC = null;
			chkBrnchHO.DataContext =  null;
			chkBrnchHO = null;
			chkCC.DataContext =  null;
			chkCC = null;
			chkClietnSelctn.DataContext =  null;
			chkClietnSelctn = null;
			chkcommon.DataContext =  null;
			chkcommon = null;
			chkDmtFinConf.DataContext =  null;
			chkDmtFinConf = null;
			chkEmailforAllRpts.DataContext =  null;
			chkEmailforAllRpts = null;
			chkFamilyslctn.DataContext =  null;
			chkFamilyslctn = null;
			chkFinStat.DataContext =  null;
			chkFinStat = null;
			chkIgnIlliqddate.DataContext =  null;
			chkIgnIlliqddate = null;
			chkIgnrClntstus.DataContext =  null;
			chkIgnrClntstus = null;
			chkIgnrRptSndDt.DataContext =  null;
			chkIgnrRptSndDt = null;
			chkinclBen.DataContext =  null;
			chkinclBen = null;
			chkmrkallrpts.DataContext =  null;
			chkmrkallrpts = null;
			chkNrmlPaprtop.DataContext =  null;
			chkNrmlPaprtop = null;
			chkOnlyApprovedScrip.DataContext =  null;
			chkOnlyApprovedScrip = null;
			chkProdSlcn.DataContext =  null;
			chkProdSlcn = null;
			chkSlctAllClnts.DataContext =  null;
			chkSlctAllClnts = null;
			chkUnslctAllClnts.DataContext =  null;
			chkUnslctAllClnts = null;
			chkZipRpts.DataContext =  null;
			chkZipRpts = null;
			chlAllClients.DataContext =  null;
			chlAllClients = null;
			clfilter = null;
			ClientBillExport.DataContext =  null;
			ClientBillExport = null;
			// The collections checked for null here may be unset when Dispose runs; the ones
			// cleared without a check elsewhere must not be.
			if (ClientBillexportlist != null)
				ClientBillexportlist.Clear();
			ClientBillexportlist = null;
			clientcode = null;
			if (cmbBrnchCd != null)
			{
				cmbBrnchCd.DataContext =  null;
				// For these combo editors the DisplayMember and ValueMember paths are cleared
				// along with DataContext. When the field is already null the whole block is
				// skipped and the field stays null.
				cmbBrnchCd.DisplayMember = null; cmbBrnchCd.ValueMember = null;
			}
			cmbBrnchCd = null;
			if (cmbContrctnamngConvntn != null)
			{
				cmbContrctnamngConvntn.DataContext =  null;
				cmbContrctnamngConvntn.DisplayMember = null; cmbContrctnamngConvntn.ValueMember = null;
			}
			cmbContrctnamngConvntn = null;
			if (cmbDemtCriteria != null)
			{
				cmbDemtCriteria.DataContext =  null;
				cmbDemtCriteria.DisplayMember = null; cmbDemtCriteria.ValueMember = null;
			}
			cmbDemtCriteria = null;
			if (cmbFinacialFiltr != null)
			{
				cmbFinacialFiltr.DataContext =  null;
				cmbFinacialFiltr.DisplayMember = null; cmbFinacialFiltr.ValueMember = null;
			}
			cmbFinacialFiltr = null;
			if (cmbProdCd != null)
			{
				cmbProdCd.DataContext =  null;
				cmbProdCd.DisplayMember = null; cmbProdCd.ValueMember = null;
			}
			cmbProdCd = null;
			if (cmbrptcd != null)
			{
				cmbrptcd.DataContext =  null;
				cmbrptcd.DisplayMember = null; cmbrptcd.ValueMember = null;
			}
			cmbrptcd = null;
			if (cmbSegmentselctn != null)
			{
				cmbSegmentselctn.DataContext =  null;
				cmbSegmentselctn.DisplayMember = null; cmbSegmentselctn.ValueMember = null;
			}
			cmbSegmentselctn = null;
			if (cmbSndRpts != null)
			{
				cmbSndRpts.DataContext =  null;
				cmbSndRpts.DisplayMember = null; cmbSndRpts.ValueMember = null;
			}
			cmbSndRpts = null;
			// From here on the fields are handled roughly in order of their names, so a proxy, a
			// list or a counter can appear between the controls.
			Contractclientcode = null;
			ContractCount = 0;
			cpmrvalue = 0;
			dematclientcode = null;
			DematCount = 0;
			DematFinCount = 0;
			DematHoldingsExport.DataContext =  null;
			DematHoldingsExport = null;
			if (Dematlist != null)
				Dematlist.Clear();
			Dematlist = null;
			dtIllidate.DataContext =  null;
			dtIllidate = null;
			dttrasdate.DataContext =  null;
			dttrasdate = null;
			DuplexDematfinancial.DataContext =  null;
			DuplexDematfinancial = null;
			DuplexExpStatus.DataContext =  null;
			DuplexExpStatus = null;
			DuplexForm10DB.DataContext =  null;
			DuplexForm10DB = null;
			DuplexInitialMrgin.DataContext =  null;
			DuplexInitialMrgin = null;
			// The tab items are removed before DataContext is cleared so the tab control no longer
			// holds the child content.
			dxInspTabControl.Items.Clear();
			dxInspTabControl.DataContext =  null;
			dxInspTabControl = null;
			exch = null;
			famfilter = null;
			fillsegment.Clear();
			fillsegment = null;
			FinCount = 0;
			FinStamtClient = null;
			FinStatmnt.DataContext =  null;
			FinStatmnt = null;
			FormdbClientCode = null;
			FormdDBCount = 0;
			Formloding = false;
			gcFileNameCol.DataContext =  null;
			gcFileNameCol = null;
			listClients.Clear();
			listClients = null;
			// The grid is cleaned only when it still has an ItemsSource. For example, if
			// ItemsSource is already null, its Columns and the View's DataContext are left as they
			// are, and only the field is dropped.
			if (grdClntSelcted.ItemsSource != null)
			{
				grdClntSelcted.ItemsSource =  null;
				grdClntSelcted.Columns.Clear();
				grdClntSelcted.View.DataContext =  null;
				grdClntSelcted.DataContext =  null;}
			grdClntSelcted = null;
			listreports.Clear();
			listreports = null;
			if (grdreportdetails.ItemsSource != null)
			{
				grdreportdetails.ItemsSource =  null;
				grdreportdetails.Columns.Clear();
				grdreportdetails.View.DataContext =  null;
				grdreportdetails.DataContext =  null;}
			grdreportdetails = null;
			SendStatus.Clear();
			SendStatus = null;
			if (grdSndStatus.ItemsSource != null)
			{
				grdSndStatus.ItemsSource =  null;
				grdSndStatus.Columns.Clear();
				grdSndStatus.View.DataContext =  null;
				grdSndStatus.DataContext =  null;}
			grdSndStatus = null;
			// Setting the indexer to null keeps the resource key in this control's
			// ResourceDictionary but replaces the row template object with null.
			this.Resources["greenBackgroundTemplateRow"] =  null;
			InitialCount = 0;
			if (InitialMrginexportlist != null)
				InitialMrginexportlist.Clear();
			InitialMrginexportlist = null;
			IsLedgerTableUsed = false;
			listBranchMaster.Clear();
			listBranchMaster = null;
			listproduct.Clear();
			listproduct = null;
			listRptBody.Clear();
			listRptBody = null;
			lnAngleSelection = 0;
			lnClientAngleSelection = 0;
			// The settlement master lookup proxy follows the same unhook-then-Abort order as the
			// proxies at the top of the method.
			if (loMainWebSrv != null)
			{
				loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);

				loMainWebSrv.Abort();
			}
			loMainWebSrv = null;
			lstShortcutInfo.Clear();
			lstShortcutInfo = null;
			lstStlemntMstr.Clear();
			lstStlemntMstr = null;
			lstStlemntMstrpass.Clear();
			lstStlemntMstrpass = null;
			lytEmailsectn.DataContext =  null;
			lytEmailsectn = null;
			mContainer = null;
			if (mlist != null)
				mlist.Clear();
			mlist = null;
			if (mlistDematHoldings != null)
				mlistDematHoldings.Clear();
			mlistDematHoldings = null;
			if (mlistForm10DB != null)
				mlistForm10DB.Clear();
			mlistForm10DB = null;
			mmemail.DataContext =  null;
			mmemail = null;
			multiDailydata.Clear();
			multiDailydata = null;
			objClientBillFilterCriteria = null;
			objFinancialGridFilter = null;
			objFinancialStGridFilter = null;
			objFinFilterCriteria = null;
			objFinStFilterCriteria = null;
			if (objReport != null)
			{
				objReport.GetFinancialReportNameCompleted -= new EventHandler<ReportDataProxy.GetFinancialReportNameCompletedEventArgs>(objReport_GetFinancialReportNameCompleted);

				objReport.Abort();
			}
			objReport = null;
			RptLocation = null;
			strInnerQuery = null;
			strQuery = null;
			strQueryForWindow = null;
			// The chained assignment runs right to left, so every one of these filter fields ends
			// up null.
			tcCashsettlementfilter = tcContractFilter = tcDigitalfilter = tcExchangefilter = tcFosettlementfilter = tcLedgerfilter = tcSettlementfilter = tcBillChargesFilter = null;
            tcInitialMarginParam = null;
            // Settlement range and option flags are reset together, so each of the four ends up 0.
            tnEndSettlement = tnentirecontract = tnignoreinstitution = tnStartsettlement = 0;
            txtClntsOvr.DataContext = null;
            txtClntsOvr = null;
            txtEndClCd.DataContext = null;
            txtEndClCd = null;
            txtEndFamCd.DataContext = null;
            txtEndFamCd = null;
            txtErrors.DataContext =  null;
			txtErrors = null;
			txtErrors2.DataContext =  null;
			txtErrors2 = null;
			txtPerCmpltn.DataContext =  null;
			txtPerCmpltn = null;
			txtPerCmpltn2.DataContext =  null;
			txtPerCmpltn = null;
			txtPrchs.DataContext =  null;
			txtPrchs = null;
			txtRptMrked.DataContext =  null;
			txtRptMrked = null;
			txtRptName.DataContext = null;
			txtRptName = null;
			txtRptUnmrked.DataContext = null;
			txtRptUnmrked = null;
			txtStrtClCd.DataContext = null;
			txtStrtClCd = null;
			txtStrtFamCd.DataContext = null;
			txtStrtFamCd = null;
			txtTotlClnts.DataContext = null;
			txtTotlClnts = null;
			txtTotlRcrds.DataContext = null;
			txtTotlRcrds = null;
			udsstr = null;
			// Both table views clear the Grid they are attached to through their Grid property,
			// which reaches the same grids handled above even when those grids were skipped
			// because their ItemsSource was null.
			if (viewClntSelcted != null)
			{
				viewClntSelcted.Grid.ItemsSource =  null;
				viewClntSelcted.Grid.Columns.Clear();
				viewClntSelcted.DataContext =  null;}
			viewClntSelcted = null;
			if (viewreportdetails != null)
			{
				viewreportdetails.Grid.ItemsSource =  null;
				viewreportdetails.Grid.Columns.Clear();
				viewreportdetails.DataContext =  null;
				viewreportdetails = null;
			}
			// param is given a fresh modSendEmail instead of null, so code that reads param after
			// Dispose gets an empty model rather than a null reference.
			param = new Model.modSendEmail();
			this.DataContext = null;
			// Setting Content to null detaches the whole visual tree from the control, after which
			// the LayoutRoot reference is dropped as well.
			this.Content = null;
			LayoutRoot = null;
			this.FormdbClientCode2 = null;
			AlternateColor = null;
			app = null;
			cmbContractctn = null;
			currentItem = null;
			dtemaildate = null;
			gcolmailstatus = null;
			listcomboreport = null;
			lytgrpFTP = null;
			lytItmEmaildate = null;
			OptionType = null;
			pswdlgn = null;
			// The FTP connection editors are set to null in one chained assignment, right to left,
			// without clearing their DataContext first.
			txtPortNo = txtlognusr = txtHstname = null;
			txtPerCmpltn2 = null;
			streamReader = null;
			// In the Notional P&L blocks below, the proxy is aborted and then its handler is
			// removed, and the field is set to null only inside the null check.
			if (_NotionalPProgLSerClient != null)
			{
				_NotionalPProgLSerClient.Abort();
				_NotionalPProgLSerClient.getNotinalPLEmailCompleted -= new EventHandler<ReportProgressDuplexProxy.getNotinalPLEmailCompletedEventArgs>(_NotionalPProgLSerClient_getNotinalPLEmailCompleted);
				_NotionalPProgLSerClient = null;
			}
			if (_OBJDataProxy != null)
			{
				_OBJDataProxy.Abort();
				_OBJDataProxy.GetNotionalEmailSendCompleted -= new EventHandler<ReportDataProxy.GetNotionalEmailSendCompletedEventArgs>(_OBJDataProxy_GetNotionalEmailSendCompleted);
				_OBJDataProxy = null;
			}
			// DuplexNotionalPL and DuplexTransaction are only unhooked from their PDFCompleted
			// events; no Abort is called on them.
			if (DuplexNotionalPL != null)
			{
				DuplexNotionalPL.PDFCompleted -= new EventHandler(DuplexnOTINALPL_PDFCompleted);
				DuplexNotionalPL = null;
			}
			// The transaction mail proxies use the same unhook-then-Abort order as the proxies at
			// the top, and each field is nulled inside its own null check.
			if (_TransDataProxy != null)
			{
				_TransDataProxy.GetTxnClientEmailSendCompleted -= new EventHandler<ReportDataProxy.GetTxnClientEmailSendCompletedEventArgs>(_TransDataProxy_GetTxnClientEmailSendCompleted);
				_TransDataProxy.Abort();
				_TransDataProxy = null;
			}
			if (_TransactProgLSerClient != null)
			{
				_TransactProgLSerClient.GetTxnClientEmailCompleted -= new EventHandler<ReportProgressDuplexProxy.GetTxnClientEmailCompletedEventArgs>(_TransactProgLSerClient_GetTxnClientEmailCompleted);
				_TransactProgLSerClient.Abort();
				_TransactProgLSerClient = null;
			}
			if (DuplexTransaction != null)
			{
				DuplexTransaction.PDFCompleted -= new EventHandler(DuplexTxn_PDFCompleted);
				DuplexTransaction = null;
			}
			// The export lists and criteria for Notional P&L and transactions are set to null
			// without being cleared, so any other holder of the same list instances still sees
			// their items.
			NotionalPL = null;
			Transactionexportlist = null;
            NotionalPLexportlist = null;
             TransaCrit = null;
		}
	}
}
