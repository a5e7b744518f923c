/*
 * Runs one editing screen in three modes, chosen by the option string given to the constructor: an
 * exchange master editor (the default, with extra clearing fields when the option is
 * "brMasters11"), an employee target master editor ("brGeneralMas2671"), and a mutual fund scrip
 * grid that can only be refreshed ("brCompanyMas2695"). The constructor wires the CRUD bar's
 * delegates to the button handlers. Those handlers build an entity from the form fields and send
 * it through a master service client made for each call. The completion handlers decompress the
 * reply, bind the first record to LayoutRoot's DataContext, feed the pager or the shared browse
 * SearchBox, and detach themselves. CurrCRUDState, set by the CRUD delegates, is shared by all
 * paths: it decides which fields stay locked and what happens after a save, and its first letter
 * is sent as icuact.
 */
using TalteTra;
using Model;
using FenraTo;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using AppControls;
using Xceed.Wpf.Toolkit;
using FenraTo.AddonProxy;
using System.ServiceModel;

namespace FenraTo.Master
{
    public partial class ExchangeMaster : BaseControl, IBaseControl
    {
        #region -- CLASS WIDE VARIABLES --

        /// <summary>
        /// Used only by CheckRole, which points the addon proxy's endpoint at app.Current_Url.
        /// </summary>
        App app = (App)System.Windows.Application.Current;

        #region PROXY

        /// <summary>
        /// Replaced by every fetch and save call. The named completion handlers detach themselves
        /// through this field, so they rely on it still holding the client that raised the event.
        /// Dispose aborts whichever client the field holds at that moment.
        /// </summary>
        MasterServiceClient mClient = null;

        #endregion

        #region RECORD NO

        /// <summary>
        /// Record number shown in the form. It starts at 1 and is updated from the pager, from a
        /// successful FetchRecords, and from the NROWNUMBER of a row double-clicked in the browse
        /// grid.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total record count reported by the service in e.count; passed to myPager.InitializePager
        /// so the pager knows how many pages exist.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or "Refresh" once a CRUD delegate has run, and is
        /// empty before that. Assign and Assign1 send its first character as icuact ("Updated"
        /// gives "U"), so they must run only after a delegate has set it.
        /// </summary>
        string CurrCRUDState = string.Empty;

        #endregion

        #region Class Variables

        public string NOrderPreference = string.Empty;
        string OptionName = string.Empty;
        string cCalledForEmp = string.Empty;
        string tcExchange = string.Empty;
        string tcBookType = string.Empty;
        string tnBuySettlement = string.Empty;
        string tcOperation = string.Empty;
        public List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        List<getExchangeMast> loExch = new List<getExchangeMast>();

        List<getExchangemaster> _Exchangelist = new List<getExchangemaster>();
        /// <summary>
        /// Set only by FillDetails' completion handler. Other handlers declare locals with the same
        /// name, so this field holds the last list FillDetails received.
        /// </summary>
        List<getExchangeMast> loExchlist = null;
        List<modmutualfundSM> lisMFSM = null;
        /// <summary>
        /// Ecode, Ecode1 and Ecode2 are the fixed item sources that FillCombo builds for the
        /// operation, download and segment combos.
        /// </summary>
        List<tblld> Ecode = new List<tblld>();
        List<tblld> Ecode1 = new List<tblld>();
        List<tblld> Ecode2 = new List<tblld>();
        /// <summary>
        /// Print output options left after wndPrintOption_Loaded removes the "Screen" entry.
        /// </summary>
        List<tblld> _MainList = null;
        /// <summary>
        /// Rows for the shortcut-key info grid, rebuilt for the current mode by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        modmutualfundSM mutualfund = new modmutualfundSM();
        /// <summary>
        /// Container list from GetExchangeList; its first entry holds the exchange rows for
        /// cboExch.
        /// </summary>
        List<Model.ListContainer> mList = null;

        #endregion Class Variables

        /// <summary>
        /// One SearchBox shared by Browse and Excel. Once its grid has an ItemsSource, a later
        /// Excel click exports those rows without fetching again.
        /// </summary>
        SearchBox searchbox = new SearchBox();
        /// <summary>
        /// Replaced each time the print window opens, and disposed in Dispose.
        /// </summary>
        ComboSelectOutput abcd = new ComboSelectOutput();
        /// <summary>
        /// Created on first use in CheckRole and aborted in Dispose.
        /// </summary>
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// CC/CM code rows for cboCCCCode. They are read from the second result container, and only
        /// in "brMasters11" mode.
        /// </summary>
        List<CCLookUp> _listCCLookUp = null;
        #endregion CLASS WIDE VARIABLES

        #region -- PAGE RELATED EVENTS --
        #region -- CONSTRUCTOR --

        /// <summary>
        /// InitializeComponent must run before any named control is touched. The mode branches then
        /// set up layout and start the first asynchronous load. ReadOnly(true) locks the fields,
        /// CrudNavigation wires the bar that matches the mode, and ShortCutBind fills the info
        /// grid.
        /// </summary>
        public ExchangeMaster(string OptName)
        {
            AllowMultipleInstance = false;
            OptionName = OptName;
            InitializeComponent();

            // Shows the CC/CM, FT API exchange, membership and clearing code fields. Assign reads
            // the CC/CM combo and the FT API code only in this mode and sends defaults (a single
            // space and 0) otherwise.
            if (OptionName == "brMasters11")
            {
                lblCCCCode.Visibility = lblNFTAPIEXCHANGECODE.Visibility = lblmembershipcode.Visibility = lblClearingCode.Visibility = cboCCCCode.Visibility = Visibility.Visible;
            }

            // Employee mode swaps the visible layout group, retitles the tab and header, loads the
            // first employee record, and hides Refresh on the CRUD bar.
            if (OptionName == "brGeneralMas2671")
            {
                lyEmpDet.Visibility = System.Windows.Visibility.Visible;
                lyExchDet.Visibility = System.Windows.Visibility.Hidden;
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Employee Master Main Window";
                lyMain.Header = "Employee Master Creation";
                cCalledForEmp = "Normal";
                FillEmpDet(cCalledForEmp);
                crud.ShowRefresh = false;
            }
            else if (OptionName != "brCompanyMas2695")
            {
                prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
                FillCombo();
                FillDetails("Normal");
            }

            // Every mode starts in view state. CurrCRUDState is still empty here, so no key field
            // gets the extra lock used during updates.
            ReadOnly(true);

            // Mutual fund mode hides the usual button strip and shows crud1 with the exchange
            // selector and grid. CheckRole enables Refresh by role, and FillExchData fills
            // cboExch. The pager is hidden because the grid lists every row it receives.
            if (OptionName == "brCompanyMas2695")
            {
                lytBtns.Visibility = System.Windows.Visibility.Hidden;
                lycrud1.Visibility = System.Windows.Visibility.Visible;
                lycrud1.Margin = new Thickness(7.0, -7.0, 0.0, 0.0);
                lgExchange.Visibility = System.Windows.Visibility.Visible;
                lgExchange.Orientation = System.Windows.Controls.Orientation.Horizontal;
                LayoutRoot.Orientation = System.Windows.Controls.Orientation.Vertical;
                LayoutRoot.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                lytGrpGrid.VerticalAlignment = System.Windows.VerticalAlignment.Stretch;
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Mutual Fund Scrip Master";
                lyMain.Header = "Mutual Fund Scrip Master";
                cCalledForEmp = "Normal";
                lyEmpDet.Visibility = lyExchDet.Visibility = System.Windows.Visibility.Hidden;
                CheckRole();
                FillExchData();
                lytGrpGrid.Visibility = System.Windows.Visibility.Visible;
                GridColumnGenerator();
                myPager.Visibility = System.Windows.Visibility.Hidden;
            }
            CrudNavigation();
            ShortCutBind();
        }
        #endregion

        #endregion -- PAGE RELATED EVENT END--   

        #region -- CRUD BUTTON RELATED METHODS --

