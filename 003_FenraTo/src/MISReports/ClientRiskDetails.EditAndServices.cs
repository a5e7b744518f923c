/*
 * Drives the client risk details screen's edit, delete and save commands, and bulk-edits its risk
 * grid from a right-click menu. It also handles the asynchronous service callbacks that fill its
 * lookups and grid. Saving runs through a file upload. When the upload completes, the filter
 * selections and the current CRUD state go to SetClientRiskDetailsAsync, and
 * mClient_SetClientRiskDetailsCompleted resets buttons, pager and lookups to match that state.
 * Most callbacks unsubscribe themselves first, unpack the reply with DeCompressor, then store the
 * lists in shared fields such as _listRiskID and _listMargin. On failure they switch the form to
 * read-only through Readonly(true).
 */
using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Printing;
using AppControls;
using System.Linq;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using System.Collections.Generic;
using FenraTo.MISReportProxy;
using System.ServiceModel.Channels;
using System.Reflection;
using System.IO.IsolatedStorage;
using DevExpress.Xpf.Bars;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors;
using Model;

namespace FenraTo.MISReports
{
    #region ## CLASS ## CLASS START ##

    public partial class ClientRiskDetails : BaseControl
    {
        #region Individual Modify
        /// <summary>
        /// Puts the loaded record into edit mode by locking the client lookup, unlocking the risk
        /// template combo and disabling every command that could navigate away or start another
        /// operation.
        /// </summary>
        private void btnbasic_EditClick(object sender, AppControls.BasicButtonArgs e)
        {
            // A null DataContext means no record is bound, so the user only gets a message and no
            // control state changes.
            if (LayoutRoot.DataContext != null)
            {
                leCldetails.IsEnabled = false;
                
              
                ccboRiskTemplateCode.IsReadOnly = false;
               
                // A template code that is two spaces, null or empty calls AllowEditing(true); any
                // real code calls AllowEditing(false).
                if (ccboRiskTemplateCode.Text == "  " || ccboRiskTemplateCode.Text == null || ccboRiskTemplateCode.Text == "")
                    AllowEditing(true);
                else
                    AllowEditing(false);

                // This test leaves out the empty string, so a Text of "" enables the combo while
                // null or two spaces disable it.
                if (ccboRiskTemplateCode.Text == null || ccboRiskTemplateCode.Text == "  ")
                    ccboRiskTemplateCode.IsEnabled = false;
                else
                {
                     ccboRiskTemplateCode.IsEnabled = true;
                }
                // Refresh, both delete buttons, add, modify and the pager stay disabled until
                // mClient_SetClientRiskDetailsCompleted enables them again after the save returns.
                crud.SetEnable(ButtonType.btnRefresh, false);
                crud.SetEnable(ButtonType.btnDelete, false);
                myPager.IsEnabled = false;
                crud.SetEnable(ButtonType.Add, false);
                crud.SetEnable(ButtonType.Modify, false);
                crud.SetEnable(ButtonType.Delete, false);
            }
            else
            {
                AppControls.MessageHelper.Show("No record to Edit.");
            }
        }
        #endregion

        #region individual Delete
        /// <summary>
        /// Deletion needs a bound record; the pager is locked before CreateFile so the grid page
        /// cannot change while the delete runs.
        /// </summary>
        private void btnbasic_DeleteClick(object sender, AppControls.BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                CreateFile();
            }
            else
            {
                AppControls.MessageHelper.Show("Tables does not contain any record for Deletion.");

            }

        }
        #endregion


