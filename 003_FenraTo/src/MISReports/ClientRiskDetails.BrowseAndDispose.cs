/*
 * Handles two asynchronous service replies for the client risk screen and tears the screen down
 * when it closes. The template-code reply fills the risk-template combo and applies role buttons
 * to the CRUD bar. The browse reply unpacks the first result container into a grid and opens it in
 * a new tab. Both replies go through DeCompressor, which checks the call error and unpacks the
 * payload. Dispose aborts the service proxies, detaches every handler wired to them and to the
 * editors, and then drops list and control references.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using Model;
using AppControls;
using DevExpress.Xpf.Editors;
using System.Data;
using System.Xml.XPath;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.MISReports
{
	public partial class ClientRiskDetails : BaseControl, IBaseControl
	{
		/// <summary>
		/// Reply to the template-code request. If the error check or unpacking into
		/// _listTemplateCode fails, loading stops and the screen is switched to read-only, so the
		/// user cannot edit against an empty template list.
		/// </summary>
		private void obj_GetTemplateCodeCompleted(object sender, GetTemplateCodeCompletedEventArgs e)
		{
			// Detaching first makes this handler run once per subscription, so a later request
			// must attach it again. Dispose removes it as well; removing a delegate that is not
			// attached does nothing.
			objService.GetTemplateCodeCompleted -= new System.EventHandler<GetTemplateCodeCompletedEventArgs>(obj_GetTemplateCodeCompleted);
			
			// Short-circuit order matters: Execute only runs when ErrorHandle accepts e.Error, so
			// no result is unpacked from a failed call.
			if (!DeCompressor.ErrorHandle(e.Error) || !DeCompressor.Execute<List<Model.GetClientRiskTemplate>>(e.Result, out _listTemplateCode)) 
			{
				IsLoading = false;
				Readonly(true);
				return; 
			}
			try
			{
				// Role buttons are applied only when the reply carries at least one entry, so a
				// null or empty list leaves the CRUD bar as it was.
				if (e.RoleButton != null && e.RoleButton.Count > 0)
					Helper.RoleButton(crud, e.RoleButton);
				// A template whose code is only spaces is added as a "no template" choice in the
				// combo.
				GetClientRiskTemplate obj = new GetClientRiskTemplate();
				obj.RiskTemplateCode = "  ";
				_listTemplateCode.Insert(0, obj);
				// The list is re-sorted after the insert, so the blank entry's final position
				// comes from the sort and not from Insert(0). SelectedIndex 0 below picks whatever
				// sorts first.
				_listTemplateCode = _listTemplateCode.OrderBy(p => p.RiskTemplateCode).ToList();
				ccboRiskTemplateCode.ItemsSource = _listTemplateCode;
				// Setting SelectedIndex can raise SelectedIndexChanged, whose handler Dispose
				// detaches.
				ccboRiskTemplateCode.SelectedIndex = 0;
			}
			catch (Exception ex)
			{
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}

		/// <summary>
		/// Reply to the browse request. IsLoading is cleared before the result is checked, so the
		/// busy state ends on success and on failure.
		/// </summary>
		private void objService_GetClientRiskDetailsBrowseCompleted(object sender, GetClientRiskDetailsBrowseCompletedEventArgs e)
		{
			IsLoading = false;
			// listContainer is reset before unpacking, so a failed call does not leave rows from
			// an earlier browse in it.
			listContainer = new List<ListContainer>();
			if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listContainer, true))
			{
				// Only the first container is read; its ListItem payload is unpacked into template
				// rows for the grid.
				List<GetClientRiskTemplate> listBrowse = DeCompressor.Execute<List<GetClientRiskTemplate>>(listContainer[0].ListItem);
				_mbrowseBox.GridControl.ItemsSource = listBrowse;
				// The filter panel is hidden, and the grid is added as a tab titled TitleHint plus
				// "-Browse Window", e.g. "Client Risk Details-Browse Window" if TitleHint holds
				// that title.
				_mbrowseBox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
				AddTabItem(_mbrowseBox.GridControl, TitleHint + "-Browse Window");
			}
		}

		public string GetTitle()
		{
			return "Client Risk Details";
		}

		/// <summary>
		/// The lookup returned here is the control meant to take focus by default.
		/// </summary>
		public Control DefaultFocusableControl
		{
			get { return leCldetails; }
		}

		/// <summary>
		/// Releases the screen. Service proxies are aborted before their completed handlers are
		/// detached, so pending calls are cancelled and no late reply reaches these handlers after
		/// the fields are nulled. Controls such as myPager and ccboRiskTemplateCode are used
		/// without null checks and are nulled near the end, so Dispose is meant to run once.
		/// </summary>
		public void Dispose()
		{
			// The search window exists only if it was opened, hence the null check before removing
			// its three handlers.
			if (frmSearch != null)
			{
				frmSearch.Closed -= new System.EventHandler(frmSearch_Closed);
				frmSearch.RadioButtonChecked -= new System.EventHandler(frmSearch_RadioButtonChecked);
				frmSearch.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
			}
			myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
			ln_RecNo = null;

			// objService may be null if no request was ever made. Abort comes first so an
			// in-flight call ends, and every completed handler this screen attaches is then
			// removed.
			if (objService != null)
			{
				objService.Abort();
				objService.GetTemplateCodeCompleted -= new System.EventHandler<GetTemplateCodeCompletedEventArgs>(obj_GetTemplateCodeCompleted);
				objService.GetRiskTemplateDetailsCompleted -= new System.EventHandler<GetRiskTemplateDetailsCompletedEventArgs>(obj_GetRiskTemplateDetailsCompleted);
				objService.GetMarginTypeCompleted -= new System.EventHandler<GetMarginTypeCompletedEventArgs>(obj_GetMarginTypeCompleted);
				objService.GetRiskIDCompleted -= new System.EventHandler<GetRiskIDCompletedEventArgs>(obj_GetRiskIDCompleted);
				objService.SetClientRiskDetailsCompleted -= new System.EventHandler<SetClientRiskDetailsCompletedEventArgs>(mClient_SetClientRiskDetailsCompleted);
				objService.getClientriskDataCompleted -= new System.EventHandler<getClientriskDataCompletedEventArgs>(objService_getClientriskDataCompleted);
				objService.GetFilterDataCompleted -= new System.EventHandler<GetFilterDataCompletedEventArgs>(objService_GetFilterDataCompleted);
				objService.GetClientRiskDetailsBrowseCompleted-=new System.EventHandler<GetClientRiskDetailsBrowseCompletedEventArgs>(objService_GetClientRiskDetailsBrowseCompleted);
			}
			// Nulling outside the if also covers the case where the field was already null.
			objService = null;

			// Each editor handler is removed with a new delegate of the same target and method,
			// which C# treats as equal to the one attached.
			ccboRiskTemplateCode.KeyDown -= new KeyEventHandler(ccboRiskTemplateCode_KeyDown);
			ccboRiskTemplateCode.PopupOpened -= new RoutedEventHandler(ccboRiskTemplateCode_PopupOpened_1);
			ccboRiskTemplateCode.SelectedIndexChanged -= new RoutedEventHandler(ccboRiskTemplateCode_SelectedIndexChanged);
			grProductRiskID.CellValueChanged -= new CellValueChangedEventHandler(grProductRiskID_CellValueChanged);

			CurrCRUDState = null;
			_listTemplateCode = null;
			_listClientDetails = null;
			_listRiskID = null;
			_listRiskTempDetails = null;
			_listMargin = null;
			frmSearch = null;

			if (proxy != null)
			{
				proxy.Abort();
				proxy.GetGlobalSelectionDetailsCompleted -= new System.EventHandler<GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
				proxy = null;
			}
			// Method-group removal such as cbcZone_KeyDown is equivalent to the explicit
			// new-delegate form used elsewhere.
			cbcZone.KeyDown -= cbcZone_KeyDown;
			leBrancCode.PopupClosed -= leBrancCode_PopupClosed;
			lookupFamily.PopupClosed -= lookupFamily_PopupClosed;
			lookupSubFamily.PopupClosed -= new ClosePopupEventHandler(lookupSubFamily_PopupClosed);
			lookUpRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);
			lookUpTeamLeader.PopupClosed -= new ClosePopupEventHandler(lookUpTeamLeader_PopupClosed);
			lookUpIntroducer.PopupClosed -= new ClosePopupEventHandler(lookUpIntroducer_PopupClosed);
			lookUpRegion.PopupClosed -= new ClosePopupEventHandler(lookUpRelation_PopupClosed);
			lookUpDealer.PopupClosed -= new ClosePopupEventHandler(lookUpDealer_PopupClosed);
			lookUpRelation.PopupClosed -= new ClosePopupEventHandler(lookUpRelation_PopupClosed);
			chkEntireClient.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEntireClient_EditValueChanged);
			cbcZone.PopupClosed -= cbcZone_PopupClosed;
			// chkEdit_EditValueChanged is shared by several selection checkboxes, so it has to be
			// removed from each one separately.
			chkEntireRegion.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEdit_EditValueChanged);
			chkBranchSelection.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEdit_EditValueChanged);
			chkFamilySelection.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEdit_EditValueChanged);
			chkSubGroupSelection.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEdit_EditValueChanged);
			chkEntireTeam.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEdit_EditValueChanged);
			chkEntireIntroducer.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEdit_EditValueChanged);
			chkEntireRelation.EditValueChanged -= chkEdit_EditValueChanged;
			chkEntireDealer.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEdit_EditValueChanged);

			// ClearValue drops the local IsEnabled setting, so these editors fall back to their
			// style or inherited value instead of keeping a state set from code.
			chkBranchSelection.ClearValue(UIElement.IsEnabledProperty);
			leBrancCode.ClearValue(UIElement.IsEnabledProperty);
			chkFamilySelection.ClearValue(UIElement.IsEnabledProperty);
			lookupFamily.ClearValue(UIElement.IsEnabledProperty);
			chkSubGroupSelection.ClearValue(UIElement.IsEnabledProperty);
			lookupSubFamily.ClearValue(UIElement.IsEnabledProperty);

			// Releases the selection state, filter strings and cached master lists so they are no
			// longer held through this control.
			selectedBranch = null;
			branchCode = null;
			selectedDealer = null;
			listDealerMaster = null;
			listDealerFilter = null;
			selectedIntroducer = null;
			_listIntroducerMaster=null;
			listIntroducerMaster = null;
			selectedRegion = null;
			selectedRelation = null;
			selectedFamily = null;
			selectedSubFamily = null;
			subFamilyCode = null;
			selectedTeamLeader = null;
			selectionCriteria = null;
			_listBranchMaster = null;
			str = null;
			tcDealerfilter = null;
			tcfilename = null;
			tcIntrofilter = null;
			tcRegionfilter = null;
			tcRelationfilter = null;
			tcTeamfilter = null;
			tcZonefilter = null;
			_listTeamLeaderMaster = null;
			listTeamLeaderMaster = null;
			listRelationshipMaster = null;
			_listRelationshipMaster = null;
			_listRegion = null;
			_listFamily = null;
			_listSubFamily = null;
			_listtemp = null;
			_lstSaveRecClient = null;
			_lstfilterClient = null;
			_listFilterClientDetails = null;
			_listSearch = null;
			_listFilter = null;
			_list = null;
			_listMain = null;
			_listDealerMaster=null;
			ColumnSummary = null;
			CurrCRUDState = null;
			DataType = null;
			fileName = null;
			FieldHeader = null;
			FieldName = null;
			listdistinct = null;
			listDealer = null;
			listfilterSubFamily = null;
			listFamily = null;
			listForNavi = null;
			listFilteredBranch = null;
			listFilteredClient = null;
			listFilteredRegion = null;
			listFilterFamily = null;
			listFilterTeamLeader = null;
			listIntroducer = null;
			listBranchMaster = null;
			listrecentAddClient = null;
			listRegion = null;
			listRelation = null;
			listSelectedRegion = null;
			listSubFamily = null;
			listTeamLeader = null;
			listZone = null;
			listSelectedZone = null;
			listContainer = null;
			listBranch = null;
			ln_RecNo = 0;

			// ItemsSource is cleared before the lookup references are dropped, so each lookup also
			// lets go of its bound list.
			lookUpDealer.ItemsSource = null;
			lookUpIntroducer.ItemsSource = null;
			lookUpRelation.ItemsSource = null;
			lookupSubFamily.ItemsSource = null;
			lookUpTeamLeader.ItemsSource = null;

			lookupFamily.ItemsSource = null;
			lookUpRegion.ItemsSource = null;

			lookUpDealer = null;
			lookUpIntroducer = null;
			lookUpRelation = null;
			lookupSubFamily = null;
			lookUpTeamLeader = null;
			lookupFamily = null;
			lookUpRegion = null;

			// The product risk grid loses its data source before the grid and its view fields are
			// nulled.
			gcProductRiskID.ItemsSource = null;
			grProductRiskID = null;
			gcProductRiskID = null;
			_listMargin = null;
			btnBasic = null;

			listZone = null;
			listSelectedZone = null;
			_listZone = null;

			gcBEN = null;
			gcchkBookedProfitBenefit = null;
			gcchkBookLossBenefit = null;
			gcchkDeliveryOrderAllowed = null;
			gcchkIngoreDervExpoMargin = null;
			gcchkIngoreSpanMargin = null;
			gcchkM2MLossBenefit = null;
			gcchkM2MProfitBenefit = null;
			gcchkMarginOrderAllowed = null;
			gcchkNCELECT = null;
			gcCollat = null;
			gcPOA = null;

			gctxtAddMarginPerc = null;
			gctxtDeliveryPercent = null;
			gctxtMarginPercent = null;
			gctxtTopUpPerExposure = null;
			gctxtTopUpPerSpan = null;

			branchCode = null;
			ColumnWidth = null;
			ColumnVisible = null;
			ColumnSummary = null;
			CurrCRUDState = null;
			DataType = null;
			fileName = null;
			FieldName = null;
			FieldHeader = null;
			// From here, named layout parts, grid columns and their editor settings are nulled.
			// Some fields appear more than once; nulling a field again has no further effect.
			LayoutRoot = null;
			familyCode = null;
			leBrancCode.ItemsSource = null;
			leBrancCode = null;
			crud = null;
			_mbrowseBox = null;
			cbcZone = null;
			leCldetails = null;
			ccboRiskTemplateCode = null;
			crud = null;
			myPager = null;
			colSelect = null;
			gcchkNCELECT = null;
			colRiskID = null;
			colRiskIDName = null;
			colMarginType = null;
			MarginTypeEdit = null;
			colM2MProfBene = null;
			gcchkM2MProfitBenefit = null;
			colM2MLossBenefit = null;
			gcchkM2MLossBenefit = null;
			colBookProfitBenefit = null;
			gcchkBookedProfitBenefit = null;
			colBookLossBenefit = null;
			gcchkBookLossBenefit = null;
			colIngoreSpanMargin = null;
			gcchkIngoreSpanMargin = null;
			colIngoreDervExpoMargin = null;
			gcchkIngoreDervExpoMargin = null;
			colMarginOrderAllowed = null;
			gcchkMarginOrderAllowed = null;
			colDeliveryOrderAllowed = null;
			gcchkDeliveryOrderAllowed = null;
			colAddMarginPerc = null;
			gctxtAddMarginPerc = null;
			colMarginPercent = null;
			gctxtMarginPercent = null;
			colDeliveryPercent = null;
			gctxtDeliveryPercent = null;
			colTopUpPerSpan = null;
			gctxtTopUpPerSpan = null;
			colTopUpPerExposure = null;
			gctxtTopUpPerExposure = null;
			CurrentRecordNumber = null;
			grpEntireClient = null;
			lstShortcutInfo = null;
			lytSlecttion = null;
			icRiskTemplateDetails = null;
			SaveFlag = null;
			chkSelectAll = null;
			oUploader = null;
			lblZone = null;
			colSelect = null;
			colClientcode = null;
			colPOA = null;
			colCollat = null;
			colBEN = null;
			colBookLossBenefit = null;
			colBookProfitBenefit = null;
			colIngoreDervExpoMargin = null;
			colIngoreSpanMargin = null;
			colM2MLossBenefit = null;
			colM2MProfBene = null;
			colMarginOrderAllowed = null;
			colMarginPercent = null;
			colMarginType = null;
			colRiskID = null;
			colRiskIDName = null;
			colRiskTemplatecode = null;
			colSelect = null;
			colTopUpPerExposure = null;
			colTopUpPerSpan = null;
			colDeliveryPercent = null;
			colDeliveryOrderAllowed = null;
			chkEntireClient = null;
			chkEntireDealer = null;
			chkEntireIntroducer = null;
			chkEntireRegion = null;
			chkEntireRelation = null;
			chkEntireTeam = null;
			chkEntireZone = null;
			chkFamilySelection = null;
			chkIgswProv = null;
			chkRecAddClient = null;
			chkSubGroupSelection = null;
			chkBranchSelection = null;
		}
	}
}