        #region -- Crud Navigation Actions
        /// <summary>
        /// Each delegate sets CurrCRUDState before calling its handler, because the handlers,
        /// ReadOnly, Assign and the completion handlers all read it. Every delegate returns true no
        /// matter what the handler did.
        /// </summary>
        private void CrudNavigation()
        {
            if (OptionName == "brCompanyMas2695")
            {
                // crud1 offers only Refresh and Info, so mutual fund mode has no add, edit,
                // delete, browse, save or export path through the bar.
                _CurrCRUDControl = crud1;
                crud1.RefreshFunc = () => { CurrCRUDState = "Refresh"; BasicButton_RefreshClick(null, null); return true; };
                crud1.InfoFunc = () => { InfoClick(); return true; };
            }
            else
            {
                _CurrCRUDControl = crud;
                crud.AddFunc = () => { CurrCRUDState = "Inserted"; BasicButtons_AddClick(null, null); return true; };
                crud.EditFunc = () => { CurrCRUDState = "Updated"; BasicButtons_EditClick(null, null); return true; };
                crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; BasicButtons_DeleteClick(null, null); return true; };
                crud.RefreshFunc = () => { CurrCRUDState = "Refresh"; BasicButton_RefreshClick(null, null); return true; };
                crud.ExcelFunc = () => { BasicButtons_ExcelClick(null, null); return true; };
                crud.PrintFunc = () => { BasicButtons_PrintClick(null, null); return true; };
                crud.BrowseFunc = () => { BasicButtons_BrowseClick(null, null); return true; };
                crud.SaveFunc = () => { BasicButtons_SaveClick(null, null); return true; };
                crud.InfoFunc = () => { InfoClick(); return true; };
                // Cancel reloads the first record of the current mode and re-enables the pager
                // that Add, Edit and Delete disable. In exchange mode it also drops the name
                // editor's mask before ReadOnly(true) locks the fields again.
                crud.CancelFunc = () => { if (OptionName == "brGeneralMas2671") { FillEmpDet("Normal"); myPager.IsEnabled = true; } else { FillDetails("Normal"); myPager.IsEnabled = true; ctxtexchname.MaskType = DevExpress.Xpf.Editors.MaskType.None; ctxtexchname.MaskUseAsDisplayFormat = false; } ReadOnly(true); return true; };
            }
        }
        #endregion