        /// <summary>
        /// Any exception from SaveClick is only written to the error log; the user sees no message
        /// from this handler.
        /// </summary>
        private void btnbasic_SaveClick(object sender, AppControls.BasicButtonArgs e)
        {
            try
            {
                SaveClick();
                
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region FileUploader

        /// <summary>
        /// Runs when the uploader finishes a file and sends the risk details save with the current
        /// filter selections; it unsubscribes first so a later upload does not run it twice.
        /// </summary>
        private void oUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
            
            string ln_BranchCode;        
            string ln_FamilyID;
            string ln_RegionID;
            string ln_zone;
            string ln_SubFamilyID;
            string ln_Dealer;
            string ln_TeamLeaderCode;
            string ln_IntroducerCode;
            string ln_Relation;

            // "(All Selected)" becomes an empty string so the service gets no value for that
            // filter; for example, a branch lookup showing "(All Selected)" sends "" and a lookup
            // showing a branch code sends that code.
            ln_BranchCode = (leBrancCode.Text == "(All Selected)" ? "" : leBrancCode.Text);
                ln_FamilyID = (lookupFamily.Text == "(All Selected)" ? "" : lookupFamily.Text);
                ln_RegionID = (lookUpRegion.Text == "(All Selected)" ? "" : lookUpRegion.Text);
                ln_zone = (cbcZone.Text == "(All Selected)" ? "" : cbcZone.Text);
                ln_SubFamilyID = (lookupSubFamily.Text == "(All Selected)" ? "" : lookupSubFamily.Text);
                ln_Dealer = (lookUpDealer.Text == "(All Selected)" ? "" : lookUpDealer.Text);
                ln_TeamLeaderCode = (lookUpTeamLeader.Text == "(All Selected)" ? "" : lookUpTeamLeader.Text);
                ln_IntroducerCode = (lookUpIntroducer.Text == "(All Selected)" ? "" : lookUpIntroducer.Text);
                ln_Relation = (lookUpRelation.Text == "(All Selected)" ? "" : lookUpRelation.Text);
                // The exchange argument is always sent as an empty string from here.
                String ln_Exchange = "";

            

            // Only a fully uploaded item starts the save; any other upload state just clears the
            // loading indicator.
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.Uploaded)
            {
                // The uploaded file name is kept in tcfilename and passed as the file argument of
                // the save call.
                tcfilename = e.ItemInfo.Name;
                // A fresh service client is made for each upload, and the completion handler is
                // attached before the async call so the reply cannot be missed.
                objService = ServiceFactory.CreateMISReportsClient();
                objService.SetClientRiskDetailsCompleted += new EventHandler<SetClientRiskDetailsCompletedEventArgs>(mClient_SetClientRiskDetailsCompleted);
                // CurrCRUDState goes over as text, and chkIgswProv.EditValue goes through
                // Convert.ToInt32, so true gives 1 and false or null gives 0; the reply is handled
                // by mClient_SetClientRiskDetailsCompleted.
                objService.SetClientRiskDetailsAsync(leCldetails.Text,ccboRiskTemplateCode.Text, icRiskTemplateDetails, ln_Exchange, Convert.ToString(CurrCRUDState), ln_BranchCode, ln_FamilyID, ln_RegionID, ln_zone, ln_Dealer, ln_SubFamilyID, ln_IntroducerCode, ln_Relation, ln_TeamLeaderCode, SaveFlag, Convert.ToInt32(chkIgswProv.EditValue), tcfilename, null);
            }
            else
            {
                IsLoading = false;
            }
        }

