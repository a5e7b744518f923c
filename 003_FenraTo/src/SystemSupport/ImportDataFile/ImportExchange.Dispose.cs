/*
 * Tears down the ImportExchange screen and exposes its default focus control and a loaded flag.
 * Dispose first handles the service clients: each non-null client has its completed-event handlers
 * detached and is set to null, and all but objQuanevo and objUploader are also aborted. It then
 * detaches grid, table, editor and search-window handlers, clears data sources and binding
 * members, and nulls the collections, columns, layout items, DataContext and Content. Dispose is
 * meant to run once, because after the first call grdImportExchange, tblImportExchange, search and
 * BookCombo are null and their unguarded handler removals would throw.
 */
#region USING DIRECTIVE
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using System;
using System.ServiceModel;
using System.Windows;
using DevExpress.XtraReports.Parameters;
using DevExpress.Xpf.LayoutControl;
using Microsoft.Win32;
using System.Windows.Controls;
using FenraTo.ImportProxy;
using FenraTo.SystemSupport.TransactionUpload;
#endregion

namespace FenraTo.SystemSupport.ImportDataFile
{
	/// <summary>
	/// bsModule : SystemSupport
	/// bsScreen : ImportExchange
	/// Interaction logic for ImportExchange.xaml
	/// </summary>
	public partial class ImportExchange : BaseControl, IBaseControl
	{
		#region Data Memebers
		/// <summary>
		/// Gives dtTransaction as the control that takes focus by default. After Dispose this
		/// returns null because dtTransaction is cleared there.
		/// </summary>
		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get
			{
				return dtTransaction;
			}
		}
		#endregion