        #region -- DEFINE SEARCHBOX COLUMNS --
        /// <summary>
        /// Columns come from parallel pipe-separated strings handed to SearchBox.Generate. The code
        /// expects the n-th segment of each string to describe the same column, so adding or moving
        /// a column means editing the same position in every string.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                if (OptionName == "brCompanyMas2695")
                {
                    // The loading panel stays on only while columns are generated. If Generate
                    // throws, the exception is logged with the method name and the grid keeps
                    // whatever columns it had.
                    gcMutualFundSM.ShowLoadingPanel = true;
                    SearchBox _SearchBox = new SearchBox();
                    string CaptionText = "Exchange Code|Unique Code|Scheme Code|Rta Scheme Code|Amc Scheme Code|ISIN Code|Amc Code|Scheme Type|Scheme Plan|Scheme Name|Purchase Allowed|Purtransaction Mode|Min Purchase amt|Addtion puramtmultiple|Max Purchase amt|Pur amt multiplier|Purcutofftime|Redemptionallowed|Redem transaction mode|Min redemption qty|Redemqty multiplier|Max redemption qty|Min redemption amt|Max redemption amt|Redemptionmultiple|Redemptioncutofftime|Rtaagent Code|Amcactive Flag|Divireinvest Flag|SIP Flag|STP Flag|SWP flag|Switchflag|Settlement Type|Amcind|Facevalue|Start Date|End Date|Exitload Flag|Exit Load|Lockinper Flag|Lockin Period|Channel Partner";
                    string FieldName = "cexchangecode|cuniquecode|cschemecode|crtaschemecode|camcschemecode|cisincode|camccode|cschemetype|cschemeplan|cschemename|cpurchaseallowed|cpurtransactionmode|nminpurchaseamt|naddtionpuramtmultiple|nmaxpurchaseamt|npuramtmultiplier|cpurcutofftime|credemptionallowed|credemtransactionmode|nminredemptionqty|nredemqtymultiplier|nminredemptionamt|nmaxredemptionamt|nredemptionmultiple|credemptioncutofftime|crtaagentcode|namcactiveflag|cdivireinvestflag|csipflag|cstpflag|cswpflag|cswitchflag|csettlementtype|camcind|nfacevalue|dstartdate|denddate|cexitloadflag|cexitload|clockinperflag|nlockinperiod|cchannelpartner";
                    string ColWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    string DataType = "C|C|C|C|C|C|C|C|C|C|C|C|N|N|N|N|C|C|C|N|N|N|N|N|C|C|N|C|C|C|C|C|C|C|N|D|D|C|C|C|N|C";
                    string ColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    string ColSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    _SearchBox.Generate(CaptionText, FieldName, ColVisible, ColWidth, DataType, ColSummary, gcMutualFundSM, "", false, "", "");
                    gcMutualFundSM.ShowLoadingPanel = false;
                }
            }
            catch (Exception e) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        #endregion


        // For controlling Mandatory Textboxes
        private void ControlManager()
        {
            // Flags the exchange code and name editors as required through MyControlManager.
            AppControls.MyControlManager.SetIsRequired(ctxtexchcode, true);
            AppControls.MyControlManager.SetIsRequired(ctxtexchname, true);
        }

        #region -- Loading
        /// <summary>
        /// The context string ("Normal", "Browse", "Excel" or "Search") is sent both as a service
        /// argument and as userState, and the completion handler branches on e.UserState. lcStatus
        /// is true for Browse, Excel and Search, and false for Normal.
        /// </summary>
        private void FillEmpDet(string cCalledForEmp)
        {
            try
            {
                // Cleared by mClient_getEmployeeTargetMasterCompleted once the reply arrives.
                IsLoading = true;
                string lcSearchText = string.Empty;
                bool lcStatus = false;
                if (cCalledForEmp == "Browse" || cCalledForEmp == "Excel")
                {
                    searchbox.GridControl.ShowLoadingPanel = true;
                    lcStatus = true;
                }
                else if (cCalledForEmp == "Search")
                {
                    lcStatus = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                // The handler is attached to a freshly created client and removes itself on
                // completion, so each call has exactly one subscription on its own client.
                mClient.getEmployeeTargetMasterCompleted += new EventHandler<getEmployeeTargetMasterCompletedEventArgs>(mClient_getEmployeeTargetMasterCompleted);
                mClient.getEmployeeTargetMasterAsync(null, lcStatus, cCalledForEmp, cCalledForEmp);
            }
            catch (Exception e1) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Resets the copies spinner to 1, shows the progress bar, and asks the service for
        /// exchange rows. The inline handler closes over cCalledFor, so it knows which path asked
        /// for the data along with e.UserState.
        /// </summary>
        public void FillDetails(string cCalledFor)
        {
            try
            {
                string lcSearchText;
                bool lcStatus = false;
                lcSearchText = string.Empty;
                spnNosCopy.spnNoCpy.Mask = "##";
                spnNosCopy.spnNoCpy.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
                spnNosCopy.spnNoCpy.MinValue = 1;
                spnNosCopy.spnNoCpy.Text = "1";
                spnNosCopy.spnNoCpy.Increment = 1;
                cboSlctOtput.WidthComboSlctOutput = "120";
                prgrBar.Visibility = System.Windows.Visibility.Visible;
                // Both operands are plain comparisons, so the non-short-circuit | gives the same
                // result as ||.
                if (cCalledFor == "Browse" | cCalledFor == "Excel")
                {
                    searchbox.GridControl.ShowLoadingPanel = true;
                    lcStatus = true;
                }
                else if (cCalledFor == "Search")
                {
                    lcStatus = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.getExchangeMasterCompleted += (src, e) =>
                {
                    loExchlist = null;
                    List<ListContainer> CPara = null;
                    // ErrorHandle gates the whole block; on a service error nothing is bound, but
                    // the cleanup after it still runs.
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        if (DeCompressor.Execute<List<ListContainer>>(e.Result, out CPara, false))
                        {
                            // The first container holds the exchange rows. The second container is
                            // read only in "brMasters11" mode, where it carries the CC/CM lookup.
                            loExchlist = DeCompressor.Execute<List<getExchangeMast>>(CPara[0].ListItem);
                            if (OptionName == "brMasters11") _listCCLookUp = DeCompressor.Execute<List<CCLookUp>>(CPara[1].ListItem);
                            ln_MaxRecNo = e.count;

                            // The pager is sized from e.count only when rows came back, so an
                            // empty reply leaves the previous pager range in place.
                            if (loExchlist.Count > 0)
                                myPager.InitializePager(ln_MaxRecNo);
                            // Applies the role flags returned with the data to the enabled state
                            // of the crud buttons.
                            Helper.RoleButton(crud, e.RoleButton);

                            // Browse and Excel replies fill the search grid instead of the form.
                            // Excel exports as soon as the rows arrive, and Browse opens a tab for
                            // the grid.
                            if (e.UserState.ToString() == "Browse" || e.UserState.ToString() == "Excel" || cCalledFor == "Excel")
                            {
                                searchbox.GridControl.ItemsSource = loExchlist;
                                searchbox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.ShowAlways;

                                if (e.UserState.ToString() == "Browse")
                                {
                                    AddTabItem(searchbox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                                    searchbox.GridControl.Focus();
                                }
                                if (e.UserState.ToString() == "Excel" || cCalledFor == "Excel")
                                {
                                    GenerateExcelFile();
                                }
                            }
                            else
                            {
                                // Normal and Search replies bind the first row to the form. In
                                // "brMasters11" mode the CC/CM combo gets its items before its
                                // text, so the record's code can be shown.
                                LayoutRoot.DataContext = loExchlist[0];
                                if (OptionName == "brMasters11")
                                {
                                    cboCCCCode.ItemsSource = _listCCLookUp;
                                    cboCCCCode.Text = loExchlist[0].iCCMCCCODE;
                                }
                            }
                        }
                    }
                    // Runs whether or not the call succeeded, so the progress bar and loading
                    // panel never stay on after a reply.
                    prgrBar.Visibility = System.Windows.Visibility.Hidden;
                    if (searchbox.GridControl != null) searchbox.GridControl.ShowLoadingPanel = false;
                    if (e.UserState.ToString() == "Browse")
                    {
                        searchbox.GridControl.View.Focus();
                        searchbox.GridControl.Columns[0].Focus();
                    }
                };
                // The request tag joins the context and the option name, for example
                // "Normal|brMasters11", while userState carries only the context.
                mClient.getExchangeMasterAsync(null, lcStatus, cCalledFor + "|" + OptionName, cCalledFor);
                // The inline handler never reads this field, so clearing it leaves the reply
                // handling unaffected; it also means Dispose will not abort this client.
                mClient = null;
            }
            catch (Exception e1) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(e1.Message, e1.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Each list fills a different property (Str1, Str2, Str3), and the matching combo's
        /// ValueMember and DisplayMember name that same property. AddClick later resets every combo
        /// to index 0, so a new record starts with "A", "Singular" and "C".
        /// </summary>
        public void FillCombo()
        {
            Ecode = new List<tblld>();
            Ecode.Add(new tblld { Str1 = "A" });
            Ecode.Add(new tblld { Str1 = "B" });
            Ecode.Add(new tblld { Str1 = "C" });
            Ecode.Add(new tblld { Str1 = "D" });
            Ecode.Add(new tblld { Str1 = "E" });
            Ecode.Add(new tblld { Str1 = "EZ" });
            Ecode.Add(new tblld { Str1 = "FX" });
            Ecode.Add(new tblld { Str1 = "FC" });
            Ecode.Add(new tblld { Str1 = "G" });
            Ecode.Add(new tblld { Str1 = "H" });
            Ecode.Add(new tblld { Str1 = "I" });
            Ecode.Add(new tblld { Str1 = "IG" });
            Ecode.Add(new tblld { Str1 = "KE" });
            Ecode.Add(new tblld { Str1 = "M" });
            Ecode.Add(new tblld { Str1 = "MC" });
            Ecode.Add(new tblld { Str1 = "MG" });
            Ecode.Add(new tblld { Str1 = "MS" });
            Ecode.Add(new tblld { Str1 = "N" });
            Ecode.Add(new tblld { Str1 = "O" });
            Ecode.Add(new tblld { Str1 = "P" });
            Ecode.Add(new tblld { Str1 = "S" });
            Ecode.Add(new tblld { Str1 = "SX" });
            Ecode.Add(new tblld { Str1 = "U" });
            Ecode.Add(new tblld { Str1 = "UC" });
            Ecode.Add(new tblld { Str1 = "UT" });
            Ecode.Add(new tblld { Str1 = "X" });
            Ecode.Add(new tblld { Str1 = "XC" });
            Ecode.Add(new tblld { Str1 = "XO" });
            Ecode.Add(new tblld { Str1 = "XS" });
            Ecode.Add(new tblld { Str1 = "Z" });
            Ecode.Add(new tblld { Str1 = "ZU" });
            cbcOperation.ValueMember = "Str1";
            cbcOperation.DisplayMember = "Str1";
            cbcOperation.SelectedIndex = 0;
            cbcOperation.ItemsSource = Ecode;

            Ecode1 = new List<tblld>();
            Ecode1.Add(new tblld { Str2 = "Singular" });
            Ecode1.Add(new tblld { Str2 = "Multiple" });
            cbcDownload.ValueMember = "Str2";
            cbcDownload.DisplayMember = "Str2";
            cbcDownload.SelectedIndex = 0;
            cbcDownload.ItemsSource = Ecode1;

            Ecode2 = new List<tblld>();
            Ecode2.Add(new tblld { Str3 = "C" });
            Ecode2.Add(new tblld { Str3 = "D" });
            Ecode2.Add(new tblld { Str3 = "A" });
            cbcsegment.ValueMember = "Str3";
            cbcsegment.DisplayMember = "Str3";
            cbcsegment.SelectedIndex = 0;
            cbcsegment.ItemsSource = Ecode2;
        }

        /// <summary>
        /// Locks or unlocks the editable fields of the current mode as a group. Afterwards, during
        /// an update, the key field (designation or exchange code) is locked again even when the
        /// others are unlocked.
        /// </summary>
        public void ReadOnly(bool cStatus)
        {
            if (OptionName == "brGeneralMas2671")
            {
                ctxtDesignation.IsReadOnly = ctxtNoOfTimes.IsReadOnly = ctxtNoOfAcc.IsReadOnly = ctxtAmount.IsReadOnly = ctxtIncentive.IsReadOnly = ctxtlumsumValue.IsReadOnly = ctxtNoOfSip.IsReadOnly = ctxtRemark.IsReadOnly = cStatus;

                if (CurrCRUDState.ToString() == "Updated")
                    ctxtDesignation.IsReadOnly = true;
            }
            else
            {
                ctxtexchcode.IsReadOnly = ctxtexchname.IsReadOnly = ctxtmarginpre.IsReadOnly = ctxtorderpre.IsReadOnly = ctxtwapoperation.IsReadOnly = cbcDownload.IsReadOnly = cbcOperation.IsReadOnly = cbcsegment.IsReadOnly = ctxtftexchange.IsReadOnly = cboCCCCode.IsReadOnly = ntxtNFTAPIEXCHANGECODE.IsReadOnly = ctxtClearingCode.IsReadOnly = ctxtMembershipCode.IsReadOnly = cStatus;
                // The name editor uses its mask as display format only while it is editable, and
                // turns it off whenever the field is locked.
                if (ctxtexchname.IsReadOnly) ctxtexchname.MaskUseAsDisplayFormat = false; else ctxtexchname.MaskUseAsDisplayFormat = true;

                if (CurrCRUDState.ToString() == "Updated")
                    ctxtexchcode.IsReadOnly = true;
            }
        }
        #endregion

        #region -- SEARCHBOX RELATED PARTS --
        /// <summary>
        /// Each Set call takes one array per column property, matched by position. The employee
        /// layout defines eight columns and the exchange layout thirteen, and every array in a
        /// branch has that length.
        /// </summary>
        public void CreateBrowseGrid()
        {
            try
            {
                if (OptionName == "brGeneralMas2671")
                {
                    searchbox.SearchTitle = "Browse Employee Details";
                    searchbox.SetFieldHeader(new string[] { "Designation", "No.of Times", "No.of Accounts", "Amount", "Incentive", "No.of SIP", "Lump sum Value", "Remark" });
                    searchbox.SetDataType(new string[] { "C", "N2", "N", "N2", "N2", "N", "N2", "C" });
                    searchbox.SetFieldName(new string[] { "cDesignation", "nNooftimes", "nNoofacccounts", "nAUM", "nIncentive", "nnoofsip", "nMFlumpsum", "cRemark" });
                    searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
                    searchbox.SetColumnWidth(new string[] { "80", "80", "80", "80", "80", "80", "80", "80" });
                    searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N" });
                    searchbox.ShowColumnChooser(false);
                }
                else 
                {
                    searchbox.SearchTitle = "Browse Exchange Details";
                    // Column index 7 is "Margin"; BasicButtons_BrowseClick right-aligns that
                    // header by index, so inserting a column before it moves the alignment to
                    // another column.
                    searchbox.SetFieldHeader(new string[] { "Exchange", "Exchange Name", "OT", "D.Code", "WOT", "Segment", "Order #", "Margin", "FT Exchange Code", "FT API Ex.Code", "CC/CM Code", "Membership Code", "Clearing Code"});
                    searchbox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "N", "N", "N", "N", "C", "C", "C" });
                    searchbox.SetFieldName(new string[] { "CODE", "EXCHANGE", "OPERATION", "CODETYPE", "WAPOPERATION", "CSEGMENTPERMITTED", "NPREFERENCE", "NMARGINPREFERENCE", "NFTEXCHANGECODE", "NFTAPIEXCHANGECODE", "iCCMCCCODE", "cmembershipcode", "cfuturesclearingcode"});
                    searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
                    searchbox.SetColumnWidth(new string[] { "80", "160", "50", "85", "55", "80", "70", "80", "80", "90", "90", "90", "90"});
                    searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" , "N", "N", "N" });
                    searchbox.ShowColumnChooser(false);
                }
            }
            catch (Exception e) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        #endregion -- SEARCHBOX RELATED PARTS END --
      
       
        #region -- PRINT RELATED METHODS --
        /// <summary>
        /// Opens the print options window with the output combo at index 1 and the file name fixed
        /// to "Exchange" and read-only. wndPrintOption_GotFocus adjusts these settings once the
        /// user picks an output.
        /// </summary>
        private void BasicButtons_PrintClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
                MessageHelper.Show("No Records found for Print.");
            abcd = new ComboSelectOutput();
            wndPrintOption.Show();
            cboSlctOtput.IsEnableFileName = true;
            cboSlctOtput.ComboSelectedIndex = 1;
            cboSlctOtput.ReadOnlyTextFile = true;
            cboSlctOtput.TextFileName = "Exchange";
        }

        #endregion

        #region -- EXCEL RELATED METHODS --
        /// <summary>
        /// On the first export the search grid has no rows, so the grid is configured and opened,
        /// and the data is fetched with the "Excel" context; the completion handler then calls
        /// GenerateExcelFile. Later exports reuse the rows already loaded.
        /// </summary>
        private void BasicButtons_ExcelClick(object sender, BasicButtonArgs e)
        {
            if (searchbox.GridControl.ItemsSource == null)
            {
                CreateBrowseGrid();
                searchbox.Open(true);
                if (OptionName == "brGeneralMas2671") FillEmpDet("Excel"); else FillDetails("Excel");
            }
            else
            {
                GenerateExcelFile();
            }

            // Mutual fund mode always exports directly, because GenerateExcelFile takes its
            // dedicated grid branch there.
            if (OptionName == "brCompanyMas2695")
            {
                GenerateExcelFile();
            }
        }

        /// <summary>
        /// The branch depends on whether a record is bound. The employee and exchange screens
        /// export the search grid, with a title that ends in CurrentCompany.FinancialYear. The
        /// mutual fund screen binds no record, so it falls through to exporting gcMutualFundSM.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (LayoutRoot.DataContext != null)
            {
                if (OptionName == "brGeneralMas2671")
                {
                    string strFinancialYr = "Employee Target Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                    TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "EmployeeMaster", "EmployeeMaster", strFinancialYr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                }
                else
                {
                    string strFinancialYr = "Exchange Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                    string _Mess = string.Empty;
                    _Mess = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "ExchangeMaster", "ExchangeMaster", strFinancialYr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                    // ExportDataGrid returns a message string, which is shown only when it is not
                    // blank. The employee branch ignores the returned string.
                    if (!string.IsNullOrWhiteSpace(_Mess))
                    {
                        MessageHelper.Show(_Mess, "Excel");
                    }
                }
            }
            else if (OptionName == "brCompanyMas2695")
            {
                string strFinancialYr = "Mutual Fund Scrip Master : " + CurrentCompany.FinancialYear;
                string _Mess = string.Empty;
                _Mess = TalteTra.ExportToExcel.ExportDataGrid(gcMutualFundSM, "ExchangeMaster", "ExchangeMaster", strFinancialYr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                
                if (!string.IsNullOrWhiteSpace(_Mess))
                {
                    MessageHelper.Show(_Mess, "Excel");
                }
            }
            else
            {
                MessageHelper.Show("No record found for Export to Excel.");
            }
        }
        #endregion

        #region -- SAVE RELATED METHODS --

        // Assign all data to Entity
        Model.EmployeeTargetMaster Assign1()
        {
            // Each numeric field is parsed with Convert, which throws FormatException on text that
            // is not a number. On the save button path that exception ends up in the catch in
            // BasicButtons_SaveClick. icuact takes the first letter of CurrCRUDState, for example
            // "Inserted" gives "I".
            Model.EmployeeTargetMaster mybranchsChanges = new Model.EmployeeTargetMaster
            {
                cDesignation = ctxtDesignation.Text,
                nNooftimes = Convert.ToDouble(ctxtNoOfTimes.Text),
                nNoofacccounts = Convert.ToInt64(ctxtNoOfAcc.Text),
                nAUM = Convert.ToDouble(ctxtAmount.Text),
                nIncentive = Convert.ToDouble(ctxtIncentive.Text),
                nnoofsip = Convert.ToInt64(ctxtNoOfSip.Text),
                nMFlumpsum = Convert.ToDouble(ctxtlumsumValue.Text),
                cRemark = ctxtRemark.Text,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
            };
            return mybranchsChanges;
        }
        // Save Click is done here
        public void SaveClick()
        {
            // lcMessage is "Update" or "Save" and only decides whether the fields are locked again
            // after the request is sent. Any other state leaves it empty.
            string lcMessage = string.Empty;
            // The name editor's mask is cleared before Assign reads its Text.
            if (OptionName != "brGeneralMas2671")
            {
                ctxtexchname.MaskType = DevExpress.Xpf.Editors.MaskType.None;
                ctxtexchname.MaskUseAsDisplayFormat = false;
            }
            switch (Convert.ToString(CurrCRUDState))
            {
                case "Updated":
                    lcMessage = "Update";
                    break;
                case "Inserted":
                    lcMessage = "Save";
                    break;
            }

            // On failed employee validation the CRUD transaction is cancelled here. Validations
            // cancels it itself in exchange mode.
            if (OptionName == "brGeneralMas2671")
            {
                if (ValidationEmp())
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.SetEmpTargetMasterCompleted += new EventHandler<SetEmpTargetMasterCompletedEventArgs>(mClient_SetEmpTargetMasterCompleted);
                    mClient.SetEmpTargetMasterAsync(Assign1());
                    // The fields are unlocked after the request is sent, so an insert leaves the
                    // form open for the next entry, while an update locks it again straight away.
                    ReadOnly(false);
                    if (lcMessage == "Update")
                        ReadOnly(true);
                }
                else crud.CancelTransaction();
            }
            else
            {
                if (Validations())
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    // The named handler removes itself through mClient when the reply arrives.
                    mClient.GetExchangeMasterDetailCompleted += mClient_GetExchangeMasterDetailCompleted;
                    mClient.GetExchangeMasterDetailAsync(Assign(), Convert.ToString(CurrCRUDState));
                    ReadOnly(false);
                    if (lcMessage == "Update")
                    {
                        ReadOnly(true);
                    }
                }
                prgrBar.Visibility = System.Windows.Visibility.Hidden;
            }
        }

        // validations
        private bool ValidationEmp()
        {
            // Checks run in field order and stop at the first blank field, so only one message is
            // shown per attempt.
            if (string.IsNullOrWhiteSpace(ctxtDesignation.Text))
            {
                MessageHelper.Show(@"Designation can not be Empty", "Error Message");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtNoOfTimes.Text))
            {
                MessageHelper.Show(@"No.of Times can not be Empty", "Error Message");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtNoOfAcc.Text))
            {
                MessageHelper.Show(@"No.of Accounts can not be Empty", "Error Message");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtAmount.Text))
            {
                MessageHelper.Show(@"Amount can not be Empty", "Error Message");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtIncentive.Text))
            {
                MessageHelper.Show(@"Incentive can not be Empty", "Error Message");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtNoOfSip.Text))
            {
                MessageHelper.Show(@"No.of SIP can not be Empty", "Error Message");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtlumsumValue.Text))
            {
                MessageHelper.Show(@"Lump sum value can not be Empty", "Error Message");
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtRemark.Text))
            {
                MessageHelper.Show(@"Remark can not be Empty", "Error Message");
                // Only the Remark check moves focus, and it queues the change on the dispatcher
                // instead of setting it inline.
                Dispatcher.BeginInvoke(new Action(() => ctxtRemark.Focus()));
                return false;
            }
            return true;
        }
        /// <summary>
        /// Only the exchange code is required here. Order preference, margin preference and FT
        /// exchange code are still parsed by Assign, so blank or non-numeric text in them throws
        /// there.
        /// </summary>
        public bool Validations()
        {
            string lcMessage = string.Empty;
            if (string.IsNullOrWhiteSpace(ctxtexchcode.Text))
            {
                MessageHelper.Show("Exchange Code cannot be Left Empty.", "Message", ctxtexchcode);
                crud.CancelTransaction();
                return false;
            }
            else
            {
                return true;
            }
        }

        // Cancelation is made
        public void CancelClick()
        {
            myPager.IsEnabled = true;
            FillDetails("Normal");
        }

        #endregion

        #region -- FETCH RECORDS --
        /// <summary>
        /// Loads the record for the pager position using the "View" context on a freshly created
        /// client with its own inline handler. ln_RecNo changes only when a row comes back, so a
        /// failed fetch keeps the previous number.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionName == "brGeneralMas2671")
                {
                    mClient.getEmployeeTargetMasterCompleted += (src, e) =>
                    {
                        List<Model.EmployeeTargetMaster> loExchlist = null;
                        if (DeCompressor.Execute<List<Model.EmployeeTargetMaster>>(e.Result, e.Error, out loExchlist))
                        {
                            if (loExchlist.Count > 0)
                            {
                                LayoutRoot.DataContext = loExchlist[0];
                                ln_RecNo = RecordNumber;
                            }
                        }
                    };
                    mClient.getEmployeeTargetMasterAsync(RecordNumber, false, "View");
                }
                else
                {
                    mClient.getExchangeMasterCompleted += (src, e) =>
                    {
                        List<getExchangeMast> loExchlist = null;
                        if (DeCompressor.Execute<List<getExchangeMast>>(e.Result, e.Error, out loExchlist))
                        {
                            if (loExchlist.Count > 0)
                            {
                                LayoutRoot.DataContext = loExchlist[0];
                                ln_RecNo = RecordNumber;

                                // In "brMasters11" mode the CC/CM combo text is set from the row,
                                // because the combo shows the lookup value rather than a bound
                                // field.
                                if (OptionName == "brMasters11")
                                {
                                    cboCCCCode.Text = loExchlist[0].iCCMCCCODE;
                                }
                            }
                        }
                    };
                    prgrBar.Visibility = System.Windows.Visibility.Visible;
                    prgrBar.Visibility = System.Windows.Visibility.Hidden;
                    mClient.getExchangeMasterAsync(RecordNumber, false, "View");
                }
            }
            catch (Exception e) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Optional text fields are sent as a single space when blank instead of an empty string.
        /// In "brMasters11" mode a blank FT API code becomes 0, and "12" becomes 12.0. In other
        /// modes the CC/CM code is " " and the FT API code is 0.
        /// </summary>
        private getExchangeMast Assign()
        {

            string iCCMCCCODE = OptionName == "brMasters11" ? string.IsNullOrWhiteSpace(cboCCCCode.DisplayText) ? " " : cboCCCCode.DisplayText : " ";
            double NFTAPIEXCHANGECODE = OptionName == "brMasters11" ? string.IsNullOrWhiteSpace(ntxtNFTAPIEXCHANGECODE.Text) ? 0 : Convert.ToDouble(ntxtNFTAPIEXCHANGECODE.Text) : 0;
            getExchangeMast myBranchChanges = new getExchangeMast
            {
                CODE = ctxtexchcode.Text,
                EXCHANGE = ctxtexchname.Text,
                OPERATION = cbcOperation.Text,
                CODETYPE = cbcDownload.Text,
                WAPOPERATION = string.IsNullOrWhiteSpace(ctxtwapoperation.Text) ? " " : ctxtwapoperation.Text,
                CSEGMENTPERMITTED = cbcsegment.Text,
                NPREFERENCE = Convert.ToDouble(ctxtorderpre.Text),
                NMARGINPREFERENCE = Convert.ToDouble(ctxtmarginpre.Text),
                NFTEXCHANGECODE = Convert.ToDouble(ctxtftexchange.Text),
                NFTAPIEXCHANGECODE = NFTAPIEXCHANGECODE,
                iCCMCCCODE = iCCMCCCODE,
                cmembershipcode = string.IsNullOrWhiteSpace(ctxtMembershipCode.Text) ? " " : ctxtMembershipCode.Text,
                cfuturesclearingcode = string.IsNullOrWhiteSpace(ctxtClearingCode.Text) ? " " : ctxtClearingCode.Text,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
            };
            return myBranchChanges;
        }

        #endregion

        #region -- Print Window Methods --
        /// <summary>
        /// Hides rather than closes the print window, so BasicButtons_PrintClick can show it again.
        /// </summary>
        private void BasicButtons_CancelClick(object sender, BasicButtonArgs e)
        {
            wndPrintOption.Hide();
        }

        /// <summary>
        /// Removes the "Screen" entry from the output choices; the list is replaced only when it
        /// has items.
        /// </summary>
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<tblld>();
                _MainList = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
            }
        }

        /// <summary>
        /// Dispose detaches this handler from the window's GotFocus and LostFocus and from the
        /// output combo's LostFocus. It sets the editors by output: Printer allows copies and no
        /// file name; the two previews lock copies at 1; File makes the file name editable.
        /// </summary>
        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.ToString() == "Printer")
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.ToString() == "Dos Preview" || cboSlctOtput.SelectedItem.ToString() == "Window Preview")
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.ToString() == "File")
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            // Focus is moved back to the output combo through the dispatcher, after the spinner
            // has finished losing focus.
            Dispatcher.BeginInvoke(() => cboSlctOtput.Focus());
        }
        #endregion Print Window

        #endregion CRUD Button Clicks

        #region COMPANY MASTER
        //Exchange Data on combo selected
        private void FillExchData()
        {
            // Loads the exchange list for cboExch; mClient_GetExchangeListCompleted keeps only the
            // BSEM and NSEM rows.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetExchangeListCompleted += new EventHandler<GetExchangeListCompletedEventArgs>(mClient_GetExchangeListCompleted);
            mClient.GetExchangeListAsync("");
        }
        // Check Role and give rights to Buttons
        private void CheckRole()
        {
            #region Create Roles Service
            // The proxy is created once and its endpoint is set from app.Current_Url. Later calls
            // reuse it and only add the completion handler again, which removes itself when it
            // runs.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress ep = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = ep;
            }
            #endregion
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The role key is "MUTUALFUNDSCRIPMASTER" in mutual fund mode and empty otherwise.
            _AddonProxy.GetRolesDetailsAsync(OptionName == "brCompanyMas2695" ? "MUTUALFUNDSCRIPMASTER" : "", "", "");
        }

        /// <summary>
        /// Keeps the popup closed on a read-only combo, so a locked field cannot be changed through
        /// its dropdown.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit cboBasetype = (ComboBoxEdit)sender;
            if (cboBasetype.IsReadOnly) ((PopupBaseEdit)cboBasetype).IsPopupOpen = false; else cboBasetype.IsPopupOpen = true;
        }

        /// <summary>
        /// Space toggles the popup, opening it when closed and closing it when open.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, System.Windows.Input.KeyEventArgs e)
        {
            ComboBoxEdit cboBasetype = (ComboBoxEdit)sender;
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (cboBasetype.IsPopupOpen) cboBasetype.ClosePopup();
                else cboBasetype.ShowPopup();
            }
        }

      
        // Opens the Selected Record from Browse clicks
        private void searchbox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Negative row handles belong to DevExpress group and service rows, so only a real
            // data row is opened.
            if (searchbox.GridControl.View.FocusedRowHandle >= 0)
            {
                if (OptionName == "brGeneralMas2671")
                {
                    Model.EmployeeTargetMaster loExchlist = searchbox.GridControl.SelectedItem as Model.EmployeeTargetMaster;
                    // The pager is moved to the row's NROWNUMBER so its position matches the
                    // record bound from the grid, without a second fetch.
                    ln_RecNo = loExchlist.NROWNUMBER;
                    myPager._CurrRec = ln_RecNo.Value;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    LayoutRoot.DataContext = loExchlist;
                }
                else
                {
                    getExchangeMast loExchlist = searchbox.GridControl.SelectedItem as getExchangeMast;
                    ln_RecNo = loExchlist.NROWNUMBER;
                    myPager._CurrRec = ln_RecNo.Value;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    LayoutRoot.DataContext = loExchlist;
                    if (OptionName == "brMasters11")
                    {
                        cboCCCCode.Text = loExchlist.iCCMCCCODE;
                    }
                }
                // Switching back to the first tab is queued on the dispatcher so it runs after the
                // double-click has been handled.
                Dispatcher.BeginInvoke(new Action(() => SelectedTabIndex = 0));
            }
        }


        #endregion

        #region First Event Of Page

        private void cboExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                getExchangemaster mySelectedItem = (getExchangemaster)cboExch.SelectedItem;
                List<getExchangemaster> myDrpList = cboExch.ItemsSource as List<getExchangemaster>;
                var Exch1 = _Exchangelist.Where(obj => obj.CODE == "BSEM" && obj.CODE == "NSEM").OrderBy(x => x.CODE).ToList();
            }
            catch (Exception r)
            {
                // Exceptions here are shown to the user in a message box rather than written to
                // the error log.
                MessageHelper.Show(r.Message);
            }

        }

        private void LayoutRoot_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Ctrl+Shift+V saves and Ctrl+Shift+C cancels. Both call SaveClick and CancelClick
            // directly, outside the try block of the button handlers.
            if (e.Key == System.Windows.Input.Key.V && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed)
            {
                SaveClick();
            }
            else if (e.Key == System.Windows.Input.Key.C && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed)
            {
                CancelClick();
            }
        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // A page index of 0 is ignored; any other value is treated as a record number, so
            // moving to page 5 calls FetchRecords(5).
            if (e.NewValue != 0)
            {
                ln_RecNo = e.NewValue;
                FetchRecords(ln_RecNo);
            }
        }

        #endregion


        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            // The exact-type check means only a ComboBoxEdit itself is handled, not a subclass; a
            // read-only combo has its popup cancelled.
            if (typeof(DevExpress.Xpf.Editors.ComboBoxEdit) == sender.GetType())
            {
                if (((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsReadOnly)
                {
                    ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).CancelPopup();
                }
            }

        }

        #region BROWSE RELATED METHODS

        private void BasicButtons_BrowseClick(object sender, BasicButtonArgs e)
        {
            // Browsing needs a bound record. In exchange mode the Margin header is right-aligned
            // before FillDetails("Browse") fills the grid in its completion handler.
            if (LayoutRoot.DataContext != null)
            {
                if (searchbox == null)
                {
                    searchbox = new SearchBox();

                }
                // The double-click handler is attached on each Browse click.
                searchbox.GridDoubleClickHandler += this.searchbox_GridDoubleClickHandler;
                CreateBrowseGrid();
                searchbox.Open(true);
                searchbox.GridView.ShowGroupPanel = searchbox.KeepPosition= false;
                if (OptionName == "brGeneralMas2671")
                {
                    FillEmpDet("Browse");
                }
                else
                {
                    searchbox.GridControl.Columns[7].HorizontalHeaderContentAlignment = HorizontalAlignment.Right;
                    FillDetails("Browse");
                }
            }
            else
            {
                MessageHelper.Show("No data found.");
            }
        }


        #endregion

        #region ADD RELATED METHODS


        /// <summary>
        /// The delegate has already set CurrCRUDState to "Inserted", so ReadOnly(false) unlocks
        /// every field, including the key. The pager is disabled so paging cannot replace the blank
        /// record while it is being entered.
        /// </summary>
        private void BasicButtons_AddClick(object sender, BasicButtonArgs e)
        {
            if (OptionName == "brGeneralMas2671")
            {
                LayoutRoot.DataContext = new Model.EmployeeTargetMaster();
                Dispatcher.BeginInvoke(() => ctxtDesignation.Focus());
            }
            else
            {
                LayoutRoot.DataContext = new getExchangeMast();
                cbcOperation.SelectedIndex = 0;
                cbcDownload.SelectedIndex = 0;
                cbcsegment.SelectedIndex = 0;
                if (OptionName == "brMasters11")
                {
                    cboCCCCode.IsReadOnly = false;
                    cboCCCCode.SelectedIndex = 0;
                }
                // Focus is queued on the dispatcher so it lands after the new DataContext has been
                // bound.
                Dispatcher.BeginInvoke(() => ctxtexchcode.Focus());
            }
            myPager.IsEnabled = false;
            ReadOnly(false);
        }
        #endregion

        #region SAVE RELATED METHODS
        private void BasicButtons_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                #region if..else

                // Wrapping SaveClick here means parse failures in Assign or Assign1 are logged
                // instead of escaping the button handler.
                SaveClick();

                #endregion if..else

            }
            catch (Exception r2) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(r2.Message, r2.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region EDIT RELATED METHODS
        private void BasicButtons_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                // CurrCRUDState is already "Updated", so ReadOnly(false) unlocks everything except
                // the key field. The segment combo is also locked in exchange mode.
                ReadOnly(false);
                myPager.IsEnabled = false;
                if (OptionName == "brGeneralMas2671")
                {
                    ctxtDesignation.IsReadOnly = true;
                    Dispatcher.BeginInvoke(() => ctxtNoOfTimes.Focus());
                }
                else
                {
                    cbcsegment.IsReadOnly = true;
                    Dispatcher.BeginInvoke(() => ctxtexchname.Focus());
                }
            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }

        #endregion

        #region DELETE RELATED METHODS
        /// <summary>
        /// Deletion sends the current form values through the same save call with CurrCRUDState
        /// "Deleted", so icuact is "D". Assign1 and Assign parse the form fields here too.
        /// </summary>
        private void BasicButtons_DeleteClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                if (OptionName == "brGeneralMas2671")
                {
                    mClient.SetEmpTargetMasterCompleted += new EventHandler<SetEmpTargetMasterCompletedEventArgs>(mClient_SetEmpTargetMasterCompleted);
                    mClient.SetEmpTargetMasterAsync(Assign1());
                }
                else
                {
                    mClient.GetExchangeMasterDetailCompleted += mClient_GetExchangeMasterDetailCompleted;
                    mClient.GetExchangeMasterDetailAsync(Assign(), Convert.ToString(CurrCRUDState));
                }
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }
        #endregion
        #region -- REFRESH --
        /// <summary>
        /// Only the pager line is governed by the if; the service call below runs whether or not a
        /// record is bound. The request carries an empty modmutualfundSM and a single-space
        /// argument.
        /// </summary>
        private void BasicButton_RefreshClick(object sender, BasicButtonArgs e)
        {
            modmutualfundSM mutualfund = new modmutualfundSM();
            var mrow = cboExch.SelectedItem as getExchangemaster;
            if (LayoutRoot.DataContext != null)
                myPager.IsEnabled = false;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.getMFscripexchangeCompleted += new EventHandler<getMFscripexchangeCompletedEventArgs>(mClient_getMFscripexchangeCompleted);
                mClient.getMFscripexchangeAsync(mutualfund, " ");
                // The loading panel and IsLoading stay set until
                // mClient_getMFscripexchangeCompleted clears them.
                gcMutualFundSM.ShowLoadingPanel = true;
                IsLoading = true;
        }
        #endregion

        #region -- SERVICE CLIENT CALL COMPLETED FOR CRUD --

        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Detaching first means repeated CheckRole calls never stack this handler. The first
            // result entry, converted to bool, sets whether Refresh is enabled on crud.
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                crud.SetEnable(ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
        }

        void mClient_GetExchangeMasterDetailCompleted(object sender, GetExchangeMasterDetailCompletedEventArgs e)
        {
            // Detaches through mClient, then unlocks paging and clears IsLoading before the result
            // is checked, so both are reset even on failure.
            mClient.GetExchangeMasterDetailCompleted -= mClient_GetExchangeMasterDetailCompleted;
            myPager.IsEnabled = true;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // A null Result is the success case; a non-null Result takes no branch and shows
                // nothing.
                if (e.Result == null)
                {
                    // The message reads, for example, "Record Inserted Successfully". On Ok, an
                    // insert binds a blank entity for the next entry, an update keeps the record,
                    // a delete leaves the form as it is, and any other state reloads the first
                    // record. Any other dialog result reloads and locks the form.
                    switch (AppControls.MessageHelper.Show("Record " + CurrCRUDState + " Successfully"))
                    {
                        case AppControls.ErrorWindow.Result.Ok:
                            Dispatcher.BeginInvoke(() => ctxtexchcode.Focus());
                            if (CurrCRUDState.ToString() == "Inserted")
                                LayoutRoot.DataContext = new getExchangeMast();
                            else if (CurrCRUDState.ToString() == "Updated")
                                Dispatcher.BeginInvoke(() => ctxtexchcode.Focus());
                            else if (CurrCRUDState.ToString() != "Deleted")
                                FillDetails("Normal");
                            break;
                        default:
                            FillDetails("Normal");
                            ReadOnly(true);
                            break;
                    }
                    Dispatcher.BeginInvoke(() => ctxtexchcode.Focus());
                }
            }
            else
            {
                // A service error rolls back the CRUD bar's transaction state.
                crud.CancelTransaction();
            }
        }

        void mClient_getEmployeeTargetMasterCompleted(object sender, getEmployeeTargetMasterCompletedEventArgs e)
        {
            // Detaches through mClient, which must still be the client FillEmpDet created.
            mClient.getEmployeeTargetMasterCompleted -= mClient_getEmployeeTargetMasterCompleted;
            try
            {
                List<Model.EmployeeTargetMaster> loExchlist = new List<Model.EmployeeTargetMaster>();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<Model.EmployeeTargetMaster>>(e.Result, out loExchlist))
                    {
                        // Unlike the exchange handler, the pager is sized and role buttons applied
                        // only when at least one row came back.
                        ln_MaxRecNo = e.count;
                        if (loExchlist != null)
                        {
                            if (loExchlist.Count > 0)
                            {
                                myPager.InitializePager(ln_MaxRecNo);
                                Helper.RoleButton(crud, e.RoleButton);
                                // cCalledForEmp here is the class field, which the constructor
                                // sets to "Normal". FillEmpDet's parameter of the same name does
                                // not change it, so the Browse and Excel decision rests on
                                // e.UserState.
                                if (e.UserState.ToString() == "Browse" || e.UserState.ToString() == "Excel" || cCalledForEmp == "Excel")
                                {
                                    searchbox.GridControl.ItemsSource = loExchlist;
                                    searchbox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.ShowAlways;
                                    if (e.UserState.ToString() == "Browse")
                                    {
                                        AddTabItem(searchbox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                                        searchbox.GridControl.Focus();
                                    }
                                    if (e.UserState.ToString() == "Excel" || cCalledForEmp == "Excel") GenerateExcelFile();
                                }
                                else
                                {
                                    LayoutRoot.DataContext = loExchlist[0];
                                }
                            }
                        }
                    }
                }
                // Runs after any reply, successful or not, so the loading panel is always switched
                // off.
                if (searchbox.GridControl != null) searchbox.GridControl.ShowLoadingPanel = false;
                if (e.UserState.ToString() == "Browse")
                {
                    searchbox.GridControl.View.Focus();
                    searchbox.GridControl.Columns[0].Focus();
                }
            }
            catch (Exception EE) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(EE.Message, EE.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// On Ok, an insert binds a blank entity and cancels the transaction. An update relocks the
        /// designation and focuses the next field. A delete reloads the first record and commits.
        /// Any other dialog result reloads and locks the form, and an error cancels.
        /// </summary>
        void mClient_SetEmpTargetMasterCompleted(object sender, SetEmpTargetMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetEmpTargetMasterCompleted -= mClient_SetEmpTargetMasterCompleted;
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                switch (AppControls.MessageHelper.Show("Record " + CurrCRUDState + " Successfully"))
                {
                    case AppControls.ErrorWindow.Result.Ok:
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            LayoutRoot.DataContext = new Model.EmployeeTargetMaster();
                            crud.CancelTransaction();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            ctxtDesignation.IsReadOnly = true;
                            Dispatcher.BeginInvoke(() => ctxtNoOfTimes.Focus());
                        }
                        else if (CurrCRUDState.ToString() == "Deleted")
                        {
                            FillEmpDet("Normal");
                            crud.CommitTransaction();
                        }
                        break;
                    default:
                        FillEmpDet("Normal");
                        ReadOnly(true);
                        break;
                }
            }
            else crud.CancelTransaction();
        }

        /// <summary>
        /// Unlocks paging and clears IsLoading before parsing, so both reset even when
        /// decompression fails.
        /// </summary>
        void mClient_getMFscripexchangeCompleted(object sender, getMFscripexchangeCompletedEventArgs e)
        {
            myPager.IsEnabled = true;
            mClient.getMFscripexchangeCompleted -= mClient_getMFscripexchangeCompleted;
            IsLoading = false;
            try
            {
                List<modmutualfundSM> loExchlist = new List<modmutualfundSM>();
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<modmutualfundSM>>(e.Result, out loExchlist))
                    {
                        // Only the first row's exchange code is compared with the text cboExch
                        // shows. If the combo shows "NSEM" and the first row is "BSEM", the grid
                        // is cleared and "No Data Found For Selected Criteria" is shown.
                        string row1 = cboExch.DisplayText;
                        if (loExchlist != null && loExchlist.Count>0 && loExchlist[0].cexchangecode == row1)
                        {
                            gcMutualFundSM.ItemsSource = loExchlist;
                            gcMutualFundSM.ShowLoadingPanel = false;
                        }
                        else
                        {
                            gcMutualFundSM.ItemsSource = null;
                            gcMutualFundSM.ShowLoadingPanel = false;
                            MessageHelper.Show("No Data Found For Selected Criteria");                            
                            return;
                        }
                        if (loExchlist != null)
                        {
                            if (loExchlist.Count > 0)
                            {
                                gcMutualFundSM.ItemsSource = loExchlist;
                                gcMutualFundSM.ShowLoadingPanel = false;
                            }
                        }
                    }
                }
            }
            catch (Exception r) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(r.Message, r.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        void mClient_GetExchangeListCompleted(object sender, GetExchangeListCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetExchangeListCompleted -= mClient_GetExchangeListCompleted;
            // The list is filtered to codes BSEM or NSEM, and the first match is selected. Both
            // members use CODE, so the combo shows and returns the code itself.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList))
            {
                List<getExchangemaster> _Exchangelist = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                var Exch1 = _Exchangelist.Where(r => r.CODE == "BSEM" || r.CODE == "NSEM").ToList();
                cboExch.ItemsSource = Exch1;
                cboExch.DisplayMember = "CODE";
                cboExch.ValueMember = "CODE";
                cboExch.SelectedIndex = 0;
            }
        }
        #endregion -- SERVICE CLIENT CALL COMPLETED FOR CRUD --

        #region InfoMethods
        private void InfoClick()
        {
            // Sets the base control's flag that shows the grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each row holds a label, the key combination, a description and, for the mode's CRUD
        /// actions, a role key. Mutual fund mode lists only Refresh, matching the buttons crud1
        /// exposes.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if (OptionName == "brCompanyMas2695")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Record", STr4 = "MUTUALFUNDSCRIPMASTER" });
            }
            else
            {
                if (OptionName == "brGeneralMas2671")
                {
                    lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add New Record", STr4 = "EMPTARGETADD" });
                    lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Update Record", STr4 = "EMPTARGETEDIT" });
                    lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Record", STr4 = "EMPTARGETDEL" });
                }
                else
                {
                    lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add New Record", STr4 = "EXCHANGEADD" });
                    lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Update Record", STr4 = "EXCHANGEEDIT" });
                    lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Record", STr4 = "EXCHANGEDEL" });
                }

                lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Record" });
            }

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion INfomethods

        /// <summary>
        /// The title follows the mode: employee, mutual fund, or exchange by default.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brGeneralMas2671") return "Employee Creation";
            else if (OptionName == "brCompanyMas2695") return "Mutual Fund Scrip Master";
            else return "Exchange Creation";
        }

        /// <summary>
        /// Returns the field that receives focus first in each mode: designation, the exchange
        /// selector, or the exchange code.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if (OptionName == "brGeneralMas2671") return ctxtDesignation;
                else if (OptionName == "brCompanyMas2695") return cboExch;
                else return ctxtexchcode;
            }
        }


        #region Dispose

        /// <summary>
        /// Nulls most named controls, so it has to be the last call made on this control; any
        /// handler that runs afterwards would find null fields.
        /// </summary>
        public void Dispose()
        {
            #region Proxy

            // Aborting before detaching means no completion event from a pending call reaches this
            // control during teardown.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetExchangeMasterDetailCompleted -= mClient_GetExchangeMasterDetailCompleted;
                mClient.getEmployeeTargetMasterCompleted -= mClient_getEmployeeTargetMasterCompleted;
                mClient.getMFscripexchangeCompleted -= mClient_getMFscripexchangeCompleted;
                mClient.GetExchangeListCompleted -= mClient_GetExchangeListCompleted;
                mClient = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }

            #endregion

            #region Events
            // Detaches the handlers wired to the combos, window, pager and layout, so those
            // controls hold no reference back to this instance.
            cbcOperation.PopupOpened -= PopupOpenedEvent;
            cbcDownload.PopupOpened -= PopupOpenedEvent;
            cbcsegment.PopupOpened -= PopupOpenedEvent;

            cbcOperation.KeyDown -= ComboBoxKeyEvent;
            cbcDownload.KeyDown -= ComboBoxKeyEvent;
            cbcsegment.KeyDown -= ComboBoxKeyEvent;
            #endregion Event

            #region Data Control Event
            cboExch.SelectedIndexChanged -= cboExch_SelectedIndexChanged;
            wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
            LayoutRoot.KeyUp -= LayoutRoot_KeyUp;
            wndPrintOption.GotFocus -= wndPrintOption_GotFocus;
            wndPrintOption.LostFocus -= wndPrintOption_GotFocus;
            cboSlctOtput.LostFocus -= wndPrintOption_GotFocus;
            spnNosCopy.LostFocus -= spnNosCopy_LostFocus;
            myPager.PagerIndexChanged -= this.myPager_PagerIndexChanged;
            #endregion

            #region Controls
            // abcd is never null before this point because the field initializer and
            // BasicButtons_PrintClick both assign a new instance.
            abcd.Dispose();
            abcd = null;
            // Detaches the double-click handler once and clears the grid's columns and rows before
            // the shared SearchBox is dropped.
            if (searchbox != null)
            {
                searchbox.GridDoubleClickHandler -= this.searchbox_GridDoubleClickHandler;
                searchbox.GridControl.Columns.Clear();
                searchbox.GridControl.ItemsSource = null;
                searchbox.DataContext = null;
            }
            searchbox = null;
         
             
            if (cboExch != null)
            {
                cboExch.SelectedIndexChanged -= cboExch_SelectedIndexChanged;
                cboExch.ItemsSource = null;
                cboExch.DisplayMember = null;
                cboExch.ValueMember = null;
            }

            #endregion Devexpress Controls

            #region Class Variables
            tcOperation = tnBuySettlement = tcBookType = tcExchange = cCalledForEmp = OptionName = NOrderPreference = null;
            // In each of these lines the if governs only Clear; the assignment to null after it
            // runs in every case.
            if (_listSettlementEntity != null) _listSettlementEntity.Clear(); _listSettlementEntity = null;
            if (loExch != null) loExch.Clear(); loExch = null;
            if (_Exchangelist != null) _Exchangelist.Clear(); _Exchangelist = null;
            if (loExchlist != null) loExchlist.Clear(); loExchlist = null;
            if (lisMFSM != null) lisMFSM.Clear(); lisMFSM = null;
            if (Ecode != null) Ecode.Clear(); Ecode = null;
            if (Ecode1 != null) Ecode1.Clear(); Ecode1 = null;
            if (Ecode2 != null) Ecode2.Clear(); Ecode2 = null;
            if (_MainList != null) _MainList.Clear(); _MainList = null;
             
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (mList != null) mList.Clear(); mList = null;
            mutualfund = null;
       
            #endregion Variables

            #region UIElements

           

            #region Combobx
            if (cboExch != null)
            {
                cboExch.DataContext = null;
                cboExch.ItemsSource = null;
                cboExch.DisplayMember = null;
                cboExch.ValueMember = null;
                cboExch = null;
            }
            if (cbcOperation != null)
            {
                cbcOperation.DataContext = null;
                cbcOperation.ItemsSource = null;
                cbcOperation.DisplayMember = null;
                cbcOperation.ValueMember = null;
                cbcOperation = null;
            }
            if (cbcDownload != null)
            {
                cbcDownload.DataContext = null;
                cbcDownload.ItemsSource = null;
                cbcDownload.DisplayMember = null;
                cbcDownload.ValueMember = null;
                cbcDownload = null;
            }
            if (cbcsegment != null)
            {
                cbcsegment.DataContext = null;
                cbcsegment.ItemsSource = null;
                cbcsegment.DisplayMember = null;
                cbcsegment.ValueMember = null;
                cbcsegment = null;
            }
            #endregion Combo

          

            // Bindings are cleared before Text is set to null, so the nulls below change only the
            // editors and are not written back into the bound entity.
            BindingOperations.ClearBinding(this.ctxtexchcode, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtexchname, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtwapoperation, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtorderpre, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtmarginpre, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtftexchange, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtDesignation, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtNoOfTimes, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtNoOfAcc, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtAmount, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtIncentive, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtNoOfSip, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtlumsumValue, DevExpress.Xpf.Editors.TextEdit.TextProperty);
            BindingOperations.ClearBinding(this.ctxtRemark, DevExpress.Xpf.Editors.TextEdit.TextProperty);

            #region Textboxes
            ctxtexchcode.Text = null;
            ctxtexchname.Text = null;
            ctxtwapoperation.Text = null;
            ctxtorderpre.Text = null;
            ctxtmarginpre.Text = null;
            ctxtftexchange.Text = null;
            ctxtDesignation.Text = null;
            ctxtNoOfTimes.Text = null;
            ctxtNoOfAcc.Text = null;
            ctxtAmount.Text = null;
            ctxtIncentive.Text = null;
            ctxtNoOfSip.Text = null;
            ctxtlumsumValue.Text = null;
            ctxtRemark.Text = null;
            ctxtexchcode = null;
            ctxtexchname = null;
            ctxtwapoperation = null;
            ctxtorderpre = null;
            ctxtmarginpre = null;
            ctxtftexchange = null;
            ctxtDesignation = null;
            ctxtNoOfTimes = null;
            ctxtNoOfAcc = null;
            ctxtAmount = null;
            ctxtIncentive = null;
            ctxtNoOfSip = null;
            ctxtlumsumValue = null;
            ctxtRemark = null;
            #endregion Textbox

            #region CCristalGrid
            // Summaries and columns are cleared along with the rows before the grid references are
            // dropped.
            if (gcMutualFundSM != null)
            {
                gcMutualFundSM.DataContext = null;
                gcMutualFundSM.TotalSummary.Clear();
                gcMutualFundSM.GroupSummary.Clear();
                gcMutualFundSM.ItemsSource = null;
                gcMutualFundSM.Columns.Clear();
            }
            viewMutualFundSM = null;
            gcMutualFundSM = null;

           
            #endregion CCristalGrid

            #region Layoutitems

            // Emptying layout groups and items detaches their children before the fields are
            // nulled.
            lytItmExchange.Content = null;
            lytItmExchange.Label = null;
            lytItmExchange = null;
            lyEmpDet.Children.Clear();
            lyEmpDet.Header = null;
            lyEmpDet = null;
            lyExchDet.Children.Clear();
            lyExchDet.Header = null;
            lyExchDet = null;
            lgExchange.Children.Clear();
            lgExchange.Header = null;
            lgExchange = null;

            wndPrintOption.Title = null;
            lytRepSlctn.Content = null;
            lytRepSlctn.Label = null;
            lytRepSlctn = null;
            lytNosCopy.Content = null;
            lytNosCopy.Label = null;
            lytNosCopy = null;
            // These two controls have Dispose called on them before the reference is dropped; the
            // others are only emptied.
            if (cboSlctOtput != null)
                cboSlctOtput.Dispose();
            cboSlctOtput = null;
            if (spnNosCopy != null)
                spnNosCopy.Dispose();
            spnNosCopy = null;

            #endregion LayoutItems

            #region LDControls
            NavCrud = null;
            prgrBar = null;
            crud = null;
            myPager = null;
            #endregion LDControls

            #region LayoutControl
            // LayoutRoot is emptied last among the layout controls, after its DataContext is
            // released and the controls inside it have already been cleared.
            lyMain.Children.Clear();
            lyMain.Header = null;
            lyMain = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot.Header = null;
            LayoutRoot = null;
            #endregion Layoutcontrol

            #region ROOT CONTROLS
            // ----- ROOT CONTROLS
            this.DataContext = null;
            #endregion
            #endregion UIElemen
        }
        #endregion Dispose

    }
}
