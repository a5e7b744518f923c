/*
 * Filters the client lookup by ticked relationship managers or dealers, turns the risk-template
 * grid into a delimited string and a serialized upload when saving, and handles the grid's editing
 * switch, bulk-copy menu, search window, pager and tab events. SaveClick builds
 * icRiskTemplateDetails row by row and runs Validations. On success it calls CreateFile, which
 * compresses _lstSaveRecClient and starts an Uploader; on failure the CRUD toolbar is put back to
 * the state named by CurrCRUDState. The two filter methods share _listSearch as the full client
 * list and write listFilteredClient when a filter applies. The search window's handlers are
 * attached and detached across btnBasic_SearchClick, frmSearch_RadioButtonChecked and
 * frmSearch_Closed.
 */
using ServerSerialization;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.IO;
using Model;
using DevExpress.Utils;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using DevExpress.XtraRichEdit.Commands;
using DevExpress.XtraReports.Parameters;
using FenraTo.AddonProxy;
using System.Windows.Threading;
using System.ServiceModel;

namespace FenraTo.MISReports
{
    public partial class ClientRiskDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Rebuilds the client lookup from the relationship lookup's ticked rows. With none ticked,
        /// it restores the full _listSearch and may reapply the branch filter; otherwise it joins
        /// clients to the ticked rows by relationship code.
        /// </summary>
        private void checkForRelation(string filterCriteria)
        {
            listRelation = null;
            // listRelation holds the same list instance as the lookup's ItemsSource; the join
            // below reads only the ticked copy.
            listRelation = this.lookUpRelation.ItemsSource as List<GetRelationshipMaster>;
            List<GetRelationshipMaster> listrelation = listRelation.Where(p => p.NSelect == true).ToList();
            if (listrelation.Count == 0)
            {
                // Setting ItemsSource to null before handing back the same list makes the lookup
                // reload it, instead of seeing an unchanged reference.
                this.lookUpRelation.ItemsSource = null;
                lookUpRelation.ItemsSource = listRelation;
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = _listSearch;
                // IsChecked == false is not true for a null (indeterminate) value, so the branch
                // filter is reapplied only when the box is explicitly unchecked.
                if (chkBranchSelection.IsChecked == false)
                {
                    checkForBranchFilter("Client");
                }
            }
            else
            {
                // The join uses only the ticked managers, and results are ordered by account. A
                // client appears once for each ticked row that shares its relationship code.
                listFilteredClient = (from a in (from client in _listSearch
                                                 join relation in listrelation on client.CRELATIONSHIPCODE equals relation.OOWNCODE
                                                 select new { client, relation }).OrderBy(a => a.client.FIBSACCT)
                                      select new getClientlisttable
                                      {
                                          // Each result is a new object with NSelect false, so
                                          // ticks made in _listSearch are not carried into the
                                          // filtered list. Example: clients A (R1), B (R2) and C
                                          // (R1) with only R1 ticked give A and C, sorted by
                                          // FIBSACCT.
                                          NSelect = false,
                                          OOWNCODE = a.client.OOWNCODE,
                                          FIBSACCT = a.client.FIBSACCT,
                                          FIBSTYPE = a.client.FIBSTYPE,
                                          DEALERCODE = a.client.DEALERCODE,
                                          FAMILY = a.client.FAMILY,
                                          SUBFAMILY = a.client.SUBFAMILY,
                                          BRCODE = a.client.BRCODE,
                                          ZONE = a.client.ZONE,
                                          REGION = a.client.REGION,
                                          TEAMLEADER = a.client.TEAMLEADER,
                                          CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                                          CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                                      }).ToList();
                // The client lookup is cleared first for the same rebinding reason as above.
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = listFilteredClient;
            }
        }
        /// <summary>
        /// Follows the same flow as checkForRelation, but matches the ticked dealer rows against
        /// each client's DEALERCODE. A client appears once for each ticked row that shares its
        /// dealer code.
        /// </summary>
        private void checkForDealer(string filterCriteria)
        {
            listDealer = null;
            // listDealer is the lookup's own list; the join below reads only the ticked copy.
            listDealer = this.lookUpDealer.ItemsSource as List<GetDealerMaster>;
            List<GetDealerMaster> listdealer = listDealer.Where(p => p.NSelect == true).ToList();

            if (listdealer.Count == 0)
            {
                this.lookUpDealer.ItemsSource = null;
                lookUpDealer.ItemsSource = listDealer;
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = _listSearch;
                if (chkBranchSelection.IsChecked == false)
                {
                    checkForBranchFilter("Client");
                }
            }
            else
            {
                listFilteredClient = (from a in (from client in _listSearch
                                                 join dealer in listdealer on client.DEALERCODE equals dealer.OOWNCODE
                                                 select new { client, dealer }).OrderBy(a => a.client.FIBSACCT)
                                      select new getClientlisttable
                                      {
                                          // Example: clients with DEALERCODE D1, D2 and D1, with
                                          // only D1 ticked, yield the two D1 clients in FIBSACCT
                                          // order, all unticked.
                                          NSelect = false,
                                          OOWNCODE = a.client.OOWNCODE,
                                          FIBSACCT = a.client.FIBSACCT,
                                          FIBSTYPE = a.client.FIBSTYPE,
                                          DEALERCODE = a.client.DEALERCODE,
                                          FAMILY = a.client.FAMILY,
                                          SUBFAMILY = a.client.SUBFAMILY,
                                          BRCODE = a.client.BRCODE,
                                          ZONE = a.client.ZONE,
                                          REGION = a.client.REGION,
                                          TEAMLEADER = a.client.TEAMLEADER,
                                          CINTRODUCERCODE = a.client.CINTRODUCERCODE,
                                          CRELATIONSHIPCODE = a.client.CRELATIONSHIPCODE
                                      }).ToList();
                leCldetails.ItemsSource = null;
                leCldetails.ItemsSource = listFilteredClient;
            }
        }