        /// <summary>
        /// An upload failure clears the loading indicator, detaches itself and shows the uploader's
        /// error text.
        /// </summary>
        private void oUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            oUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
            AppControls.MessageHelper.Show(e.Message);
        }

        #endregion

        #region Risk details Controls

        /// <summary>
        /// The popup is forced shut while the combo is read-only, so templates can only be picked
        /// after btnbasic_EditClick clears IsReadOnly.
        /// </summary>
        private void ccboRiskTemplateCode_PopupOpened_1(object sender, RoutedEventArgs e)
        {
           
            if (ccboRiskTemplateCode.IsReadOnly==false)
            ccboRiskTemplateCode.IsPopupOpen = true;
            else
            ccboRiskTemplateCode.IsPopupOpen = false;
        }

        /// <summary>
        /// The checkbox that raised Loaded is stored in the chkSelectAll field, which
        /// mClient_SetClientRiskDetailsCompleted later unchecks and disables.
        /// </summary>
        private void chkSelectAll_Loaded(object sender, RoutedEventArgs e)
        {
            chkSelectAll = (System.Windows.Controls.CheckBox)sender;
            
        }

        /// <summary>
        /// Clears the NSelect flag on each visible grid row; rows not counted in VisibleRowCount
        /// keep their flag.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                for (int i = 0; i < gcProductRiskID.VisibleRowCount; i++)
                {
                    this.gcProductRiskID.SetCellValue(i, "NSelect", 0);
                }
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sets NSelect to 1 on each visible row, which marks every row as a target for "Apply to
        /// all selected".
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                for (int i = 0; i < gcProductRiskID.VisibleRowCount; i++)
                {
                    this.gcProductRiskID.SetCellValue(i, "NSelect", 1);
                }
            }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

         #region right click functionality
        /// <summary>
        /// Adds the bulk-apply item to the cell menu only while a record is being inserted or
        /// updated, and only for the listed editable columns.
        /// </summary>
        private void grProductRiskID_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                // Committing the active edit first writes a value still being typed into the row
                // object, which ApplyCellValue_ItemClick reads.
                grProductRiskID.CommitEditing();
                if (e.MenuInfo.Column.FieldName.Equals("AdditionalMarginPercent") || 
                    e.MenuInfo.Column.FieldName.Equals("TopUpPerSpan") ||
                    e.MenuInfo.Column.FieldName.Equals("TopUpPerExposure") ||
                    e.MenuInfo.Column.FieldName.Equals("MarginPercent") ||
                    e.MenuInfo.Column.FieldName.Equals("DeliveryPercent") ||
                    e.MenuInfo.Column.FieldName.Equals("M2MProfitBenefit") ||
                    e.MenuInfo.Column.FieldName.Equals("M2MLossBenefit"  )||
                    e.MenuInfo.Column.FieldName.Equals("BookedProfitBenefit" ) ||
                    e.MenuInfo.Column.FieldName.Equals("BookedLossBenefit")   ||
                    e.MenuInfo.Column.FieldName.Equals("IngoreSpanMargin"   ) ||
                    e.MenuInfo.Column.FieldName.Equals("IngoreDervExpoMargin") ||
                    e.MenuInfo.Column.FieldName.Equals("MarginOrderAllowed"  ) ||
                    e.MenuInfo.Column.FieldName.Equals("DeliveryOrderAllowed")   ||
                    e.MenuInfo.Column.FieldName.Equals("MarginType") ||
                    e.MenuInfo.Column.FieldName.Equals("nPOA"  ) ||
                    e.MenuInfo.Column.FieldName.Equals("nBEN"  ) ||
                    e.MenuInfo.Column.FieldName.Equals("nCollat"))
                {
                    // A new menu item is built each time the menu opens, so its click handler is
                    // attached to this item only.
                    BarButtonItem bbiApplyValue = new BarButtonItem() { Content = "Apply to all selected", Name = "bbiApplyValue" };

                    bbiApplyValue.ItemClick += ApplyCellValue_ItemClick;
                    e.Customizations.Add(bbiApplyValue);
                }
            }
        }

        /// <summary>
        /// Copies the right-clicked cell's value into the same column of every visible row whose
        /// NSelect is 1.
        /// </summary>
        private void ApplyCellValue_ItemClick(object sender, ItemClickEventArgs e)
        {
            var gridMenuInfo = grProductRiskID.GridMenu.MenuInfo as GridCellMenuInfo;
            if (gridMenuInfo != null )
            {
                if (gridMenuInfo.Row != null)
                {
                    var fieldName = gridMenuInfo.Column.FieldName;
                    double ln_Value = 0;
                    int ln_Value1 = 0;
                    // flag picks how the value is written: true for columns written as int, false
                    // for columns written as double, null for the MarginType string.
                    bool? flag = false;
                    string res = string.Empty;
                    switch (fieldName)
                    {
                        // The five percent and top-up columns keep flag false, so their value is
                        // copied as a double; for example, a MarginPercent of 12.5 is written as
                        // 12.5.
                        case "AdditionalMarginPercent":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).AdditionalMarginPercent;
                             
                            break;
                        case "TopUpPerSpan":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).TopUpPerSpan;
                            break;
                        case "TopUpPerExposure":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).TopUpPerExposure;
                            break;
                        case "MarginPercent":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).MarginPercent;
                            break;
                        case "DeliveryPercent":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).DeliveryPercent;
                            break;
                        case "M2MProfitBenefit":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).M2MProfitBenefit;
                            flag = true;
                            break;
                        case "M2MLossBenefit":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).M2MLossBenefit;
                            flag = true;
                            break;
                        case "BookedProfitBenefit":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).BookedProfitBenefit;
                           flag = true;
                            break;
                        case "BookedLossBenefit":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).BookedLossBenefit;
                            flag = true;
                            break;
                        case "IngoreSpanMargin":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).IngoreSpanMargin;
                           flag = true;
                            break;
                        case "IngoreDervExpoMargin":
                             ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).IngoreDervExpoMargin;
                           flag = true;
                            break;
                        case "MarginOrderAllowed":
                             ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).MarginOrderAllowed;
                             flag = true;
                            break;
                        case "DeliveryOrderAllowed":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).DeliveryOrderAllowed;
                            flag = true;
                            break;
                        case "MarginType":
                            res = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).MarginType;
                            flag = null;
                            break;
                        case "nPOA":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).nPOA;
                            flag = true;
                            break; 
                        case "nBEN":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).nBEN;
                            flag = true;
                            break; 
                        case "nCollat":
                            ln_Value = ((GetClientRiskTemplate)gridMenuInfo.Row.Row).nCollat;
                            flag = true;
                            break; 
                    
                    }

                    // Casting to int truncates toward zero, so 1.9 in one of these flag columns
                    // would be written as 1.
                    if (flag == true)
                    {
                        ln_Value1 = (int)ln_Value;
                        for (int i = 0; i < gcProductRiskID.VisibleRowCount; i++)
                        {
                            // NSelect is the per-row flag set by the select-all checkbox handlers;
                            // only rows holding 1 are changed.
                            if ((int)gcProductRiskID.GetCellValue(i, "NSelect") == 1)
                            {
                                this.gcProductRiskID.SetCellValue(i, fieldName, ln_Value1);
                            }
                            
                        }
                    }
                    else if (flag == false)
                    {
                        for (int i = 0; i < gcProductRiskID.VisibleRowCount; i++)
                        {
                            if ((int)gcProductRiskID.GetCellValue(i, "NSelect") == 1)
                            {
                                this.gcProductRiskID.SetCellValue(i, fieldName, ln_Value);
                            }
                            
                        }
                    }
                    else if (flag == null)
                    {
                        // The MarginType text is copied as it is shown in the source row.
                        for (int i = 0; i < gcProductRiskID.VisibleRowCount; i++)
                        {
                            if ((int)gcProductRiskID.GetCellValue(i, "NSelect") == 1)
                            {
                                this.gcProductRiskID.SetCellValue(i, fieldName, res);
                            }

                        }
                    }
                }             
            }

        }

        #endregion   

        #endregion

        #region Branch Parameter Modification
        /// <summary>
        /// Master-search
        /// </summary>
 
        private void proxy_GetGlobalSelectionDetailsCompleted(object sender, FenraTo.MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs e)
        {
            // The handler detaches first, then uses the UserState string to decide which master
            // list to take from the reply.
            proxy.GetGlobalSelectionDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs>(proxy_GetGlobalSelectionDetailsCompleted);
            listContainer = new System.Collections.Generic.List<Model.ListContainer>();
                // ErrorHandle runs first, so the reply is only unpacked when the call had no
                // error.
                if ((DeCompressor.ErrorHandle(e.Error)) && DeCompressor.Execute(e.Result, out listContainer))
                {
                    // The container holds each master list at a fixed position: 0 branch, 1
                    // family, 2 sub-family, 3 zone, 4 region, 5 team leader, 6 introducer, 7
                    // relation, 8 dealer.
                    if (e.UserState.ToString() == "Branch")
                    {
                        // The branch request fills the branch, zone and region lookups together
                        // and keeps each list in its field.
                        this.leBrancCode.ItemsSource = _listBranchMaster = DeCompressor.Execute<List<GetBranchMaster>>(listContainer[0].ListItem);
                        cbcZone.ItemsSource = this._listZone = DeCompressor.Execute<List<GetZonalMaster>>(listContainer[3].ListItem);
                        lookUpRegion.ItemsSource = this._listRegion = DeCompressor.Execute<List<GetRegionMaster>>(listContainer[4].ListItem);
                    }
                    if (e.UserState.ToString() == "Family")
                    {
                        // Every request except "Branch" stores its list in two fields and passes
                        // the same key to checkForBranchFilter.
                        this._listFamily = listFamily = DeCompressor.Execute<List<GetFamilyMaster>>(listContainer[1].ListItem);
                        checkForBranchFilter("Family");
                    }
                    if (e.UserState.ToString() == "SubFamily")
                    {
                        this._listSubFamily = listSubFamily = DeCompressor.Execute<List<GetSubfamily>>(listContainer[2].ListItem);
                        checkForBranchFilter("SubFamily");
                    }
                    if (e.UserState.ToString() == "Team")
                    {
                        this._listTeamLeaderMaster = listTeamLeaderMaster = DeCompressor.Execute<List<GetTeamLeaderMaster>>(listContainer[5].ListItem);
                        checkForBranchFilter("Team");
                    }
                    if (e.UserState.ToString() == "Introducer")
                    {
                        this._listIntroducerMaster = listIntroducerMaster = DeCompressor.Execute<List<GetIntroducerMaster>>(listContainer[6].ListItem);
                        checkForBranchFilter("Introducer");
                    }
                    if (e.UserState.ToString() == "Relation")
                    {
                        this._listRelationshipMaster = listRelationshipMaster = DeCompressor.Execute<List<GetRelationshipMaster>>(listContainer[7].ListItem);
                        checkForBranchFilter("Relation");
                    }
                    if (e.UserState.ToString() == "Dealer")
                    {
                        this._listDealerMaster = listDealerMaster = DeCompressor.Execute<List<GetDealerMaster>>(listContainer[8].ListItem);
                        checkForBranchFilter("Dealer");
                    }
                }
                
            // The loading indicator clears whether or not the reply could be used.
            IsLoading = false;
        }
        
        #endregion
        
        #region ----------------Recent Add client------------------

        /// <summary>
        /// Fills the risk grid with client risk rows from the service and converts the margin type
        /// codes to display text.
        /// </summary>
        private void objService_getClientriskDataCompleted(object sender, FenraTo.MISReportProxy.getClientriskDataCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                // All three lists are rebuilt on each reply, so a failed call leaves them empty
                // and not stale.
                _list = new List<ListContainer>();
                listrecentAddClient = new List<GetClientRiskTemplate>();
                listForNavi = new List<GetClientRiskTemplate>();

                if ((DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _list)))
                {
                     // Container position 0 holds the rows for the grid, and position 1 holds the
                     // list used for navigation.
                     listrecentAddClient = DeCompressor.Execute<List<GetClientRiskTemplate>>(_list[0].ListItem);
                     listForNavi = DeCompressor.Execute<List<GetClientRiskTemplate>>(_list[1].ListItem);
                Flag = true;
                // With no rows the grid keeps its previous source and only the refresh button is
                // disabled.
                if (listrecentAddClient.Count > 0)
                    gcProductRiskID.ItemsSource = listrecentAddClient;
                else
                    crud.SetEnable(ButtonType.btnRefresh, false);
                FetchRecords1(1);
                colClientcode.Visible = colRiskTemplatecode.Visible = true;
                
                // In recent-added-client mode the template column is moved to position 2.
                if (chkRecAddClient.IsChecked == true)
                    colRiskTemplatecode.VisibleIndex = 2;

                for (int i = 0; i < listrecentAddClient.Count; i++)
                {
                    string ln_type = listrecentAddClient[i].MarginType;
                    string ln__str_type = string.Empty;
                    // Margin type codes become display text; any other code becomes an empty
                    // string, so "X" shows as blank.
                    switch (ln_type)
                    {
                        case "V": ln__str_type = "VAR MARGIN";
                            break;
                        case "D": ln__str_type = "DEFAULT MARGIN";
                            break;
                        case "H": ln__str_type = "HIGHEST OF VAR OR DEFAULT MARGIN";
                            break;
                        case "B": ln__str_type = "BROKER MARGIN";
                            break;
                    }
                    listrecentAddClient[i].MarginType = ln__str_type;


                    // The risk ID name is copied from the first _listRiskID row with the same
                    // template code, but only when the reply holds more than one row.
                    if (listrecentAddClient.Count > 1)
                    {
                        List<GetClientRiskTemplate> ln_list = _listRiskID.Where(x => x.RiskTemplateCode == listrecentAddClient[i].RiskTemplateCode).ToList();
                        if (ln_list.Count > 0)
                        listrecentAddClient[i].RiskIDName = ln_list[0].RiskIDName;
                        ln_list = null;
                    }
                }
                // lst is taken from the client lookup's source; the cast gives null when that
                // source is not a getClientlisttable list.
                lst = new List<getClientlisttable>();
                lst = leCldetails.ItemsSource as List<getClientlisttable>;

                // Entire-client mode shows every returned row; otherwise the rows are limited to
                // the clients in the lookup.
                if (chkEntireClient.IsChecked == true)
                {
                    gcProductRiskID.ItemsSource = listrecentAddClient;
                }
                else
                {
                    if (listrecentAddClient != null)
                    {
                        // This is an inner join on client code. Rows without a match in lst are
                        // dropped, and only code, template, row state and new-client flag are carried across.
                        _lstfilterClient = (from list in lst
                                            join listClient in listrecentAddClient on list.OOWNCODE equals listClient.ClientCode
                                            select new GetClientRiskTemplate
                                            {
                                                ClientCode = list.OOWNCODE,
                                                RiskTemplateCode = listClient.RiskTemplateCode,
                                                rowState = listClient.rowState,
                                                IsNewClient = listClient.IsNewClient
                                            }
                                           ).ToList();
                            gcProductRiskID.RefreshData();
                            foreach (GetClientRiskTemplate gtr in _lstfilterClient)
                            {
                                // Rows flagged as new clients are marked "I" so they go to the
                                // save as inserts.
                                if (gtr.IsNewClient)

                                    gtr.rowState = "I";

                            }


                        gcProductRiskID.ItemsSource = _lstfilterClient;
                    }


                    // On this path FetchRecords1(1) is called a second time, after the filtered
                    // list is bound.
                    this.FetchRecords1(1);
                }
            }
        
             }
            catch (Exception ex)
            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
             
        #region Apply Filter
        /// <summary>
        /// Loads the client filter results into the client lookup, keeping only entries whose
        /// FIBSTYPE is "CLIENT".
        /// </summary>
        private void objService_GetFilterDataCompleted(object sender, FenraTo.MISReportProxy.GetFilterDataCompletedEventArgs e)
        {
            IsLoading = false;
            objService.GetFilterDataCompleted -= new EventHandler<FenraTo.MISReportProxy.GetFilterDataCompletedEventArgs>(objService_GetFilterDataCompleted);
            this._listFilter = new List<getClientlisttable>();

            if ((DeCompressor.ErrorHandle(e.Error)) && DeCompressor.Execute(e.Result, out this._listFilter))
            {

                // _listSearch and _listFilter refer to the same list, and _listMain holds the
                // filtered client entries bound to the lookup.
                this._listSearch = _listFilter;
                this.leCldetails.ItemsSource = _listMain = _listSearch.Where(p => p.FIBSTYPE.Equals("CLIENT")).ToList();       
 
                
            }
            else
            {
                Readonly(true);
            }
        }

        #endregion

        #region Get RiskID For Recent Add Client
        /// <summary>
        /// Stores the risk IDs that objService_getClientriskDataCompleted uses to fill RiskIDName,
        /// then loads the first page.
        /// </summary>
        private void obj_GetRiskIDCompleted(object sender, FenraTo.MISReportProxy.GetRiskIDCompletedEventArgs e)
        {
            
            objService.GetRiskIDCompleted -= new EventHandler<FenraTo.MISReportProxy.GetRiskIDCompletedEventArgs>(obj_GetRiskIDCompleted);
            _listtemp = new List<ListContainer>();
            if ((DeCompressor.ErrorHandle(e.Error)) && DeCompressor.Execute(e.Result, out this._listtemp))
            {
                _listRiskID = DeCompressor.Execute<List<GetClientRiskTemplate>>(_listtemp[0].ListItem);
                FetchRecords(1);

            }
            else
            {
                // On failure the loading indicator is cleared here and the form is made read-only.
                IsLoading=false;
                Readonly(true);
            }
         
            
        }
        #endregion

        #region Mode
        /// <summary>
        /// Binds the service's margin types to the margin type editor and attaches that editor to
        /// the grid column.
        /// </summary>
        private void obj_GetMarginTypeCompleted(object sender, FenraTo.MISReportProxy.GetMarginTypeCompletedEventArgs e)
        {
            objService.GetMarginTypeCompleted -= new EventHandler<FenraTo.MISReportProxy.GetMarginTypeCompletedEventArgs>(obj_GetMarginTypeCompleted);

            if ((DeCompressor.ErrorHandle(e.Error)) && DeCompressor.Execute(e.Result, out _listMargin))
            {
                MarginTypeEdit.ItemsSource = _listMargin;
                // Display and value member are both MarginType, so the cell stores the same text
                // the list shows.
                MarginTypeEdit.DisplayMember = "MarginType";
                MarginTypeEdit.ValueMember = "MarginType";
                // The editor is attached by column position 3, so reordering the grid columns
                // would give it to a different column.
                gcProductRiskID.Columns[3].EditSettings = MarginTypeEdit;

            }
            else
            {
                IsLoading=false;
                Readonly(true);
            }
        }
        #endregion
                
        #region Get Risk Template
        /// <summary>
        /// The template details are only stored in _listRiskTempDetails; a failed call makes the
        /// form read-only.
        /// </summary>
        private void obj_GetRiskTemplateDetailsCompleted(object sender, FenraTo.MISReportProxy.GetRiskTemplateDetailsCompletedEventArgs e)
        {
            objService.GetRiskTemplateDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.GetRiskTemplateDetailsCompletedEventArgs>(obj_GetRiskTemplateDetailsCompleted);
            if ((DeCompressor.ErrorHandle(e.Error)) && DeCompressor.Execute(e.Result, out _listRiskTempDetails))
            {
              
            }
            else
            {
                Readonly(true);
            }
       
       
        }
        #endregion

        #region ----------------ADD CLIENT-------------------

        private void mClient_SetClientRiskDetailsCompleted(object sender, FenraTo.MISReportProxy.SetClientRiskDetailsCompletedEventArgs e)
        {
            objService.SetClientRiskDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.SetClientRiskDetailsCompletedEventArgs>(mClient_SetClientRiskDetailsCompleted);
            IsLoading = false;
         
            // Only a transport or service error takes the else branch. A non-null result leaves
            // the form in its edit state with a message shown.
            if ((DeCompressor.ErrorHandle(e.Error)))
            {
                string result;
                // After any completed call, the select-all box is unchecked and disabled so no
                // rows stay marked for bulk apply.
                if (chkSelectAll.IsChecked == true)
                {
                    chkSelectAll.IsChecked = false;
                }
                chkSelectAll.IsEnabled = false;
                // A null result means the service saved the record; the message is built from the
                // state text, such as "Record Updated Successfully".
                if (e.Result == null)
                {
                    result = string.Empty;
                    AppControls.MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Message");
                    myPager.IsEnabled = true;
                    // After an insert the form is cleared and returned to New state, and
                    // entire-client mode is forced back on before the first page is reloaded.
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        ClearsText();
                        crud.CurrFormState = FormStates.New;
                        crud.CancelTransaction();
                        crud.SetEnable(ButtonType.btnDelete, false);
                        crud.SetEnable(ButtonType.btnRefresh, false);
                        crud.SetEnable(ButtonType.Naavigation, true);
                        CurrCRUDState = string.Empty;
                        leCldetails.IsEnabled = false;

                        leCldetails.Text = "";

                        ccboRiskTemplateCode.IsEnabled = false;
                        chkEntireClient.IsEnabled = false;
                        // If entire-client mode was off, it is switched back on and
                        // setSelectionCriteria(false) is called.
                        if (chkEntireClient.IsChecked == false)
                        {
                            chkEntireClient.IsChecked = true;
                            setSelectionCriteria(false);
                        }
                        FetchRecords(1);
                        // The record counter and the pager both return to record 1 to match the
                        // page just loaded.
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        gcProductRiskID.RefreshData();
                        chkRecAddClient.IsEnabled = false;
                        btnBasic.IsEnabled = false;
                        // SaveFlag goes back to "N" once the insert has been saved.
                        SaveFlag = "N";
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {                        
                        // After a delete the controls are enabled again and the first page is
                        // reloaded.
                        EnableDisable(true);
                        CurrCRUDState = string.Empty;
                        crud.CancelTransaction();
                        gcProductRiskID.RefreshData();
                        crud.SetEnable(ButtonType.Naavigation, true);
                        crud.SetEnable(ButtonType.Delete, true);
                        FetchRecords(1);
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        // After an update the first page is reloaded, and the template combo stays
                        // enabled while the client lookup stays locked.
                        FetchRecords(1);
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        EnableDisable(true);
                        crud.SetEnable(ButtonType.btnRefresh, true);
                        CurrCRUDState = string.Empty;
                        leCldetails.IsEnabled = false;
                        ccboRiskTemplateCode.IsEnabled = true;
                    }

                    // Add and modify are enabled again after every successful result, whatever the
                    // state text was.
                    crud.SetEnable(ButtonType.Add, true);
                    crud.SetEnable(ButtonType.Modify, true);


                }
                else
                {
                    // A non-null result means the record was not saved, so the form goes back to
                    // Edit with delete and refresh enabled again.
                    AppControls.MessageHelper.Show("Record not saved.", "Message");
                    crud.CurrFormState = FormStates.Edit;
                    crud.CancelTransaction();
                    crud.SetEnable(ButtonType.btnDelete, true);
                    crud.SetEnable(ButtonType.btnRefresh, true);
                }
           
            }
            else
            {
                
                // A call error leaves the form in Edit the same way, with no extra message from
                // this handler.
                crud.CurrFormState = FormStates.Edit;
                crud.CancelTransaction();
                crud.SetEnable(ButtonType.btnDelete, true);
                crud.SetEnable(ButtonType.btnRefresh, true);
            }
        }

        #endregion ---------------- End -------------------
    }


    #endregion  ## CLASS ## CLASS END ##

}
