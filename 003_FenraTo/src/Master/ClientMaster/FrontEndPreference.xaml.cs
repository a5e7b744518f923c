/*
 * Edits front-end trading preferences for many client records in one pass. A template fills a
 * parameter panel with default values. Zone, region, branch, family, subfamily and dealer filters
 * decide which records the service returns into the grid. Checked grid rows take the panel values,
 * and rows marked "I" or "U" are sent back to be saved. Startup chains two service calls:
 * instrument and template lookups first, then the branch, zone and region masters; family,
 * subfamily and dealer lists are requested when their "entire" checkbox is cleared. Fetching and
 * saving both post a compressed payload through an Uploader, and its completion handler then calls
 * the service with the uploaded item's name.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.Master.ClientMaster.FrontEndLimits;
using System.Threading.Tasks;
using DevExpress.Xpf.Editors.Settings;
using FenraTo;
using DevExpress.Xpf.Editors.Validation;
using System.Linq.Expressions;
using System.Reflection;
using System.ServiceModel;
using AppControls;
using Model;

namespace FenraTo.Master.ClientMaster
{
    public partial class FrontEndPreference : BaseControl, IBaseControl
    {
        #region variebles declaration

        /// <summary>
        /// Created again by refreshData and addData for each upload; the completion handler
        /// attached to it decides whether the upload leads to a fetch
        /// (oUploader_FileUploadCompleted) or an insert (oUploader_FileUploadInsertCompleted).
        /// </summary>
        Uploader oUploader = null;
        /// <summary>
        /// Holds the most recently created master service client; several methods replace it before
        /// starting a call, and Dispose aborts and detaches whichever instance it holds at that
        /// time.
        /// </summary>
        MasterProxy.MasterServiceClient _proxy = null;
        /// <summary>
        /// Working list of grid rows shared by the header check handlers and RefreshDataAdd;
        /// ChkCheck_Unchecked does nothing while it is null or empty, so it must first be filled by
        /// ChkCheck_Checked.
        /// </summary>
        List<ModFEPreferenceDetails> lolist = null;
        /// <summary>
        /// Full, unfiltered master lists as last received from the service; the checkFor*Filter
        /// methods join against these to build narrowed copies, so they must not be replaced by
        /// filtered lists.
        /// </summary>
        List<GetSubfamily> _listSubFamily = new List<GetSubfamily>();
        List<GetFamilyMaster> _listFamily = new List<GetFamilyMaster>();
        List<GetBranchMaster> _listBranchMaster = new List<GetBranchMaster>();
        List<GetZonalMaster> _listZone = new List<GetZonalMaster>();
        List<GetRegionMaster> _listRegion = new List<GetRegionMaster>();
        List<GetDealerMaster> _listDealerMaster = new List<GetDealerMaster>();
        /// <summary>
        /// Scratch results of the zone, region and dealer filters; each is rebuilt from the master
        /// lists on every filter pass, so values left here between calls carry no state that the
        /// filters depend on.
        /// </summary>
        List<GetZonalMaster> listSelectedZone = null;
        List<GetRegionMaster> listFilteredRegion = null;
        List<GetBranchMaster> listFilteredBranch = null;
        List<GetRegionMaster> listSelectedRegion = null;
        List<GetRegionMaster> listRegion = null;
        List<GetDealerMaster> listDealer = null;
        List<GetZonalMaster> listZone = null;
        List<GetDealerMaster> listDealerFilter = null;

        /// <summary>
        /// Supplies the range checks used by the grid cell validation and the panel text boxes;
        /// each check returns false when the value is rejected, and the caller then resets the
        /// value to 0.
        /// </summary>
        private GlobalSettingHelper oGSHelper = new GlobalSettingHelper();
        /// <summary>
        /// _listMarginDetails receives one decompressed chunk at a time, and
        /// _listMarginDetailsResult accumulates all chunks and serves as the grid source that
        /// RefreshDataAdd copies and replaces.
        /// </summary>
        List<ModFEPreferenceDetails> _listMarginDetails = new List<ModFEPreferenceDetails>();
        List<ModFEPreferenceDetails> _listMarginDetailsResult = new List<ModFEPreferenceDetails>();
        /// <summary>
        /// Template rows from the instrument-data call, kept so that
        /// cboTemplateCode_SelectedIndexChanged can find the row for the chosen template code.
        /// </summary>
        List<ModFtLookup> lstFrontendPreflookup = new List<ModFtLookup>();
        /// <summary>
        /// Comma-joined codes of the ticked regions and dealers, rebuilt each time the matching
        /// popup closes.
        /// </summary>
        string selectedRegion = String.Empty;
        string selectedDealer = String.Empty;
        /// <summary>
        /// The header check box of the grid's check column, captured when it first loads; ResetForm
        /// sets it back to unchecked, so that box must have loaded before a reset.
        /// </summary>
        CheckEdit mCheckEdit = null;
        /// <summary>
        /// Rows for the shortcut-key help grid, filled once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Client for the option-history call that ExportExcel makes before exporting.
        /// </summary>
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        #endregion
        #region formLoad_Constructor
        /// <summary>
        /// Constructor
        /// </summary>
        public FrontEndPreference()
        {
            // InitializeComponent must run first because setDetails and ShortCutBind use named
            // elements such as myOperation and ShortcutKeyInfo, which are assigned inside it.
            InitializeComponent();
            AllowMultipleInstance = false;
            // Starts the chain of service calls (instrument data, then branch masters) and wires
            // the toolbar callbacks.
            setDetails();
            ShortCutBind();
            // The Loaded handler only selects the first instrument code and removes itself.
            Loaded += new RoutedEventHandler(FrontEndPreference_Loaded);
        }
        //Formload Event
        private void FrontEndPreference_Loaded(object sender, RoutedEventArgs e)
        {
            // Loaded fires each time the control is added to the visual tree, so the handler
            // detaches itself to run on the first load and no later one.
            Loaded -= new RoutedEventHandler(FrontEndPreference_Loaded);
            cboInstrumentCode.SelectedIndex = 0;
            
        }
        #endregion

        #region Events
        /// <summary>
        /// Onclosed event of branch code
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lcBrancCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // The list is null until its master data has been fetched, and
            // chkEdit_EditValueChanged also sets some lists to null when their "entire" box is
            // ticked.
            if (lcBrancCode.ItemsSource == null)
                return;
            var list = lcBrancCode.ItemsSource as List<Model.GetBranchMaster>;
            // Joins the codes of ticked rows with commas in list order; for example, ticked rows
            // B01 and B03 give "B01,B03", and that text is later sent as the branch filter.
            string str = string.Join(",",list.Where(x => x.NSelect == true).Select(y => y.BRANCHCODE));
            lcBrancCode.Text = str;
            // Nothing ticked means no branch filter, so the "all branches" box is ticked, which
            // raises chkEdit_EditValueChanged if the value changes and resets the branch-driven
            // lists.
            if (string.IsNullOrEmpty(str))
                chkBranchSelection.IsChecked = true;

        }

        /// <summary>
        /// Onclosed event of Family code
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookupFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (lookupFamily.ItemsSource == null)
                return;
            var list = lookupFamily.ItemsSource as List<Model.GetFamilyMaster>;
            // Same scheme as the branch popup, joining OOWNCODE of the ticked family rows; an
            // empty result ticks the "all families" box.
            string str = string.Join(",", list.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookupFamily.Text = str;
            if (string.IsNullOrEmpty(str))
                chkFamilySelection.IsChecked = true;
        }

        /// <summary>
        /// Onclosed event of SubFamily code
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookupSubFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (lookupSubFamily.ItemsSource == null)
                return;
            var list = lookupSubFamily.ItemsSource as List<Model.GetSubfamily>;
            // Same scheme for the subfamily rows; an empty result ticks the subgroup box, which
            // clears the subfamily list in chkEdit_EditValueChanged.
            string str = string.Join(",", list.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookupSubFamily.Text = str;
            if (string.IsNullOrEmpty(str))
                chkSubGroupSelection.IsChecked = true;
        }

        /// <summary>
        /// Zone selection change event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Region and branch lists are rebuilt from the zone choice before the empty case ticks
            // chkEntireZone, so the dependent lists are already correct when the checkbox handler
            // runs.
            checkForZoneFilter();
            if (cbcZone.SelectedItems != null && cbcZone.SelectedItems.Count == 0)
                chkEntireZone.IsChecked = true;
        }
        /// <summary>
        /// Region selection change event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (lookUpRegion.ItemsSource == null)
                return;
            // Keeps the region list and the joined region codes in fields, then narrows the branch
            // list by those regions through checkForRegionFilter.
            listRegion = lookUpRegion.ItemsSource as List<GetRegionMaster>;
            selectedRegion = string.Join(",", listRegion.Where(x => x.NSelect == true).Select(y => y.CROCODE));
            lookUpRegion.Text = selectedRegion;
            checkForRegionFilter();
            if (string.IsNullOrEmpty(selectedRegion))
                chkEntireRegion.IsChecked = true;
        }
        /// <summary>
        /// Dealer selection change event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void lookUpDealer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (lookUpDealer.ItemsSource == null)
                return;
            listDealer = lookUpDealer.ItemsSource as List<GetDealerMaster>;
            // Builds the dealer filter text from ticked dealers; dealers do not narrow any other
            // list.
            selectedDealer = string.Join(",", listDealer.Where(x => x.NSelect == true).Select(y => y.OOWNCODE));
            lookUpDealer.Text = selectedDealer;
            if (string.IsNullOrEmpty(selectedDealer))
                chkEntireDealer.IsChecked = true;
        }
        /// <summary>
        /// KeyDown Event on ZoneCode
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cbcZone_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the zone popup so zones can be picked from the keyboard.
            if(e.Key == Key.Space)
                cbcZone.IsPopupOpen = true;
        }
        /// <summary>
        /// To check for zone filter
        /// </summary>
        private void checkForZoneFilter()
        {
            // With no zone chosen, the full branch and region lists come back; setting ItemsSource
            // to null first makes the control rebind even when the same list instance is assigned
            // again.
            if (cbcZone.SelectedItems.Count == 0)
            {
                lcBrancCode.ItemsSource = null;
                lcBrancCode.ItemsSource = _listBranchMaster;
                lookUpRegion.ItemsSource = null;
                lookUpRegion.ItemsSource = _listRegion;
            }
            else
            {
                // Inner join on CZOCODE keeps regions that belong to a chosen zone, sorted by
                // region code. For example, zones N and S with regions R3(N), R1(S) and R2(E) give
                // R1, R3. Each row is a new object with NSelect false, so earlier region ticks are
                // dropped.
                listSelectedZone = cbcZone.SelectedItems.Cast<GetZonalMaster>().ToList();
                listFilteredRegion = (from region in _listRegion
                                      join zone in listSelectedZone
                                          on region.CZOCODE equals zone.CZOCODE
                                      orderby region.CROCODE
                                      select new { region, zone }
                                     ).Select(a => new GetRegionMaster()
                                     {
                                         CROCODE = a.region.CROCODE,
                                         CRONAME = a.region.CRONAME,
                                         CZOCODE = a.region.CZOCODE,
                                         CZONAME = a.region.CZONAME ,
                                         NSelect = false
                                     }).ToList();

                // Branches are narrowed the same way by zone and sorted by branch code, again as
                // fresh copies with NSelect false, so no branch stays ticked after the zone
                // changes.
                listFilteredBranch = (from branch in _listBranchMaster
                                      join zone in listSelectedZone
                                          on branch.CZOCODE equals zone.CZOCODE
                                      orderby branch.BRANCHCODE
                                      select new { branch, zone }
                                     ).Select(a => new GetBranchMaster()
                                     {
                                         NSelect = false,
                                         BRANCHCODE = a.branch.BRANCHCODE,
                                         BRANCHNAME = a.branch.BRANCHNAME,
                                         CROCODE = a.branch.CROCODE,
                                         CRONAME = a.branch.CRONAME,
                                         CZOCODE = a.branch.CZOCODE,
                                         CZONAME = a.branch.CZONAME
                                     }).ToList();
                lookUpRegion.ItemsSource = null;
                lookUpRegion.ItemsSource = listFilteredRegion;
                lcBrancCode.ItemsSource = null;
                lcBrancCode.ItemsSource = listFilteredBranch;
                // All branches are now unticked, so this call sends the family, subfamily and
                // dealer lookups back to their full lists.
                checkForBranchFilter("");
                // The text shows "(Not Selected)" when the matching "entire" box is clear, because
                // the fresh copies have no ticked rows yet.
                lcBrancCode.Text = (chkBranchSelection.IsChecked == true) ? string.Empty : "(Not Selected)";
                lookUpRegion.Text = (chkEntireRegion.IsChecked == true) ? string.Empty : "(Not Selected)";
            }

        }

        /// <summary>
        /// To check for Region filter
        /// </summary>
        private void checkForRegionFilter()
        {
            // Expects lookUpRegion to hold a List<GetRegionMaster>; only rows with NSelect true
            // count as chosen regions.
            listSelectedRegion = (lookUpRegion.ItemsSource as List<GetRegionMaster>).Where(x => x.NSelect == true).ToList();
            if (listSelectedRegion.Count == 0)
            {
                // No region and no zone chosen means no restriction, so the full branch list is
                // bound again.
                if (cbcZone.SelectedItems.Count == 0)
                {
                    lcBrancCode.ItemsSource = null;
                    lcBrancCode.ItemsSource = _listBranchMaster;
                }
                else
                {
                    // With zones chosen but no region ticked, branches fall back to the zone join,
                    // so the zone filter still applies.
                    listSelectedZone = cbcZone.SelectedItems.Cast<GetZonalMaster>().ToList();
                    listFilteredBranch = (from branch in _listBranchMaster
                                          join zone in listSelectedZone
                                              on branch.CZOCODE equals zone.CZOCODE
                                          orderby branch.BRANCHCODE
                                          select new { branch, zone }
                                         ).Select(a => new GetBranchMaster()
                                         {
                                             NSelect = false,
                                             BRANCHCODE = a.branch.BRANCHCODE,
                                             BRANCHNAME = a.branch.BRANCHNAME,
                                             CROCODE = a.branch.CROCODE,
                                             CRONAME = a.branch.CRONAME,
                                             CZOCODE = a.branch.CZOCODE,
                                             CZONAME = a.branch.CZONAME
                                         }).ToList();
                    lcBrancCode.ItemsSource = null;
                    lcBrancCode.ItemsSource = listFilteredBranch;
                }
            }
            else
            {
                // Ticked regions take precedence: branches are joined on CROCODE. The region list
                // was already narrowed by zone, so the zone choice is carried through the regions.
                listFilteredBranch = (from branch in _listBranchMaster
                                      join region in listSelectedRegion
                                          on branch.CROCODE equals region.CROCODE
                                      orderby branch.BRANCHCODE
                                      select new { branch, region }
                                     ).Select(a => new GetBranchMaster()
                                     {
                                         NSelect = false,
                                         BRANCHCODE = a.branch.BRANCHCODE,
                                         BRANCHNAME = a.branch.BRANCHNAME,
                                         CROCODE = a.branch.CROCODE,
                                         CRONAME = a.branch.CRONAME,
                                         CZOCODE = a.branch.CZOCODE,
                                         CZONAME = a.branch.CZONAME
                                     }).ToList();

                lcBrancCode.ItemsSource = null;
                lcBrancCode.ItemsSource = listFilteredBranch;
                // The branch copies are all unticked, so the family, subfamily and dealer lists
                // revert to their full master lists.
                checkForBranchFilter("");
                lcBrancCode.Text = (chkBranchSelection.IsChecked == true) ? string.Empty : "(Not Selected)";
            }
        }
        /// <summary>
        ///  Validation 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void GridColumn_Validate(object sender, DevExpress.Xpf.Grid.GridCellValidationEventArgs e)
        {
            // Reads the edited row through the row-validation event args; that row's rowState is
            // set below when the value passes the check.
            ModFEPreferenceDetails dXX = (e as DevExpress.Xpf.Grid.GridRowValidationEventArgs).Row as ModFEPreferenceDetails;
            bool flag = true;
            switch (e.Column.FieldName)
            {
                // Each of these flag columns is checked by the shared helper against the grid,
                // which reports failure as false.
                case "ownOrdersAllowed":
                case "marginAllowed":
                case "deliveryAllowed":
                case "allowOrderShortSelling":
                case "allowAutoSquareOff":
                case "allowOnlySquareOff":
                case "stopBying":
                case "stopSelling":
                case "nAllowpoaQty":
                case "nStockforDelSell":
                case "nAllowSqrofMarPos":
                case "nCrforsale":
                    flag = oGSHelper.ValidatTZTAllowed(Convert.ToDouble(e.Value), grEquatePreferenceDetails);
                    // Focuses the edited column so that a reset value and the reopened editor land
                    // on the cell that failed.
                    grEquatePreferenceDetails.CurrentColumn = grEquatePreferenceDetails.Columns[e.Column.FieldName];
                    // The edited cell is set back to 0 only when the helper check fails.
                    if (!flag)
                        grEquatePreferenceDetails.SetCellValue(grEquatePreferenceDetails.View.FocusedRowHandle, grEquatePreferenceDetails.Columns[e.Column.FieldName], 0);
                    break;
            }

            // On failure the row edit is cancelled and the editor reopened on the same column, so
            // the value must be entered again before moving on.
            if (!flag)
            {
                grViewEquatePreferenceDetails.CancelRowEdit();
                grViewEquatePreferenceDetails.ShowEditor(e.Column.FieldName);
            }
            else
            {// To Add / Update records on load
                // A passing edit marks the row "I" for a new client or "U" otherwise; addData
                // sends only rows with one of these two states.
                dXX.rowState = dXX.IsNewClient ? "I" : "U";
            }
        }
        /// <summary>
        /// Upload complete event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void oUploader_FileUploadInsertCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Detaches itself so one upload leads to exactly one insert call from this handler.
            oUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadInsertCompleted);
            // Only a finished upload goes on to the insert; any other state ends here and leaves
            // the loading state as it is.
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.Uploaded)
            {
                LoadingText = "Adding Records..";
                _proxy = ServiceFactory.CreateMasterClient();
                _proxy.InsertPreferenceDetailsCompleted += new EventHandler<MasterProxy.InsertPreferenceDetailsCompletedEventArgs>(_proxy_InsertPreferenceDetailsCompleted);
                // The insert call receives the uploaded item's name;
                // _proxy_InsertPreferenceDetailsCompleted handles the reply.
                _proxy.InsertPreferenceDetailsAsync(e.ItemInfo.Name, null);
            }
        }
        /// <summary>
        /// Upload Completed Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void oUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Detaches itself so this fetch runs once for this upload.
            oUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadCompleted);
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.Uploaded)
            {
                _proxy = ServiceFactory.CreateMasterClient();
                _proxy.getPreferenceDataCompleted += new EventHandler<MasterProxy.getPreferenceDataCompletedEventArgs>(_proxy_getPreferenceDataCompleted);
                bool bUpdatePref;
                string sCltType = string.Empty;
                // The chkApply state is passed to the service as the bUpdatePref argument of
                // getPreferenceDataAsync.
                bUpdatePref = (chkApply.IsChecked == true) ? true : false;
                sCltType = cboExportFor.Text;
                // The display labels "(Not Selected)" and "All Selected" become an empty filter;
                // any other text is sent as it stands. For example, lcBrancCode.Text "B01,B03"
                // gives BranchFilter "B01,B03", and "All Selected" gives "".
                FEFilterParam oFEF = new FEFilterParam()
                {
                    clientType = sCltType,
                    BranchFilter = (lcBrancCode.Text == "(Not Selected)" || lcBrancCode.Text == "All Selected" ? string.Empty : lcBrancCode.Text),
                    FamilyFilter = (lookupFamily.Text == "(Not Selected)" || lookupFamily.Text == "All Selected" ? string.Empty : lookupFamily.Text),
                    SubFamilyFilter = (lookupSubFamily.Text == "(Not Selected)" || lookupSubFamily.Text == "All Selected" ? string.Empty : lookupSubFamily.Text),
                    DealerFilter = (lookUpDealer.Text == "(Not Selected)" || lookUpDealer.Text == "All Selected" ? string.Empty : lookUpDealer.Text),
                    RegionFilter = (lookUpRegion.Text == "(Not Selected)" || lookUpRegion.Text == "All Selected" ? string.Empty : lookUpRegion.Text),
                    ZoneFilter = (cbcZone.Text == "(Not Selected)" || cbcZone.Text == "All Selected" ? string.Empty : cbcZone.Text),
                    RecAddClient = Convert.ToBoolean(chkRecentAddedClient.EditValue),
                    IgnoreSoftProv = Convert.ToInt32(chkIgSoftProvider.EditValue)
                };
                // The filter object and the uploaded panel item's name go to the service together;
                // _proxy_getPreferenceDataCompleted fills the grid from the reply.
                _proxy.getPreferenceDataAsync(oFEF, e.ItemInfo.Name, bUpdatePref, null);
            }
        }

        /// <summary>
        /// Upload error event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void oUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Clears the loading state, detaches itself and shows the upload's error message.
            IsLoading = false;
            oUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        ///  Edit Event for the All Checkbox(Like : EntireZone, EntireRegion, EntireDealer, AllFamily
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Shared by all "entire"/"all" check boxes; the sender is matched by reference to
            // decide which filter level changed.
            CheckEdit edit = sender as CheckEdit;
            // Ticked means no filter at this level, so the lookup's selection is cleared; cleared
            // means a filter will be chosen, so the lookup gets a placeholder and, for some
            // levels, data.
            if (Convert.ToBoolean(e.NewValue))
            {
                if (edit == chkEntireZone)
                {
                    listZone = cbcZone.ItemsSource as List<GetZonalMaster>;
                    listZone = listZone.Select(zone => new GetZonalMaster() { CZOCODE = zone.CZOCODE, CZONAME = zone.CZONAME, NSelect = false }).ToList();
                    // Clearing the zone text and rerunning the zone filter restores the full
                    // region and branch lists when no zone is selected.
                    cbcZone.Text = string.Empty;
                    checkForZoneFilter();

                }
                else if (edit == chkEntireRegion)
                {
                    listRegion = lookUpRegion.ItemsSource as List<GetRegionMaster>;
                    // Rebinds fresh copies with NSelect false so that every region tick is
                    // dropped, then narrows branches again, which falls back to the zone choice.
                    listRegion = listRegion.Select(region => new GetRegionMaster() { CROCODE = region.CROCODE, CRONAME = region.CRONAME, CZOCODE = region.CZOCODE, CZONAME = region.CZONAME, NSelect = false }).ToList();
                    lookUpRegion.Text = string.Empty;
                    lookUpRegion.ItemsSource = listRegion;
                    checkForRegionFilter();
                }
                else if (edit == chkBranchSelection)
                {
                    List<GetBranchMaster> list = lcBrancCode.ItemsSource as List<GetBranchMaster>;
                    lcBrancCode.Text = string.Empty;

                    // Fresh unticked copies clear every branch tick; the following call then
                    // restores the full family, subfamily and dealer lists.
                    list = list.Select(branch => new GetBranchMaster() { NSelect = false, BRANCHCODE = branch.BRANCHCODE, BRANCHNAME = branch.BRANCHNAME, CROCODE = branch.CROCODE, CRONAME = branch.CRONAME, CZOCODE = branch.CZOCODE, CZONAME = branch.CZONAME }).ToList();
                    lcBrancCode.ItemsSource = list;
                    checkForBranchFilter("");
                }
                else if (edit == chkFamilySelection)
                {
                    // The family list is dropped, not just unticked; clearing the box later
                    // fetches it again from the service.
                    lookupFamily.ItemsSource = null;
                    lookupFamily.Text = string.Empty;
                    _listFamily.Clear();
                }
                else if (edit == chkSubGroupSelection)
                {
                    // The subfamily list is dropped in the same way and is fetched again when the
                    // box is cleared.
                    lookupSubFamily.Text = string.Empty;
                    lookupSubFamily.ItemsSource = null;
                    _listSubFamily.Clear();
                }
                else if (edit == chkEntireDealer)
                {
                    // The dealer list is dropped in the same way and is fetched again when the box
                    // is cleared.
                    lookUpDealer.Text = string.Empty;
                    lookUpDealer.ItemsSource = null;
                    _listDealerMaster.Clear();
                }
            }
            else
            {
                // Names the master list to fetch; it stays empty for zone, region and branch,
                // whose lists load at startup.
                string sGetItems = string.Empty;
                if (edit == chkFamilySelection)
                {
                    sGetItems = "Family";
                    // Clearing the family box ticks the subgroup box, and clearing the subgroup
                    // box ticks the family box, so the family and subfamily filters are never both
                    // active at once.
                    chkSubGroupSelection.IsChecked = true;
                    lookupFamily.Text = "(Not Selected)";
                }
                else if (edit == chkBranchSelection)
                {
                    lcBrancCode.Text = "(Not Selected)";
                }
                else if (edit == chkSubGroupSelection)
                {
                    sGetItems = "SubFamily";
                    lookupSubFamily.Text = "(Not Selected)";
                    chkFamilySelection.IsChecked = true;
                }
                else if (edit == chkEntireRegion)
                {
                    lookUpRegion.Text = "(Not Selected)";
                }
                else if (edit == chkEntireZone)
                {
                    cbcZone.Text = "(Not Selected)";
                }
                else if (edit == chkEntireDealer)
                {
                    sGetItems = "Dealer";
                    lookUpDealer.Text = "(Not Selected)";
                }
                // The fetch uses the list name as both argument and user state, and
                // webSrvice_GetGlobalSelectionDetailsCompleted picks the container slot by that
                // state.
                if (!string.IsNullOrEmpty(sGetItems))
                {
                    IsLoading = true;
                    MasterProxy.MasterServiceClient proxy = ServiceFactory.CreateMasterClient();
                    proxy.GetGlobalSelectionDetailsCompleted += new EventHandler<MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs>(webSrvice_GetGlobalSelectionDetailsCompleted);
                    proxy.GetGlobalSelectionDetailsAsync(sGetItems, sGetItems);
                }
            }

        }

        /// <summary>
        /// To check for Branch filter
        /// </summary>
        /// <param name="filterCriteria"></param>
        private void checkForBranchFilter(string filterCriteria)
        {
            // Expects lcBrancCode to hold a List<GetBranchMaster>. An empty filterCriteria
            // refreshes all three dependent lists, while "Family", "SubFamily" or "Dealer"
            // refreshes only that one after its data arrives.
            List<GetBranchMaster> list = (lcBrancCode.ItemsSource as List<GetBranchMaster>).Where(x => x.NSelect == true).ToList();
            string str = string.Empty;
            if (filterCriteria == "" || filterCriteria == "Family")
            {
                if (list.Count != 0)
                {
                    // Inner join keeps families whose BRCODE matches a ticked branch code; for
                    // example, ticked B01 keeps families with BRCODE B01 and drops those with B02.
                    // The copies start unticked.
                    List<GetFamilyMaster> listFilter = (from fam in _listFamily
                                                        join branch in list
                                                            on fam.BRCODE equals branch.BRANCHCODE
                                                        select new { fam, branch }
                                                         ).Select(a => new GetFamilyMaster()
                                                         {
                                                             BRCODE = a.fam.BRCODE,
                                                             FIBSACCT = a.fam.FIBSACCT,
                                                             OOWNCODE = a.fam.OOWNCODE,
                                                             NSelect = false
                                                         }).ToList();
                    lookupFamily.ItemsSource = null;
                    lookupFamily.ItemsSource = listFilter;
                }
                else
                {
                    // With no branch ticked, the full family master list is bound.
                    lookupFamily.ItemsSource = _listFamily;
                }
                // The placeholder shows when family filtering is on but nothing is picked yet.
                lookupFamily.Text = (chkFamilySelection.IsChecked == true) ? string.Empty : "(Not Selected)";
            }
            if (filterCriteria == "" || filterCriteria == "SubFamily")
            {
                if (list.Count != 0)
                {
                    // Same branch join for subfamilies, copying CINTERESTCODE as well.
                    List<GetSubfamily> listFilter = (from sub in _listSubFamily
                                                     join branch in list
                                                         on sub.BRCODE equals branch.BRANCHCODE
                                                     select new { sub, branch }
                                                         ).Select(a => new GetSubfamily()
                                                         {
                                                             BRCODE = a.sub.BRCODE,
                                                             FIBSACCT = a.sub.FIBSACCT,
                                                             OOWNCODE = a.sub.OOWNCODE,
                                                             NSelect = false,
                                                             CINTERESTCODE = a.sub.CINTERESTCODE
                                                         }).ToList();
                    lookupSubFamily.ItemsSource = null;
                    lookupSubFamily.ItemsSource = listFilter;
                }
                else
                {
                    lookupSubFamily.ItemsSource = _listSubFamily;
                }

                lookupSubFamily.Text = (chkSubGroupSelection.IsChecked == true) ? string.Empty : "(Not Selected)";
            }
            if (filterCriteria == "" || filterCriteria == "Dealer")
            {
                if (list.Count != 0)
                {
                    // Same branch join for dealers; every listed dealer field is copied into a
                    // fresh, unticked row.
                    listDealerFilter = (from dealer in _listDealerMaster
                                        join branch in list
                                            on dealer.BRCODE equals branch.BRANCHCODE
                                        select new { dealer, branch }
                                    ).Select(a => new GetDealerMaster()
                                    {
                                        OOWNCODE = a.dealer.OOWNCODE,
                                        FIBSACCT = a.dealer.FIBSACCT,
                                        ADDRESS1 = a.dealer.ADDRESS1,
                                        ADDRESS2 = a.dealer.ADDRESS2,
                                        ADDRESS3 = a.dealer.ADDRESS3,
                                        CITY = a.dealer.CITY,
                                        PINCODE = a.dealer.PINCODE,
                                        BRCODE = a.dealer.BRCODE,
                                        COUNTRY = a.dealer.COUNTRY,
                                        CSTATE = a.dealer.CSTATE,
                                        CFRONTCODE = a.dealer.CFRONTCODE,
                                        CFOFRONTCODE = a.dealer.CFOFRONTCODE,
                                        CCURFOFRONTCODE = a.dealer.CCURFOFRONTCODE,
                                        NSelect = false
                                    }).ToList();
                    lookUpDealer.ItemsSource = null;
                    lookUpDealer.ItemsSource = listDealerFilter;
                }
                else
                {
                    lookUpDealer.ItemsSource = _listDealerMaster;
                }
                // The dealer placeholder follows chkEntireDealer in the same way.
                lookUpDealer.Text = (chkEntireDealer.IsChecked == true) ? string.Empty : "(Not Selected)";
            }
        }

        /// <summary>
        /// GetGlobalSelectionDetails event of web service
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void webSrvice_GetGlobalSelectionDetailsCompleted(object sender, MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs e)
        {
            // Detaches the handler from whichever client _proxy holds at completion time.
            _proxy.GetGlobalSelectionDetailsCompleted -= new EventHandler<MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs>(webSrvice_GetGlobalSelectionDetailsCompleted);
            List<ListContainer> lstcontainer = new List<ListContainer>();
            // Both the error check and the decompression of the outer container list must succeed;
            // otherwise no list changes and only the loading flag is cleared.
            if (DeCompressor.ErrorHandle(e.Error, this.GetType().Name) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstcontainer, true, this.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name))
            {
                // The container has fixed slots, as read here: 0 branches, 1 families, 2
                // subfamilies, 3 zones, 4 regions and 8 dealers. The "Branch" reply fills the
                // master fields and binds the three combos in one statement each.
                if (e.UserState.ToString() == "Branch")
                {
                    //Fill BRANCH MASTER
                    lcBrancCode.ItemsSource = _listBranchMaster = DeCompressor.Execute<List<GetBranchMaster>>(lstcontainer[0].ListItem, this.GetType().Name);
                    cbcZone.ItemsSource = _listZone = DeCompressor.Execute<List<GetZonalMaster>>(lstcontainer[3].ListItem, this.GetType().Name);
                    lookUpRegion.ItemsSource = _listRegion = DeCompressor.Execute<List<GetRegionMaster>>(lstcontainer[4].ListItem, this.GetType().Name);

                }
                if (e.UserState.ToString() == "Family")
                {
                    // Replaces the family master list and then rebinds only the family lookup
                    // through the branch filter.
                    _listFamily = DeCompressor.Execute<List<GetFamilyMaster>>(lstcontainer[1].ListItem, this.GetType().Name);
                    checkForBranchFilter("Family");
                }
                if (e.UserState.ToString() == "SubFamily")
                {
                    _listSubFamily = DeCompressor.Execute<List<GetSubfamily>>(lstcontainer[2].ListItem, this.GetType().Name);
                    checkForBranchFilter("SubFamily");
                }
                if (e.UserState.ToString() == "Dealer")
                {
                    // Replaces the dealer master list and then rebinds only the dealer lookup
                    // through the branch filter.
                    _listDealerMaster = DeCompressor.Execute<List<GetDealerMaster>>(lstcontainer[8].ListItem, this.GetType().Name);
                    checkForBranchFilter("Dealer");
                }

            }
            // Runs whether or not the reply was usable, so a failed fetch does not leave the
            // loading panel up.
            IsLoading = false;
        }

        /// <summary>
        /// SelectedIndexChanged event of Export For
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboExportFor_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Enables the filter boxes that make sense for the export type; ticking a box here
            // also clears that filter through chkEdit_EditValueChanged.
            var cboItem = (cboExportFor.SelectedItem as ComboBoxEditItem);
            if (cboItem == null)
                return;
            var cboContent = cboItem.Content as string;
            if (cboContent == "Client")
            {
                chkBranchSelection.IsEnabled = true;
                chkFamilySelection.IsEnabled = true;
                chkSubGroupSelection.IsEnabled = true;
                chkEntireDealer.IsEnabled = true;
                chkEntireRegion.IsEnabled = true;
                chkEntireZone.IsEnabled = true;
            }
            else if (cboContent == "Branch" || cboContent == "Dealer")
            {
                // Branch and Dealer exports cannot filter by family or subfamily, so both boxes
                // are forced to "all" and locked.
                chkBranchSelection.IsEnabled = true;
                chkFamilySelection.IsEnabled = false;
                chkSubGroupSelection.IsEnabled = false;
                chkFamilySelection.IsChecked = true;
                chkSubGroupSelection.IsChecked = true;
            }
            else if (cboContent == "Family")
            {
                // Family exports allow a family filter but not a subfamily one.
                chkBranchSelection.IsEnabled = true;
                chkFamilySelection.IsEnabled = true;
                chkSubGroupSelection.IsEnabled = false;
                chkSubGroupSelection.IsChecked = true;
            }
            if (cboContent == "SubFamily")
            {
                // SubFamily exports allow a subfamily filter and force the family filter to "all".
                chkBranchSelection.IsEnabled = true;
                chkFamilySelection.IsEnabled = false;
                chkFamilySelection.IsChecked = true;
                chkSubGroupSelection.IsEnabled = true;
            }
            if (cboContent == "Zone" || cboContent == "Region")
            {
                // Zone and Region exports lock branch, family and subfamily to "all"; zone, region
                // and dealer boxes keep their current enabled state.
                chkBranchSelection.IsEnabled = false;
                chkFamilySelection.IsEnabled = false;
                chkSubGroupSelection.IsEnabled = false;
                chkFamilySelection.IsChecked = true;
                chkSubGroupSelection.IsChecked = true;
                chkBranchSelection.IsChecked = true;
            }
        }
        /// <summary>
        /// Validate event of the textbox margin allowed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtmarginAllowed_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Acts only when the validation was raised with UpdateSource DataSourceUpdated. An
            // empty box becomes "0", and a value the helper rejects is also reset to "0".
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataSourceUpdated)
            {
                bool flag = true;
                if (string.IsNullOrEmpty(txtmarginAllowed.Text))
                {
                    txtmarginAllowed.Text = "0";
                }
                else
                {
                    flag = oGSHelper.ValidateMarginAllowed(Convert.ToDouble(txtmarginAllowed.Text), txtmarginAllowed);
                    if (!flag)
                    {

                        txtmarginAllowed.Text = "0";
                    }
                }
            }
        }
        /// <summary>
        /// Validate event of the textbox delivery allowed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtDeliveryAllowed_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Same empty-to-zero and reject-to-zero handling for the delivery-allowed box, using
            // the delivery check.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataSourceUpdated)
            {
                bool flag = true;
                if (string.IsNullOrEmpty(txtDeliveryAllowed.Text))
                {
                    txtDeliveryAllowed.Text = "0";
                }
                else
                {
                    flag = oGSHelper.ValidateDeliveryAllowed(Convert.ToDouble(txtDeliveryAllowed.Text), txtDeliveryAllowed);
                    if (!flag)
                    {

                        txtDeliveryAllowed.Text = "0";
                    }
                }
            }
        }

        /// <summary>
        /// Validate event of the preference textboxes
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtTzT_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataSourceUpdated)
            {
                // Shared by several panel text boxes, so the editor comes from sender; an empty
                // box or a value the helper rejects becomes "0".
                TextEdit txteditor = (TextEdit)sender;
                if (string.IsNullOrEmpty(txteditor.Text))
                {
                    txteditor.Text = "0";
                }
                else
                {

                    bool flag = true;
                    flag = oGSHelper.ValidatTZTAllowed(Convert.ToDouble(txteditor.Text), txteditor);
                    if (!flag)
                    {
                        txteditor.Text = "0";
                    }
                }
            }
        }
        /// <summary>
        /// Apply the values to the selected records
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnBasic_Click(object sender, MouseButtonEventArgs e)
        {
            // Copies the panel values into the checked grid rows.
            RefreshDataAdd();
        }
        /// <summary>
        /// Keydown event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Form_Keydown(object sender, KeyEventArgs e)
        {
            // Only e.Key is tested, so the O key triggers the apply step whatever modifier keys
            // are held.
            switch (e.Key)
            {
                case Key.O:
                    RefreshDataAdd();
                    break;
            }
        }

        #endregion

        #region refreshing records

        /// <summary>
        /// Checked event of the grid column
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ChkCheck_Checked(object sender, RoutedEventArgs e)
        {
            // Ticking the header box ticks the rows currently visible in the grid and unticks the
            // rest, then rebinds the grid so the change is shown.
            IsLoading = true;
            ModFEPreferenceDetails da = grViewEquatePreferenceDetails.FocusedRowData.Row as ModFEPreferenceDetails;

            lolist = new List<ModFEPreferenceDetails>();
            lolist = grEquatePreferenceDetails.ItemsSource as List<ModFEPreferenceDetails>;
            // When every row is visible, all rows are ticked and a new list wraps them, because
            // the grid does not rebind when the same list instance is assigned again.
            if (lolist.Count == grEquatePreferenceDetails.VisibleRowCount)
            {
                lolist.ForEach(x => { x.Check = true; });
                var temp = new List<ModFEPreferenceDetails>(lolist);
                grEquatePreferenceDetails.ItemsSource = temp;
            }
            else
            {
                var temp = new List<ModFEPreferenceDetails>();

                // Collects the rows behind handles 0 to VisibleRowCount-1. For example, with 10
                // rows and a filter showing 3, those 3 get Check true and the other 7 get Check
                // false.
                for (int i = 0; i < grEquatePreferenceDetails.VisibleRowCount; i++)
                {
                    var p = grEquatePreferenceDetails.GetRow(i) as ModFEPreferenceDetails;
                    temp.Add(p);
                }
                (from x in lolist
                 select x).ToList().ForEach(y => y.Check = temp.Contains(y));
                grEquatePreferenceDetails.ItemsSource = null;
                grEquatePreferenceDetails.ItemsSource = lolist;
            }
            IsLoading = false;
        }
        /// <summary>
        /// Unchecked event of the grid column
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ChkCheck_Unchecked(object sender, RoutedEventArgs e)
        {
            // Runs only after ChkCheck_Checked has filled lolist; it unticks every row and binds a
            // new list so the grid refreshes.
            if (lolist != null && lolist.Count > 0)
            {
                ModFEPreferenceDetails da = grViewEquatePreferenceDetails.FocusedRowData.Row as ModFEPreferenceDetails;
                lolist = new List<ModFEPreferenceDetails>();
                lolist = grEquatePreferenceDetails.ItemsSource as List<ModFEPreferenceDetails>;
                lolist.ForEach(x => { x.Check = false; });
                var temp = new List<ModFEPreferenceDetails>(lolist);
                grEquatePreferenceDetails.ItemsSource = temp;
            }
        }
        /// <summary>
        /// CellValueChanged event of the grid
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grViewEquatePreferenceDetails_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // Commits the edit first so that the clamp below works on the stored value.
            grViewEquatePreferenceDetails.CommitEditing();
            string col = e.Column.FieldName;
            // The three percentage columns are kept within 0 to 100; for example, 120 becomes
            // 100.00 and -5 becomes 0.00, while null or blank values are left alone.
            if (e.Column.FieldName == "marginPercent" || e.Column.FieldName == "deliveryMarginPercent" || e.Column.FieldName == "t2Percent")
            {
                if (e.Value != null)
                {
                    if (!String.IsNullOrWhiteSpace(e.Value.ToString()))
                    {
                        double a = Convert.ToDouble(e.Value);
                        if (a > 100)
                        {
                            grEquatePreferenceDetails.SetCellValue(grViewEquatePreferenceDetails.FocusedRowHandle, col, 100.00);
                        }
                        else if (a < 0)
                        {
                            grEquatePreferenceDetails.SetCellValue(grViewEquatePreferenceDetails.FocusedRowHandle, col, 0.00);
                        }
                    }
                }
            }
        }
        /// <summary>
        ///  Loaded event of the grid column
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ChkCheck_Loaded(object sender, RoutedEventArgs e)
        {
            // Keeps the header check box so ResetForm can clear it, attaches the check handlers
            // once and starts it unchecked.
            mCheckEdit = (CheckEdit)sender;
            mCheckEdit.Checked += new RoutedEventHandler(ChkCheck_Checked);
            mCheckEdit.Unchecked += new RoutedEventHandler(ChkCheck_Unchecked);
            mCheckEdit.IsChecked = false;
            // Loaded can fire again when the header is re-created, so the handler detaches itself
            // to avoid attaching the check handlers twice.
            mCheckEdit.Loaded -= new RoutedEventHandler(ChkCheck_Loaded);
        }
        #endregion

        #region Add_Update Records
        /// <summary>
        /// Command Completed event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void _proxy_InsertPreferenceDetailsCompleted(object sender, MasterProxy.InsertPreferenceDetailsCompletedEventArgs e)
        {
            // The transaction is committed and the toolbar set to Saved before the error check, so
            // this also happens when the insert call failed.
            myOperation.CommitTransaction();
            _proxy.InsertPreferenceDetailsCompleted -= new EventHandler<MasterProxy.InsertPreferenceDetailsCompletedEventArgs>(_proxy_InsertPreferenceDetailsCompleted);
            IsLoading = false;
            myOperation.CurrButtonState = ButtonType.Saved;
            // Only a successful insert resets the form and shows the service's result text.
            if (DeCompressor.ErrorHandle(e.Error, this.GetType().Name))
            {
                ResetForm();
                MessageHelper.Show(e.Result.ToString(), "Completed");

            }
        }
        /// <summary>
        /// Get data command completed event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void _proxy_getPreferenceDataCompleted(object sender, MasterProxy.getPreferenceDataCompletedEventArgs e)
        {
            
            // Detaches itself, clears the grid and starts a fresh result list before unpacking the
            // reply.
            _proxy.getPreferenceDataCompleted -= new EventHandler<MasterProxy.getPreferenceDataCompletedEventArgs>(_proxy_getPreferenceDataCompleted);
            grEquatePreferenceDetails.ItemsSource = null;
            LoadingText = "Extracting Data..";
            _listMarginDetailsResult = new List<ModFEPreferenceDetails>();
            if (DeCompressor.ErrorHandle(e.Error, this.GetType().Name))
            {
                // Decompresses each chunk of the reply on a worker task and appends it to the
                // result list, so the UI thread is not held up while large replies unpack.
                Task.Factory.StartNew(() =>
                    {
                        foreach (var listZip in e.Result)
                        {
                            _listMarginDetails = new List<ModFEPreferenceDetails>();
                            DeCompressor.Execute<List<ModFEPreferenceDetails>>(listZip, out _listMarginDetails, true, this.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name);
                            _listMarginDetailsResult.AddRange(_listMarginDetails);
                        }
                        // Grid binding and messages must run on the UI thread, so they are sent
                        // through the Dispatcher after all chunks are appended.
                        Dispatcher.BeginInvoke(() =>
                            {
                                if (_listMarginDetailsResult.Count != 0)
                                {
                                    grEquatePreferenceDetails.ItemsSource = _listMarginDetailsResult;
                                }
                                else
                                {
                                    // An empty result leaves the grid unbound and tells the user
                                    // that nothing matched the filters.
                                    MessageHelper.Show("No Data found for selected Criteria.", "Data Not Found");
                                }
                                IsLoading = false;
                            }
                            );
                    });
            }
            else
            {
                // A failed call still clears the loading flag so the form stays usable.
                IsLoading = false;
            }
        }
        /// <summary>
        /// Shows the shortcut key info
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            // Each entry gives a caption, key combination and description; only the Save entry
            // carries a fourth value.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "EQUATEFRONTENDPREFERENCE" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        private void setDetails()
        {
            // Starts the instrument-data call under a loading panel; its completion handler starts
            // the branch master load.
            _proxy = ServiceFactory.CreateMasterClient();
            IsLoading = true;
            _proxy.getInstrumentDataCompleted += new EventHandler<MasterProxy.getInstrumentDataCompletedEventArgs>(_proxy_getInstrumentDataCompleted);
            _proxy.getInstrumentDataAsync(null);
            // Each toolbar callback starts its work and returns true at once; the results arrive
            // later through the service completion handlers.
            _CurrCRUDControl = myOperation;
            myOperation.RefreshFunc = () =>
            {
                refreshData();
                return true;
            };

            myOperation.SaveFunc = () =>
            {
                addData();
                return true;
            };
            myOperation.ExcelFunc = () =>
            {
                ExportExcel();
                return true;
            };
            myOperation.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// getInstrumentData command completed event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void _proxy_getInstrumentDataCompleted(object sender, MasterProxy.getInstrumentDataCompletedEventArgs e)
        {
            // Starts the branch, zone and region master request on a new client before this reply
            // is read, so that request goes out even when this call failed.
            _proxy = ServiceFactory.CreateMasterClient();
            _proxy.GetGlobalSelectionDetailsCompleted +=new EventHandler<MasterProxy.GetGlobalSelectionDetailsCompletedEventArgs>(webSrvice_GetGlobalSelectionDetailsCompleted);
            _proxy.GetGlobalSelectionDetailsAsync("Branch", "Branch");
            List<ListContainer> lstContainer = new List<ListContainer>();
            // Container slot 0 holds instruments and slot 1 holds template rows; the default panel
            // below expects at least one template row.
            if (DeCompressor.ErrorHandle(e.Error, this.GetType().Name) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer, true, this.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name))
            {
                List<ModFtLookup> lstFrontendPref = DeCompressor.Execute<List<ModFtLookup>>(lstContainer[1].ListItem, this.GetType().Name);
                // The panel defaults come from the first template row, marked as a new client with
                // empty client fields; nAllowSqrofMarPos always starts at 0.
                ModFEPreferenceDetails defaultFE = new ModFEPreferenceDetails()
                {
                    IsNewClient = true,
                    allowAutoSquareOff = lstFrontendPref.FirstOrDefault().NALLOWAUTOSQUAREOFF,
                    allowOnlySquareOff = lstFrontendPref.FirstOrDefault().NALLOWONLYSQROFFORDERS,
                    t2Percent = lstFrontendPref.FirstOrDefault().NT2TPERCENT,
                    stopSelling = lstFrontendPref.FirstOrDefault().NSTOPSELLING,
                    stopBying = lstFrontendPref.FirstOrDefault().NSTOPBUYING,
                    ownOrdersAllowed = lstFrontendPref.FirstOrDefault().NOWNORDERSALLOWED,
                    marginPercent = lstFrontendPref.FirstOrDefault().NMARGINPERCENT,
                    marginAllowed = lstFrontendPref.FirstOrDefault().NMARGINALLOWED,
                    instrTemplateCode = lstFrontendPref.FirstOrDefault().instrTemplateCode,
                    allowOrderShortSelling = lstFrontendPref.FirstOrDefault().NALLOWDELORDERSHORTSELLING,
                    deliveryAllowed = lstFrontendPref.FirstOrDefault().NDELIVERYALLOWED,
                    deliveryMarginPercent = lstFrontendPref.FirstOrDefault().NDELIVERYMARGINPERCENTAGE,
                    clientCode = string.Empty,
                    clientName = string.Empty,
                    clientType = string.Empty,
                    rowState = string.Empty,
                    listInstrument = DeCompressor.Execute<List<ModFEInstrument>>(lstContainer[0].ListItem, this.GetType().Name),
                    nAllowpoaQty = lstFrontendPref.FirstOrDefault().NALLOWEDPOAQTY,
                    nAllowSqrofMarPos = 0,
                    nStockforDelSell = lstFrontendPref.FirstOrDefault().NCOLLSTOCKFORDELIVERYSELL,
                    nCrforsale = lstFrontendPref.FirstOrDefault().NINCLUDECREDITFORSALE,
                    cTemplateCode = lstFrontendPref.FirstOrDefault().cTemplateCode
                };
                // Binding the panel's DataContext makes these defaults the values that
                // RefreshDataAdd later reads from the text boxes.
                layMarginParam.DataContext = defaultFE;
                lstFrontendPreflookup = lstFrontendPref;
                cboInstrumentCode.ItemsSource = DeCompressor.Execute<List<ModFEInstrument>>(lstContainer[0].ListItem, this.GetType().Name);
                // The grid's instrument column gets an auto-completing combo that uses
                // InstrumentCode as both stored value and display text.
                ComboBoxEditSettings objLookUp = new ComboBoxEditSettings();
                objLookUp.ValueMember = "InstrumentCode";
                objLookUp.DisplayMember = "InstrumentCode";
                objLookUp.ItemsSource = DeCompressor.Execute<List<ModFEInstrument>>(lstContainer[0].ListItem, this.GetType().Name);
                colInstrumentID.EditSettings = objLookUp;
                objLookUp.AutoComplete = true;
                objLookUp.ImmediatePopup = true;
                // Choosing index 0 can raise cboTemplateCode_SelectedIndexChanged, which rebuilds
                // the panel from that template row; the lookup field was set just above, so the
                // handler can find it.
                cboTemplateCode.ItemsSource = lstFrontendPref;
                cboTemplateCode.SelectedIndex = 0;
                cboTemplateCode.DisplayMember = "cTemplateCode";
                cboTemplateCode.ValueMember = "cTemplateCode";
            }
        }
        /// <summary>
        /// Getting value to update
        /// </summary>
        private void refreshData()
        {
            // Uploads the compressed panel object; oUploader_FileUploadCompleted then asks the
            // service for the records that match the filters.
            if (layMarginParam.DataContext != null)
            {
                ModFEPreferenceDetails pre_Detailes = layMarginParam.DataContext as ModFEPreferenceDetails;
                byte[] compressByte = DeCompressor.ExecuteCompressInByte<ModFEPreferenceDetails>(pre_Detailes);
                oUploader = new Uploader(string.Empty, compressByte);
                oUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
                oUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadCompleted);
                oUploader.StartUpload();
                IsLoading = true;
            }
        }
        /// <summary>
        /// Getting value to add
        /// </summary>
        private void addData()
        {
            // Only rows marked "I" or "U" are uploaded. If the grid has no list, Where throws
            // ArgumentNullException and the catch shows that message.
            StartLoadingPanel("Collecting Records..");
            List<ModFEPreferenceDetails> mFEPreference = grEquatePreferenceDetails.ItemsSource as List<ModFEPreferenceDetails>;
            Task.Factory.StartNew(() =>
            {
                try
                {
                    // Filtering and compressing run on a worker task, so every UI step is sent
                    // back through the Dispatcher.
                    mFEPreference = mFEPreference.Where(x => x.rowState == "I" || x.rowState == "U").ToList();
                    if (mFEPreference == null || mFEPreference.Count == 0)
                    {
                        Dispatcher.BeginInvoke(new Action(() =>
                        {
                            MessageHelper.Show("No New Data found to add", "Data Not Found");
                            IsLoading = false;

                        }));
                    }

                    else
                    {
                        // The compressed bytes are made on the worker task, and the uploader is
                        // created on the UI thread; oUploader_FileUploadInsertCompleted then calls
                        // the insert service.
                        byte[] compressByte = DeCompressor.ExecuteCompressInByte<List<ModFEPreferenceDetails>>(mFEPreference);
                        Dispatcher.BeginInvoke(() =>
                            {
                                oUploader = new Uploader(string.Empty, compressByte);
                                oUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUploader_UploadError);
                                oUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUploader_FileUploadInsertCompleted);
                                oUploader.StartUpload();
                            }
                        );
                    }
                }
                catch (Exception ex)
                {
                    Dispatcher.BeginInvoke(new Action(() =>
                    {
                        MessageHelper.Show(ex.Message);
                        IsLoading = false;
                    }));
                }
            });
        }
        #endregion

        #region Export to Excel
        /// <summary>
        /// Export to excel
        /// </summary>     
        private void ExportExcel()
        {
            // Exports only when the grid has data; otherwise a message is shown.
            if (grEquatePreferenceDetails.ItemsSource != null)
            {
                // Logs the export action through the option-history service before exporting; its
                // completion handler only detaches itself.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master", "Client Master - Equate Front End Preference - Excel Click", 2115, null);
                this.Cursor = Cursors.Wait;
                string sReportName = "Front End Preference";

                string sReportInfo = string.Empty;
                string sDate = string.Empty;
                // A non-empty return string is shown to the user after the two prefixes are
                // stripped from it.
                string errMsg = TalteTra.ExportToExcel.ExportDataGrid(grEquatePreferenceDetails, "FrontEndPreference.xml", "FrontEndPereference", sReportName, CurrentCompany.Telnofen, sReportInfo, sDate, AppResources.XLVersion, 0, null);
                if (errMsg != "")
                {
                    MessageHelper.Show(errMsg.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                }

                // Restores the normal cursor after the export returns.
                this.Cursor = Cursors.Arrow;

            }
            else
            {
                MessageHelper.Show("Data Not Found to Export", "Not Found");
            }
        }

        /// <summary>
        ///  OpetionHistory command completed event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// reset the form
        /// </summary>
        private void ResetForm()
        {
            // Restores the form after a successful insert: export type to the first item, the
            // apply box cleared and the panel values set to zero.
            cboExportFor.SelectedIndex = 0;
            chkApply.IsChecked = false;
            ModFEPreferenceDetails pre_Detailes = (ModFEPreferenceDetails)layMarginParam.DataContext;
            // The DataContext is set to null and then set again so the panel bindings read the
            // zeroed values.
            layMarginParam.DataContext = null;
            pre_Detailes.IsNewClient = true;
            pre_Detailes.allowAutoSquareOff = 0;
            pre_Detailes.allowOnlySquareOff = 0;
            pre_Detailes.t2Percent = 0;
            pre_Detailes.stopSelling = 0;
            pre_Detailes.stopBying = 0;
            pre_Detailes.ownOrdersAllowed = 0;
            pre_Detailes.marginPercent = 0;
            pre_Detailes.marginAllowed = 0;
            pre_Detailes.instrTemplateCode = string.Empty;
            pre_Detailes.allowOrderShortSelling = 0;
            pre_Detailes.deliveryAllowed = 0;
            pre_Detailes.deliveryMarginPercent = 0;
            pre_Detailes.clientCode = string.Empty;
            pre_Detailes.clientName = string.Empty;
            pre_Detailes.clientType = string.Empty;
            pre_Detailes.rowState = string.Empty;
            layMarginParam.DataContext = pre_Detailes;
            cboInstrumentCode.SelectedIndex = 0;
            pre_Detailes.nAllowpoaQty = 0;
            pre_Detailes.nAllowSqrofMarPos = 0;
            pre_Detailes.nStockforDelSell = 0;
            pre_Detailes.nCrforsale = 0;
            pre_Detailes.Check = false;
            // Clears the grid; later edits need a new fetch.
            grEquatePreferenceDetails.ItemsSource = null;
            (layMarginParam.DataContext as ModFEPreferenceDetails).IsNewClient = true;


            // Each filter level goes back to "all": box ticked, lookup disabled and its text set
            // to "All Selected", which oUploader_FileUploadCompleted sends as an empty filter.
            chkBranchSelection.IsEnabled = true;
            chkBranchSelection.IsChecked = true;
            lcBrancCode.IsEnabled = false;
            lcBrancCode.SelectedIndex = -1;
            lcBrancCode.Text = "All Selected";

            chkFamilySelection.IsEnabled = true;
            chkFamilySelection.IsChecked = true;
            lookupFamily.IsEnabled = false;
            lookupFamily.SelectedIndex = -1;
            lookupFamily.Text = "All Selected";

            chkSubGroupSelection.IsEnabled = true;
            chkSubGroupSelection.IsChecked = true;
            lookupSubFamily.IsEnabled = false;
            lookupSubFamily.SelectedIndex = -1;
            lookupSubFamily.Text = "All Selected";

            chkEntireDealer.IsEnabled = true;
            chkEntireDealer.IsChecked = true;
            lookUpDealer.IsEnabled = false;
            lookUpDealer.SelectedIndex = -1;
            lookUpDealer.Text = "All Selected";

            chkEntireRegion.IsEnabled = true;
            chkEntireRegion.IsChecked = true;
            lookUpRegion.IsEnabled = false;
            lookUpRegion.SelectedIndex = -1;
            lookUpRegion.Text = "All Selected";

            chkEntireZone.IsEnabled = true;
            chkEntireZone.IsChecked = true;
            cbcZone.IsEnabled = false;
            cbcZone.SelectedIndex = -1;
            cbcZone.Text = "All Selected";
            // mCheckEdit is set only in ChkCheck_Loaded, so this line relies on the header check
            // box having loaded.
            mCheckEdit.IsChecked = false;
        }


        /// <summary>
        /// To apply on the selected records    
        /// </summary>
        public void RefreshDataAdd()
        {
            try
            {
                // With no grid data there is nothing to apply.
                if (grEquatePreferenceDetails.ItemsSource == null) return;
                grEquatePreferenceDetails.ShowLoadingPanel = true;
                // A new list holding the same row objects as the last fetch result, so updating a
                // row here also changes the row the grid shows.
                lolist = new List<ModFEPreferenceDetails>(_listMarginDetailsResult);
                // Collects the ticked rows; the loop below writes the panel values into every
                // ticked row of lolist on each pass.
                var v = (from x in grEquatePreferenceDetails.ItemsSource as List<ModFEPreferenceDetails>
                         where x.Check == true
                         select x).ToList();
                foreach (var x in v)
                {
                    lolist.ForEach(y =>
                        {
                            if (y.Check)
                            {
                                // The grid is detached while its row objects are changed, then
                                // bound to a new list once the loop ends.
                                grEquatePreferenceDetails.ItemsSource = null;
                                // Values are parsed from the panel text boxes with Convert; for
                                // example, with 3 rows ticked, all 3 get the same panel values and
                                // rowState "U", which addData then uploads.
                                y.ownOrdersAllowed = Convert.ToDouble(txtownOrder.Text);
                                y.instrTemplateCode = cboInstrumentCode.Text;
                                y.allowOrderShortSelling = Convert.ToDouble(txtAllOrd.Text);
                                y.allowAutoSquareOff = Convert.ToDouble(txtAutoSqr.Text);
                                y.allowOnlySquareOff = Convert.ToDouble(txtAllOnly.Text);
                                y.marginAllowed = Convert.ToDouble(txtmarginAllowed.Text);
                                y.deliveryAllowed = Convert.ToDouble(txtDeliveryAllowed.Text);
                                y.stopBying = Convert.ToDouble(txtStopBye.Text);
                                y.stopSelling = Convert.ToDouble(txtStopSell.Text);
                                y.marginPercent = Convert.ToDouble(txtMargPer.Text);
                                y.deliveryMarginPercent = Convert.ToDouble(txtDelMarPer.Text);
                                y.t2Percent = Convert.ToDouble(txtTzT.Text);
                                y.rowState = "U";
                                // nAllowpoaQty and nStockforDelSell are parsed as Int16, so text
                                // outside -32768..32767 or with a decimal part throws and the
                                // catch below binds the grid again and shows the message.
                                y.nAllowpoaQty = Convert.ToInt16(txtpoaqty.Text);
                                y.nCrforsale = Convert.ToInt32(txtCrforSale.Text);
                                y.nStockforDelSell = Convert.ToInt16(txtstkforDelcell.Text);
                            }
                        }

                    );
                }
                // A new list instance makes the grid rebind and becomes the stored result for
                // later applies and fetch handling.
                _listMarginDetailsResult = new List<ModFEPreferenceDetails>(lolist);
                grEquatePreferenceDetails.ItemsSource = _listMarginDetailsResult;
                lolist = null;
                v = null;
                grEquatePreferenceDetails.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                // A failing parse is logged and shown, and the grid is bound again; rows written
                // before the failure keep their new values.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                grEquatePreferenceDetails.ItemsSource = _listMarginDetailsResult;
                grEquatePreferenceDetails.ShowLoadingPanel = false;
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Template code selection change event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboTemplateCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The combo's items come from lstFrontendPreflookup, so a row with the chosen code
            // always exists when one is selected.
            if (cboTemplateCode.SelectedItem != null)
            {
                string ctemplatecode = ((ModFtLookup)(cboTemplateCode.SelectedItem)).cTemplateCode.ToString();
                List<ModFtLookup> lstFrontendPref = new List<ModFtLookup>();
                // The DataContext is set to null first so the rebind below refreshes every panel
                // field.
                layMarginParam.DataContext = null;
                lstFrontendPref =lstFrontendPreflookup.Where(p => p.cTemplateCode == ctemplatecode).ToList();

                // Builds a new panel object from the template's values; unlike the startup
                // default, it leaves clientCode, rowState and IsNewClient unset.
                ModFEPreferenceDetails pre_Detailes = new ModFEPreferenceDetails()
                {
                    allowAutoSquareOff = lstFrontendPref.FirstOrDefault().NALLOWAUTOSQUAREOFF,
                    allowOnlySquareOff = lstFrontendPref.FirstOrDefault().NALLOWONLYSQROFFORDERS,
                    t2Percent = lstFrontendPref.FirstOrDefault().NT2TPERCENT,
                    stopSelling = lstFrontendPref.FirstOrDefault().NSTOPSELLING,
                    stopBying = lstFrontendPref.FirstOrDefault().NSTOPBUYING,
                    ownOrdersAllowed = lstFrontendPref.FirstOrDefault().NOWNORDERSALLOWED,
                    marginPercent = lstFrontendPref.FirstOrDefault().NMARGINPERCENT,
                    marginAllowed = lstFrontendPref.FirstOrDefault().NMARGINALLOWED,
                    instrTemplateCode = lstFrontendPref.FirstOrDefault().instrTemplateCode,
                    allowOrderShortSelling = lstFrontendPref.FirstOrDefault().NALLOWDELORDERSHORTSELLING,
                    deliveryAllowed = lstFrontendPref.FirstOrDefault().NDELIVERYALLOWED,
                    deliveryMarginPercent = lstFrontendPref.FirstOrDefault().NDELIVERYMARGINPERCENTAGE,
                    nAllowpoaQty = lstFrontendPref.FirstOrDefault().NALLOWEDPOAQTY,
                    nAllowSqrofMarPos = 0,
                    nStockforDelSell = lstFrontendPref.FirstOrDefault().NCOLLSTOCKFORDELIVERYSELL,
                    nCrforsale = lstFrontendPref.FirstOrDefault().NINCLUDECREDITFORSALE,
                    cTemplateCode = lstFrontendPref.FirstOrDefault().cTemplateCode

                };

                // The instrument combo shows the template's instrument code before the panel is
                // rebound.
                cboInstrumentCode.Text= pre_Detailes.instrTemplateCode.ToString();
                layMarginParam.DataContext = pre_Detailes;
            }
        }
        #endregion

        #region IBaseControl Members
        /// <summary>
        /// Title text for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Front End Preference";
        }

        /// <summary>
        /// The own-orders text box is the control given focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtownOrder; }
        }

        #endregion

        /// <summary>
        /// Aborts any live service clients, removes event handlers and releases references;
        /// afterwards the control's fields are null and it cannot be used again.
        /// </summary>
        public  void Dispose()
        {
            // Only the client held in _proxy at this moment is aborted and detached; clients
            // replaced earlier are not reached here.
            if (_proxy != null)
            {
                _proxy.Abort();
                _proxy.getInstrumentDataCompleted -= new EventHandler<MasterProxy.getInstrumentDataCompletedEventArgs>(_proxy_getInstrumentDataCompleted);
                _proxy.getPreferenceDataCompleted -= new EventHandler<MasterProxy.getPreferenceDataCompletedEventArgs>(_proxy_getPreferenceDataCompleted);
                _proxy.InsertPreferenceDetailsCompleted -= new EventHandler<MasterProxy.InsertPreferenceDetailsCompletedEventArgs>(_proxy_InsertPreferenceDetailsCompleted);
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            }
            // Detaches popup, key, checkbox and combo handlers so the controls no longer call back
            // into this instance.
            lcBrancCode.PopupClosed -= new ClosePopupEventHandler(lcBrancCode_PopupClosed);
            lookupFamily.PopupClosed -= new ClosePopupEventHandler(lookupFamily_PopupClosed);
            lookupFamily.PopupClosed -= new ClosePopupEventHandler(lookupSubFamily_PopupClosed);
            cbcZone.PopupClosed -= new ClosePopupEventHandler(cbcZone_PopupClosed);
            lookUpDealer.PopupClosed -= new ClosePopupEventHandler(lookUpDealer_PopupClosed);
            cbcZone.KeyDown -= new KeyEventHandler(cbcZone_KeyDown);
            chkEntireZone.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkEntireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkBranchSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkFamilySelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            chkSubGroupSelection.EditValueChanged -= new EditValueChangedEventHandler(chkEdit_EditValueChanged);
            cboExportFor.SelectedIndexChanged -= new RoutedEventHandler(cboExportFor_SelectedIndexChanged);
            // Nulling the lists and named elements drops this control's references to data and
            // child controls.
            _listBranchMaster = null; _listFamily = null; _listMarginDetails = null; lolist = null;
            _listMarginDetailsResult = null; _listSubFamily = null; grEquatePreferenceDetails = null;
            layMarginParam.DataContext = null; lstShortcutInfo = null;
            _proxy = null; layoutRoot = null; myOperation = null; chkApply = null; cboExportFor = null;
            chkBranchSelection = null; lcBrancCode = null; chkFamilySelection = null; lookupFamily = null;
            chkSubGroupSelection = null; lookupSubFamily = null; chkEntireDealer = null; lookUpDealer = null;
            chkEntireRegion = null; lookUpRegion = null; chkEntireZone = null; lblZone = null; cbcZone = null;
            lytmargin = null; layMarginParam = null; txtownOrder = null; cboInstrumentCode = null;
            txtAllOrd = null; txtAutoSqr = null; txtAllOnly = null; txtmarginAllowed = null; txtDeliveryAllowed = null;
            txtStopBye = null; txtStopSell = null; txtMargPer = null; txtDelMarPer = null; txtTzT = null;
            txtpoaqty = null; txtstkforDelcell = null; btnBasic = null; grEquatePreferenceDetails = null;
            gceCheck = null; colInstrumentID = null; grViewEquatePreferenceDetails = null;
            DataContext = null;
        }

    }
}