        /// <summary>
        /// Prepares the save. It either takes the grid's list as is (SaveFlag "Y") or flattens
        /// every row into icRiskTemplateDetails, then runs Validations and either starts CreateFile
        /// or rolls the toolbar back.
        /// </summary>
        public void SaveClick()
        {
            // The three range flags start at 0 and are raised by any row whose percentage exceeds
            // 100. Nothing lowers them inside the loop, so one bad row keeps its flag set.
            AdditionalMarginCheck = 0;
            TopUpPerSpanCheck = 0;
            TopUpPerExposureCheck = 0;
            str = String.Empty;
            // str gets "Save" only when CurrCRUDState reads "Inserted"; every other state gives
            // "Update".
            if (CurrCRUDState.ToString() == "Inserted") str = "Save";
            else str = "Update";

            ClientCodeCheck = 1;
            if (SaveFlag == "Y")
            {
                _lstSaveRecClient = new List<GetClientRiskTemplate>();
                // The cast uses as, so a grid bound to another list type leaves _lstSaveRecClient
                // null.
                _lstSaveRecClient = gcProductRiskID.ItemsSource as List<GetClientRiskTemplate>;
            }
            else
            {
                // The condition reduces to this: client text is entered, or the search list has
                // rows and Entire Client is unchecked. Example: 5 clients, box unchecked and blank
                // text give true; 0 clients with blank text give false, and nothing is appended.
                if ((_listSearch.Count > 0 && chkEntireClient.IsChecked == false && string.IsNullOrWhiteSpace(leCldetails.Text)) || !string.IsNullOrWhiteSpace(leCldetails.Text))
                {
                    // Clearing the filter makes VisibleRowCount and the row indexes cover every
                    // row, not only the filtered ones.
                    gcProductRiskID.FilterString = String.Empty;
                    // Each row appends 18 comma-separated fields in a fixed order and ends with
                    // ",;". The string is only appended to here, never cleared, so it adds onto
                    // whatever icRiskTemplateDetails already held.
                    for (int Count = 0; Count <= gcProductRiskID.VisibleRowCount - 1; Count++)
                    {
                        String ln_RiskID = "";
                        // ToString fails when the RiskID cell is null. The integer cells below are
                        // unboxed with (Int32), so they must hold Int32 values, not other numeric
                        // types.
                        ln_RiskID = gcProductRiskID.GetCellValue(Count, "RiskID").ToString().Trim();
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_RiskID + ",";

                        String ln_MarginType = "";
                        ln_MarginType = gcProductRiskID.GetCellValue(Count, "MarginType").ToString().Trim();
                        // Only the first character of the margin type is kept. A blank type writes
                        // a single space, so the field count stays the same.
                        if (ln_MarginType != "") icRiskTemplateDetails = icRiskTemplateDetails + ln_MarginType.Substring(0, 1) + ",";
                        else icRiskTemplateDetails = icRiskTemplateDetails + " ,";

                        int ln_M2MProfitBenefit = 0;
                        ln_M2MProfitBenefit = (Int32)gcProductRiskID.GetCellValue(Count, "M2MProfitBenefit");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_M2MProfitBenefit + ",";

                        int ln_M2MLossBenefit = 0;
                        ln_M2MLossBenefit = (Int32)gcProductRiskID.GetCellValue(Count, "M2MLossBenefit");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_M2MLossBenefit + ",";

                        int ln_BookedProfitBenefit = 0;
                        ln_BookedProfitBenefit = (Int32)gcProductRiskID.GetCellValue(Count, "BookedProfitBenefit");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_BookedProfitBenefit + ",";

                        int ln_BookedLossBenefit = 0;
                        ln_BookedLossBenefit = (Int32)gcProductRiskID.GetCellValue(Count, "BookedLossBenefit");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_BookedLossBenefit + ",";

                        double ln_AdditionalMarginPercent = 0;
                        ln_AdditionalMarginPercent = (double)gcProductRiskID.GetCellValue(Count, "AdditionalMarginPercent");
                        // A value above 100 raises the flag and writes no field at all, so that
                        // row's record is one field short. Example: 150 sets AdditionalMarginCheck
                        // to 1, while 25.5 appends "25.5,".
                        if (ln_AdditionalMarginPercent > 0 && ln_AdditionalMarginPercent > 100) AdditionalMarginCheck = 1;
                        else icRiskTemplateDetails = icRiskTemplateDetails + ln_AdditionalMarginPercent + ",";

                        int ln_nIgnoreSpan = 0;
                        ln_nIgnoreSpan = (Int32)gcProductRiskID.GetCellValue(Count, "IngoreSpanMargin");
                        icRiskTemplateDetails = icRiskTemplateDetails + Convert.ToString(ln_nIgnoreSpan) + ",";

                        int ln_nIgnoreDerexp = 0;
                        ln_nIgnoreDerexp = (Int32)gcProductRiskID.GetCellValue(Count, "IngoreDervExpoMargin");
                        icRiskTemplateDetails = icRiskTemplateDetails + Convert.ToString(ln_nIgnoreDerexp) + ",";

                        double ln_TopUpPerSpan = 0;
                        ln_TopUpPerSpan = (double)gcProductRiskID.GetCellValue(Count, "TopUpPerSpan");
                        // The span top-up follows the same rule: a value above 100 sets
                        // TopUpPerSpanCheck and skips the field.
                        if (ln_TopUpPerSpan > 0 && ln_TopUpPerSpan > 100) TopUpPerSpanCheck = 1;
                        else icRiskTemplateDetails = icRiskTemplateDetails + ln_TopUpPerSpan + ",";

                        double ln_TopUpPerExposure = 0;
                        ln_TopUpPerExposure = (double)gcProductRiskID.GetCellValue(Count, "TopUpPerExposure");
                        // The exposure top-up also follows it, setting TopUpPerExposureCheck
                        // instead.
                        if (ln_TopUpPerExposure > 0 && ln_TopUpPerExposure > 100) TopUpPerExposureCheck = 1;
                        else icRiskTemplateDetails = icRiskTemplateDetails + ln_TopUpPerExposure + ",";

                        int ln_AllowLast = 0;
                        ln_AllowLast = (Int32)gcProductRiskID.GetCellValue(Count, "MarginOrderAllowed");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_AllowLast + ",";

                        int ln_AllowProfit = 0;
                        ln_AllowProfit = (Int32)gcProductRiskID.GetCellValue(Count, "DeliveryOrderAllowed");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_AllowProfit + ",";

                        double ln_MarginPercent = 0;
                        ln_MarginPercent = (double)gcProductRiskID.GetCellValue(Count, "MarginPercent");
                        // No range check is made on the margin or delivery percent; any value is
                        // written.
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_MarginPercent + ",";

                        double ln_DeliveryPercent = 0;
                        ln_DeliveryPercent = (double)gcProductRiskID.GetCellValue(Count, "DeliveryPercent");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_DeliveryPercent + ",";

                        int ln_POA = 0;
                        ln_POA = (Int32)gcProductRiskID.GetCellValue(Count, "nPOA");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_POA + ",";

                        int ln_BEN = 0;
                        ln_BEN = (Int32)gcProductRiskID.GetCellValue(Count, "nBEN");
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_BEN + ",";

                        int ln_Collat = 0;
                        ln_Collat = (Int32)gcProductRiskID.GetCellValue(Count, "nCollat");
                        // The closing ",;" marks the end of one row's record. Example row:
                        // "R01,F,1,0,1,0,10,0,1,5,5,1,1,20,100,1,0,1,;".
                        icRiskTemplateDetails = icRiskTemplateDetails + ln_Collat + ",;";
                    }
                }
            }
            // Validations decides between starting the upload and rolling back. On success,
            // IsLoading is set by CreateFile, not here.
            if (Validations())
            {
                    CreateFile();
            }
            else
            {
                IsLoading = false;
                // Maps the state string back to a form state before CancelTransaction, so the
                // cancel runs out of Insert, Edit or Delete. Any other string leaves CurrFormState
                // as it was.
                if (CurrCRUDState == "Inserted") crud.CurrFormState = FormStates.Insert;
                else if (CurrCRUDState == "Updated") crud.CurrFormState = FormStates.Edit;
                else if (CurrCRUDState == "Deleted") crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction();
                // Search and Report are re-enabled explicitly after the cancel.
                crud.SetEnable(AppControls.ButtonType.Search, true);
                crud.SetEnable(AppControls.ButtonType.Report, true);
            }
        }
        /// <summary>
        /// Serializes and compresses _lstSaveRecClient and uploads it; the upload's completed
        /// handler saves the risk details with the uploaded file's name.
        /// </summary>
        private void CreateFile()
        {
            // The focus call is queued on the dispatcher, so it runs after this method returns
            // rather than in the middle of it.
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                leCldetails.Focus();
            }));
            string strSelectedAcctCodes = this.leCldetails.Text;
            // The count is the number of comma-separated parts: "A,B,C" gives 3, and an empty text
            // gives 1. Above 100, a message is shown and the method returns before IsLoading is
            // set, so nothing is uploaded.
            if (strSelectedAcctCodes.Split(',').Count() > 100)
            {
                AppControls.MessageHelper.Show("Your Maximum Limit is 100 Only");
                return;
            }
            IsLoading = true;
            Random rand = new Random();
            // The name is a random number from 1 to 999999 followed by the UTC time of day with
            // ":" and "." removed. Example: 4821 at 10:15:30.1234567 gives
            // "48211015301234567.txt".
            fileName = string.Format("{0}{1}", rand.Next(1, 1000000), System.Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            // SaveClick assigns _lstSaveRecClient only when SaveFlag is "Y"; on its other path,
            // the list the field already holds is serialized.
            Byte[] bytearrca = ServerSerialization.Client.Serialize(_lstSaveRecClient);
            var compressByte = DeCompressor.GetCompressedByteArray(bytearrca);
            // The upload runs on its own; oUploader_FileUploadCompleted saves the details with the uploaded
            // file's name, so IsLoading stays true until the save returns.
            oUploader = new Uploader(fileName, compressByte);
            // Each call makes a new Uploader and attaches both handlers to it.
            oUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
            oUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadCompleted);
            oUploader.StartUpload();
        }

        #region Methods

        /// <summary>
        ///  Define which fields to allow editing
        /// </summary>
        /// <param name="allow">True - allow editing,False - disallow</param>

        public void AllowEditing(Boolean allow)
        {

            // The two checkboxes take the bool directly, while the grid columns need DevExpress's
            // DefaultBoolean form, so the flag is mapped once here.
            DefaultBoolean AllowEdit = DefaultBoolean.False;

            if (allow)
            {
                AllowEdit = DefaultBoolean.True;
            }

            chkEntireClient.IsEnabled = allow;
            chkIgswProv.IsEnabled = allow;
            // chkSelectAll is null-checked, so this method can run before that control is
            // assigned.
            if (chkSelectAll != null) chkSelectAll.IsEnabled = allow;
            colSelect.AllowEditing = AllowEdit;
            colMarginType.AllowEditing = AllowEdit;
            colM2MProfBene.AllowEditing = AllowEdit;
            colM2MLossBenefit.AllowEditing = AllowEdit;
            colBookProfitBenefit.AllowEditing = AllowEdit;
            colBookLossBenefit.AllowEditing = AllowEdit;
            colIngoreSpanMargin.AllowEditing = AllowEdit;
            colIngoreDervExpoMargin.AllowEditing = AllowEdit;
            colMarginOrderAllowed.AllowEditing = AllowEdit;
            colDeliveryOrderAllowed.AllowEditing = AllowEdit;
            colAddMarginPerc.AllowEditing = AllowEdit;
            colMarginPercent.AllowEditing = AllowEdit;
            colDeliveryPercent.AllowEditing = AllowEdit;
            colTopUpPerSpan.AllowEditing = AllowEdit;
            colTopUpPerExposure.AllowEditing = AllowEdit;
            colBEN.AllowEditing = AllowEdit;
            colPOA.AllowEditing = AllowEdit;
            colCollat.AllowEditing = AllowEdit;
            
        }
        #endregion

        #region Events
        /// <summary>
        /// Copies the value of the focused column from the selected row into that column of every
        /// visible row whose NSelect is 1.
        /// </summary>
        private void MenuItem_Click(object sender, RoutedEventArgs e)
        {
            if (gcProductRiskID.GetFocusedRow() != null)
            {
                // CommitEditing pushes an open edit into the row object first, so the value read
                // below is the one just typed.
                grProductRiskID.CommitEditing();
                String FieldName = gcProductRiskID.CurrentColumn.FieldName;
                double selectedCellValue = 0.0;
                int chkint = 0;
                // intcell has three states: true marks integer columns, false (the default) marks
                // double columns, and null marks the string MarginType column.
                Nullable<Boolean> intcell = new Nullable<Boolean>(false);
                // This local str hides the field of the same name that SaveClick sets.
                string str = string.Empty;
                // A field name not listed here keeps intcell false and selectedCellValue at 0.0,
                // so 0.0 is written into that column of the ticked rows.
                switch (FieldName)
                {
                    case "AdditionalMarginPercent":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).AdditionalMarginPercent;
                        break;
                    case "TopUpPerSpan":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).TopUpPerSpan;
                        break;
                    case "TopUpPerExposure":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).TopUpPerExposure;
                        break;
                    case "MarginPercent":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).MarginPercent;
                        break;
                    case "DeliveryPercent":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).DeliveryPercent;
                        break;
                    case "M2MProfitBenefit":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).M2MProfitBenefit;
                        intcell = true;
                        break;
                    case "M2MLossBenefit":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).M2MLossBenefit;
                        intcell = true;
                        break;
                    case "BookedProfitBenefit":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).BookedProfitBenefit;
                        intcell = true;
                        break;
                    case "BookedLossBenefit":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).BookedLossBenefit;
                        intcell = true;
                        break;
                    case "IngoreSpanMargin":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).IngoreSpanMargin;
                        intcell = true;
                        break;
                    case "IngoreDervExpoMargin":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).IngoreDervExpoMargin;
                        intcell = true;
                        break;
                    case "MarginOrderAllowed":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).MarginOrderAllowed;
                        intcell = true;
                        break;
                    case "DeliveryOrderAllowed":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).DeliveryOrderAllowed;
                        intcell = true;
                        break;
                    case "MarginType":
                        str = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).MarginType;
                        intcell = null;
                        break;
                    case "nPOA":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).nPOA;
                        intcell = true;
                        break;
                    case "nBEN":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).nBEN;
                        intcell = true;
                        break;
                    case "nCollat":
                        selectedCellValue = (gcProductRiskID.SelectedItem as GetClientRiskTemplate).nCollat;
                        intcell = true;
                        break;
                }
                if (intcell == true)
                {
                    // The value came from an integer property, so the cast back is exact. Example:
                    // M2MProfitBenefit 1 on the selected row sets 1 on every ticked row.
                    chkint = (Int32)selectedCellValue;
                    for (int RowCount = 0; RowCount < gcProductRiskID.VisibleRowCount; RowCount++)
                    {
                        // NSelect is unboxed as Int32, so the tick column must hold integers.
                        // Unticked rows, including the source row when it is unticked, are left
                        // unchanged.
                        if ((Int32)gcProductRiskID.GetCellValue(RowCount, "NSelect") == 1)
                        {
                            gcProductRiskID.SetCellValue(RowCount, FieldName, chkint);
                        }
                    }
                }
                else if (intcell == false)
                {
                    for (int RowCount = 0; RowCount < gcProductRiskID.VisibleRowCount; RowCount++)
                    {
                        if ((Int32)gcProductRiskID.GetCellValue(RowCount, "NSelect") == 1)
                        {
                            // Example: TopUpPerSpan 12.5 on the selected row, with rows 2 and 5
                            // ticked, writes 12.5 into both.
                            gcProductRiskID.SetCellValue(RowCount, FieldName, selectedCellValue);
                        }
                    }
                }
                else if (!intcell.HasValue)
                {
                    for (int RowCount = 0; RowCount < gcProductRiskID.VisibleRowCount; RowCount++)
                    {
                        if ((Int32)gcProductRiskID.GetCellValue(RowCount, "NSelect") == 1)
                        {
                            gcProductRiskID.SetCellValue(RowCount, FieldName, str);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Marking the event handled stops the default opening; the SpinEdit's own ContextMenu is
        /// opened directly instead.
        /// </summary>
        private void PART_Editor_ContextMenuOpening(object sender, ContextMenuEventArgs e)
        {
            (sender as DevExpress.Xpf.Editors.SpinEdit).ContextMenu.IsOpen = true;
            e.Handled = true;
        }

        #region Combo_Keydown
        /// <summary>
        /// Space opens and Enter closes the template popup; both keys are ignored while the combo
        /// is read-only.
        /// </summary>
        private void ccboRiskTemplateCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (ccboRiskTemplateCode.IsReadOnly == false)
            {
                if (e.Key == Key.Space)
                    this.ccboRiskTemplateCode.IsPopupOpen = true;
                else if (e.Key == Key.Enter)
                    this.ccboRiskTemplateCode.IsPopupOpen = false;
            }
        }
        #endregion
        /// <summary>
        /// Opens the account search only when _listSearch has rows. The option-history call is
        /// asynchronous, and nothing here waits for its result.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            if (_listSearch.Count != 0)
            {
                try
                {
                    this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    this.mOptionHistory.OptionHistoryAsync("Personal Addon II", "Ld Equate Option - Client Risk Details - Search Click", 2182, null);
                    frmSearch.Title = "Account Search";
                    frmSearch.Columns.Clear();
                    frmSearch.ShowDialog();
                    // RadioButtonChecked is attached only after ShowDialog is called.
                    // frmSearch_RadioButtonChecked and frmSearch_Closed adjust that attachment
                    // from then on.
                    frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                }
                catch (Exception ex)
                {
                    // Any exception here, including one from the service client, is only logged
                    // with the method name, so the window may not have opened.
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
            else
            {
                AppControls.MessageHelper.Show("No record found for Search.");
            }
        }

        #region Form - Search Window
        void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // The -= removes one SearchDone subscription and the += adds one back. The count
                // is therefore unchanged when one existed and becomes one when none did, while
                // RadioButtonChecked is detached once.
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Columns.Clear();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // searchcount is set to 1 before SearchClick runs.
                searchcount = 1;
                // SearchClick detaches one copy again at its end, so one stays attached.
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                // The checked radio button's content text is the only argument passed to
                // SearchClick.
                string radioName = ((ContentControl)sender).Content.ToString();
                SearchClick(radioName);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region PageChanged
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The new page index is kept in ln_RecNo, and Flag picks which of the two fetch
            // methods loads that page.
            ln_RecNo = e.NewValue;
            if (Flag)
            {
                FetchRecords1(ln_RecNo);
            }
            else
                FetchRecords(ln_RecNo);
        }

        #endregion

        #region CheckEditSearch
        private void chkRecAddClient_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // An indeterminate (null) IsChecked counts as unchecked, so RecAddClient is true only
            // for a ticked box.
            if (chkRecAddClient.IsChecked == true)
                RecAddClient = true;
            else
                RecAddClient = false;
        }
        #endregion


        #region Grid Events

        private void TabControl_TabHiding(object sender, DevExpress.Xpf.Core.TabControlTabHidingEventArgs e)
        {
            // Hiding any tab re-enables the Print button, and nothing here disables it again.
            crud.SetEnable(AppControls.ButtonType.Print, true);
        }
        #endregion
        #endregion
    }
}