		#region Dispose
		/// <summary>
		/// Releases the service clients before the UI, so no client field keeps a reference to this
		/// control's handler methods once the visual fields are cleared.
		/// </summary>
		public void Dispose()
		{
			if (mClient != null)
			{
				// Abort on a ServiceModel client closes its channel at once without waiting for
				// calls in progress. It runs before the handlers are removed.
				mClient.Abort();
				// Removing a newly created delegate still works, because delegate removal matches
				// on target and method, not on the instance.
				mClient.ImportExposureMarginCompleted -= new EventHandler<ImportExposureMarginCompletedEventArgs>(mClient_ImportExposureMarginCompleted);
				mClient.TerminalUpdateCompleted -= new EventHandler<TerminalUpdateCompletedEventArgs>(mClient_TerminalUpdateCompleted);
				mClient.getMarginDetailsCompleted -= new EventHandler<getMarginDetailsCompletedEventArgs>(mClient_getMarginDetailsCompleted);
				mClient.getImportExchangeTransdateCompleted -= new EventHandler<getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
				mClient.ImportExchangeCompleted -= new EventHandler<ImportExchangeCompletedEventArgs>(mClient_ImportExchangeCompleted);
				mClient.focloseoutCompleted -= new EventHandler<focloseoutCompletedEventArgs>(mClient_focloseoutCompleted);
				mClient.getCloseOutTranDateCompleted -= new EventHandler<getCloseOutTranDateCompletedEventArgs>(mClient_getCloseOutTranDateCompleted);
				mClient.ImportIlliquidCompleted -= new EventHandler<ImportIlliquidCompletedEventArgs>(mClient_ImportIlliquidCompleted);
				mClient.ImportNavDetailsCompleted -= new EventHandler<ImportNavDetailsCompletedEventArgs>(mClient_ImportNavDetailsCompleted);
				mClient.getSettleMastImportCompleted -= new EventHandler<getSettleMastImportCompletedEventArgs>(mClient_getSettleMastImportCompleted);
				mClient.BFTransCompleted -= new EventHandler<BFTransCompletedEventArgs>(mClient_BFTransCompleted);
				mClient.prodCodeUpdateCompleted -= new EventHandler<prodCodeUpdateCompletedEventArgs>(mClient_prodCodeUpdateCompleted);
				mClient.CALTATRAContractSCCompleted -= new EventHandler<CALTATRAContractSCCompletedEventArgs>(mClient_CALTATRAContractSCCompleted);
				mClient.GetExchDetCompleted -= new EventHandler<GetExchDetCompletedEventArgs>(mClient_GetExchDetCompleted);
				mClient.ImportBenTransctionCompleted -= new EventHandler<ImportBenTransctionCompletedEventArgs>(mClient_ImportBenTransctionCompleted);
				mClient.ImportPoolTransctionCompleted -= new EventHandler<ImportPoolTransctionCompletedEventArgs>(mClient_ImportPoolTransctionCompleted);
				mClient.getExpoDemattransCompleted -= new EventHandler<getExpoDemattransCompletedEventArgs>(mClient_getExpoDemattransCompleted);
				// Nulling the field only after every handler is gone lets the proxy be collected,
				// since the proxy no longer holds delegates pointing back at this control.
				mClient = null;
			}
			// The GetMainClient and Getcompanylisttbl handlers are named mClient_ but are removed
			// from mClientDt, so they are treated as subscriptions on this client.
			if (mClientDt != null)
			{
				mClientDt.Abort();
				mClientDt.GetMainClientCompleted -= new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
				mClientDt.GetcompanylisttblCompleted -= new EventHandler<GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
				mClientDt.GetDiectDPmasterCompleted -= new EventHandler<GetDiectDPmasterCompletedEventArgs>(mClientDt_GetDiectDPmasterCompleted);
				mClientDt = null;
			}
			// Here the handler is detached before Abort, the reverse of the order used for mClient
			// and mClientDt. Either order leaves the client aborted and unsubscribed.
			if (mOptionHistory != null)
			{
				mOptionHistory.getExchfilenameCompleted -= new EventHandler<getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
				mOptionHistory.Abort();
				mOptionHistory = null;
			}
			// objQuanevo only has its handler detached and is not aborted. The other clients are
			// aborted before they are released.
			if (objQuanevo != null)
			{
				objQuanevo.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
				objQuanevo = null;
			}
			// loWebSrv has a single subscription, CheckTradeRole, and follows the abort, detach,
			// null sequence.
			if (loWebSrv != null)
			{
				loWebSrv.Abort();
				loWebSrv.CheckTradeRoleCompleted -= new EventHandler<CheckTradeRoleCompletedEventArgs>(loWebSrv_CheckTradeRoleCompleted);
				loWebSrv = null;
			}
			// The uploader is not aborted. Only its completion and error handlers are removed
			// before the reference is dropped.
			if (objUploader != null)
			{
				objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
				objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
				objUploader = null;
			}
			// These grid, table, file-name and search handlers are removed without null checks, so
			// the fields must still be set when Dispose runs.
			grdImportExchange.CurrentItemChanged -= new CurrentItemChangedEventHandler(grdImportExchange_CurrentItemChanged);
			tblImportExchange.CellValueChanged -= new CellValueChangedEventHandler(tblImportExchange_CellValueChanged);
			tblImportExchange.ShownEditor -= new EditorEventHandler(tblImportExchange_ShownEditor);
			tblImportExchange.CellValueChanging -= new CellValueChangedEventHandler(tblImportExchange_CellValueChanging);
			ctxtFileName.DefaultButtonClick -= new RoutedEventHandler(ctxtFileName_DefaultButtonClick);
			search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
			// Unlike the handlers around it, mLookUpEdit is checked for null first, so Dispose
			// tolerates this field being unset.
			if (mLookUpEdit != null)
				mLookUpEdit.PopupOpened -= new RoutedEventHandler(mLookUpEdit_PopupOpened);
			BookCombo.DefaultButtonClick -= new RoutedEventHandler(BookCombo_DefaultButtonClick);
			// The search window's SearchDone and Closed handlers are removed before search is set
			// to null further down. Nulling it first would throw here.
			search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
			search.Closed -= new EventHandler(search_Closed);
			objAutoTrade = null;
			// Clearing ItemsSource before the grid field is released makes the grid drop its
			// reference to the bound collection.
			grdImportExchange.ItemsSource = null;
			mSearchBox = null;
			search = null;
			_ExchSpanMar = null;
			_Companylist = null;
			_Foclostab = null;
			_MainClientDeatails = null;
			_Title = null;
			FileType = null;
			SettleType = null;
			lcSpanInterestOnFile = null;
			OptionName = null;
			_DpmasterDetails = null;
			_Dpperson = null;
			_Setuppar = null;
			_OrderUpd = null;
			listExchange = null;
			_BookType = null;
			// Flagserach is an integer, so it is reset to 0 rather than nulled.
			Flagserach = 0;
			BookCombo = null;
			mLookUpEdit = null;
			loSampleFiles = null;
			_CurrActionControl = null;
			// Clearing DataContext and then Content detaches bindings and removes the visual tree
			// from this control before the named element fields are dropped.
			this.DataContext = null;
			mainlayout = null;
			this.Content = null;
			layoutItem1 = null;
			dtTransaction = null;
			lytmargin = null;
			btnbasic = null;
			myTimer = null;
			grdImportExchange = null;
			SelectRow = null;
			nchkInactive = null;
			gcExchBook = null;
			gcApprovedScrip = null;
			gcBookType = null;
			gcSettlementNo = null;
			gcMargineFile = null;
			ctxtFileName = null;
			gcFileType = null;
			cboFileType = null;
			gcSettleFormat = null;
			cboSettleFormat = null;
			gcOmnesysFile = null;
			chkOmnesysFile = null;
			gcSepratorFile = null;
			gcExchcut = null;
			gcApprovedhaircut = null;
			gcT2TScrips = null;
			gcMutualfundHc = null;
			gcValFact = null;
			gcClientCode = null;
			ctxtgcClientCode = null;
			gcClientName = null;
			gcScripCode = null;
			ctxtScripCode = null;
			gcScripName = null;
			gcResult = null;
			gcPrevYrLastSett = null;
			txtPrevYr = null;
			gcUseIntCode = null;
			cboIntCode = null;
			gcEntireSeries = null;
			gcStartSeris = null;
			gcEndSeris = null;
			gcClubCommISIN = null;
			gcDirCDSLNSDL = null;
			gcStocHold = null;
			gcSpeedAutoupl = null;
			gcBenAccTrf = null;
			gcCDSLsettle = null;
			gcNSDLdpm = null;
			gcOrderby = null;
			ccboOrderby = null;
			gcExcuDt = null;
			gcPhyBatch = null;
			gcPrfxFormat = null;
			gcEASIFormat = null;
			gcUCCcompulsory = null;
			gcTrfReson = null;
			ccboReson = null;
			gcNineReson = null;
			gcCertifSub = null;
			gcDepository = null;
			tblImportExchange = null;
			tabExportCloseout = null;
			tabControl = null;
			TabCloseout1 = null;
			grdTabCloseout1 = null;
			gcCcode = null;
			gcCname = null;
			grdFcode = null;
			grdSgroup = null;
			gBranchcode = null;
			grdcSubFamily = null;
			grdcDealercode = null;
			grdcTeamleader = null;
			grdcIntroducercode = null;
			grdcRelationshipcode = null;
			grScrippcode = null;
			grScripName = null;
			grProduct = null;
			gcSampleFile = null;
			grMultipl = null;
			grExch = null;
			grBooktyp = null;
			grSettl = null;
			dDDTOFTRAN = null;
			nstricprice = null;
			grOptiontyp = null;
			grInstyp = null;
			nBaseunit = null;
			grCUNITOFMEASUREMENT = null;
			grCUNITOFTRADING = null;
			grNTRADEABLELOT = null;
			grNPRICENUMERATOR = null;
			grNPRICEDENOMINATOR = null;
			grNGENERALNUMERATOR = null;
			grNGENERALDENOMINATOR = null;
			gDEXPIRYDATE = null;
			gCOPERATION = null;
			gNTRADINGMEMBEREXIST = null;
			gCFUTCLEARING = null;
			gCMEMBERSHIPCODE = null;
			gCOLDCLIENTID = null;
			gCTRADINGMEMBERCODE = null;
			gNPURCHQTY = null;
			gNPURCHVALUE = null;
			gNSALESQTY = null;
			gNSALESVALUE = null;
			gNNETQTY = null;
			gNNETVALUE = null;
			gNDELQUANTITY = null;
			gCSCRIPDOWNLOADCODE = null;
			gNTRADINGMEMBERCODE = null;
			gNHAVALARATE = null;
			gNMARKETRATE = null;
			gcOrderNo = null;
			gcTradeNo = null;
			grOrderTm = null;
			grTradeTm = null;
			tblTabCloseout1 = null;
			dgv1 = null;
			grid1 = null;
			_DematCDSLTab = null;
			grdColumnGenerate = null;
			// The lookup's items and its display and value member names are cleared on the control
			// itself before the field is released. This is guarded because _BookCode may be null.
			if (_BookCode != null)
			{
				_BookCode.ItemsSource = null;
				_BookCode.DisplayMember = null;
				_BookCode.ValueMember = null;
				_BookCode = null;
			}
			_DematNSDLTab = null;
			_loBooktype = null;
			chkTradeUpload = null;
			colMemberCode = null;
			dgv2 = null;
			dxTab = null;
			dxExposure = null;
			fileName = null;
			gcPrevYearSettle = null;
			gcNiftyScrip = null;
			gcIgnoreBrokerage = null;
			gcCollScrip = null;
			gcBookTypeCode = null;
			// grid2 is checked for null and has its ItemsSource cleared before release, the same
			// pattern used for grdImportExchange.
			if (grid2 != null)
			{
				grid2.ItemsSource = null;
				grid2 = null;
			}
			// Besides its items and member names, this lookup also has its PopupContentTemplate
			// cleared, so the template is not kept alive through the editor.
			if (leMemberCode != null)
			{
				leMemberCode.ItemsSource = null;
				leMemberCode.DisplayMember = null;
				leMemberCode.ValueMember = null;
				leMemberCode.PopupContentTemplate = null;
				leMemberCode = null;
			}
			lyTradeUpload = null;
			nchkInactiveYear = null;
			SelectRowYear = null;
			tabDemat = null;
			tabItemDNSDL = null;
			TabItemDematMain = null;
		}
		#endregion

		#region FORM EVENTS
		/// <summary>
		/// Wraps the _isLoaded field with no extra logic. Dispose does not reset it, so it keeps
		/// its last value after teardown.
		/// </summary>
		public bool ImportExchange_loaded
		{
			get
			{
				return _isLoaded;
			}
			set
			{
				_isLoaded = value;
			}
		}
		#endregion
	}
}
