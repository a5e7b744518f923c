using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Globalization;
using System.Windows.Documents.DocumentStructures;
using DevExpress.Xpf.Controls;
using AppControls;
using Microsoft.Win32;
using System.IO;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using FenraTo;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors;
using Model;

using FenraTo.DayToDayProxy;

namespace FenraTo.DayToDay.General_Deductions.Corporate_Benefits.Dividend_Allocation
{
    public partial class BeneficiaryDivAllocation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Chooses the screen variant: "brDividendAl1431" selects the pool-account flow throughout,
        /// and "brDividendAl1429" only changes the layout in the constructor.
        /// </summary>
        private string tcOptionName = string.Empty;
        /// <summary>
        /// Narration templates from master slot 0; SetNarration searches this list by CODE, so it
        /// must be loaded before any narration code is applied.
        /// </summary>
        private List<BeneDivNarration> _listNarration = null;
        private List<getSeriesmaster> _listSeries = null;
        /// <summary>
        /// DP rows from master slot 2, bound to grConDPAllocation; the user enters NTOTALAMOUNT per
        /// DP here, and rows with a total above zero are what the beneficiary refresh sends to the
        /// server.
        /// </summary>
        private List<BeneficiaryDivAllocationSC> _listBendp = null;
        private List<BeneficiaryDivAllocationSC> _listExch = null;
        private List<BeneficiaryDivAllocationSC> _listScrip = null;
        /// <summary>
        /// Element 0 is the single form record bound to mainlayout; refresh, save, export and both
        /// search windows all read or write _Mainlist[0], so the list must hold that record once
        /// master data has loaded. Several methods declare a local also named _Mainlist, which
        /// hides this field inside them; those methods reach the field through this._Mainlist.
        /// </summary>
        private List<BeneficiaryDivAllocationSC> _Mainlist = null;
        /// <summary>
        /// Client-level allocation rows returned by a refresh; Save reads only this list, so it is
        /// replaced on every refresh and emptied by ClearData.
        /// </summary>
        private List<BeneficiaryDivAllocationSC> _MainClientlist = null;
        /// <summary>
        /// Search window for the dividend debit account, restricted to Current Liabilities
        /// accounts; mSearchBoxtds below is the equivalent window for the TDS credit account.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        private LDSearchWindow mSearchBoxtds = new LDSearchWindow();
        private List<BeneficiaryDivAllocationSC> _listBooktype = null;

        /// <summary>
        /// Builds grid columns from pipe-delimited spec strings; GridColumnnGenerator replaces this
        /// field with a new instance inside a using block.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Each request creates a new client and stores it here; completion handlers detach
        /// themselves through this field, so they act on whichever client was stored most recently.
        /// </summary>
        private DayToDayServiceClient loData = null;
        /// <summary>
        /// Type and month of the selected JV series; btnRefresh_Click compares the JV date against
        /// them ("Monthly" checks the month, "Daily" checks tdSeriesdate).
        /// </summary>
        string tcSeriestype = string.Empty,tcSeriesmonth=string.Empty;
        private DateTime? tdSeriesdate;

        /// <summary>
        /// Server-side name of the uploaded scrip-import file, passed as the last argument of the
        /// allocation calls so the server can read the imported rows.
        /// </summary>
        string tcScripXmlfile = string.Empty;
        /// <summary>
        /// Rows parsed by ImportClick; after a pool allocation the server's returned scrip list
        /// replaces them.
        /// </summary>
        private List<ScripDataSC> _ImportScripcode = null;
        Uploader objUploader;
        /// <summary>
        /// Client used only to log the Excel export in the option history.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        #region
        /// <summary>
        /// InitializeComponent must run first because every following line touches named XAML
        /// controls; CheckRole at the end is what starts data loading, directly for the LDBO user
        /// and otherwise after the role reply.
        /// </summary>
        public BeneficiaryDivAllocation(string OptionName)
        {
            tcOptionName = OptionName;
            InitializeComponent();
            _CurrActionControl = btnBasic;
            ActionFunctions();

            // The brDividendAl1429 variant shows the third tab page, left-aligns the toolbar and
            // the two check options, fixes their widths at 130 and shortens the DP grid to 267.
            if (OptionName == "brDividendAl1429")
            {
                tbItmPage3.Visibility = Visibility.Visible;
                btnBasic.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                MarkDebit.Width = 130;
                SelectedSeries.Width = 130;
                MarkDebit.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                SelectedSeries.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                chkMarkDebit.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                chkSelectedSeries.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                grConDPAllocation.Height = 267;
            }
            else
                tbItmPage3.Visibility = Visibility.Collapsed;
            ShortCutBind();
            CheckRole();
            // Applied after CheckRole, so it holds whichever branch loading took.
            divCreditName.Margin = new Thickness(0, 30, 0, 0);
        }
        #region Action Controls
        /// <summary>
        /// Wires each toolbar button to its handler; every delegate returns true whatever the
        /// handler did, so the toolbar never sees a failure from these actions.
        /// </summary>
        private void ActionFunctions()
        {
            btnBasic.SaveFunc = new Func<bool>(() =>
            {
                btnSave_Click();
                return true;
            });
            btnBasic.RefreshFunc = new Func<bool>(() =>
            {
                btnRefresh_Click();
                return true;
            });
            btnBasic.ExportToExcelFunc = new Func<bool>(() =>
            {
                btnExcel_Click();
                return true;
            });
            btnBasic.InfoFunc = new Func<bool>(() =>
            {
                Info_Click();
                return true;
            });
            btnBasic.ClearDataFunc = new Func<bool>(() =>
            {
                Clear_Click();
                return true;
            });
            btnBasic.ImportFunc = new Func<bool>(() =>
            {
                ImportClick();
                return true;
            });
        }
        #endregion
        /// <summary>
        /// Fills the shortcut help grid; the Save row's fourth field uses the same option key,
        /// POOLDIVIDENDALLOCATION or DIVIDENDALLOCATION, that CheckRole sends to the role service.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> lds = new List<tbllds>();
            lds.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lds.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (tcOptionName.Equals("brDividendAl1431"))
            {
                lds.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "POOLDIVIDENDALLOCATION" });
            }
            else
            {
                lds.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DIVIDENDALLOCATION" });
            }
            ShortcutKeyInfo.FillGrid(lds, true);
        }
        /// <summary>
        /// Prepares the layout and search-window events before master data arrives; the +=
        /// subscriptions here mean each extra call would add another copy of the same handlers, and
        /// CheckRole calls it once on each path.
        /// </summary>
        private void pageLoad()
        {

            // Starts with an empty form record list; FillMaster replaces it again, and
            // loData_GetmasterCompleted adds the one record, so _Mainlist[0] does not exist until
            // that reply is handled.
            _Mainlist = new List<BeneficiaryDivAllocationSC>();


            // Pool layout: hides the DP allocation grid and the mark-debit and selected-series
            // options, turns the upto date into a Start Date and enables the End Date that the
            // pool refresh sends as the apply date.
            if (tcOptionName.Equals("brDividendAl1431"))
            {
                MarkDebit.Visibility = Visibility.Collapsed;
                grConDPAllocation.Visibility = Visibility.Collapsed;
                // Columns are addressed by position in grConClientAllocation, so reordering the
                // XAML columns changes which ones this hides (5 and 6) and shows (10).
                grConClientAllocation.Columns[5].Visible = false;
                grConClientAllocation.Columns[6].Visible = false;
                grConClientAllocation.Columns[5].ShowInColumnChooser = grConClientAllocation.Columns[6].ShowInColumnChooser = false;
                grConClientAllocation.Columns[10].Visible = true;
                SelectedSeries.Visibility = Visibility.Collapsed;
                grpOtherdetails.Orientation = Orientation.Horizontal;
                grpalloc.Width = 200;
                grValidupto.Header = "Start Date";
                grpDivAcdetails.Width = 555;
                grpOtherdetails.Width = 1110;
                Dateupto.Label = "Start Date";
                lblEndDate.Visibility = Visibility.Visible;
                dtEndDate.IsEnabled = true;



            }
            // _Mainlist is empty at this point, so if this raises chkAutoGenerate_Editvaluechanged
            // its Count check skips the record update and only the narration boxes are toggled.
            chkAutoGenerate.IsChecked = true;
            JVExch.Visibility = Visibility.Visible;
            lyJvnumber.Visibility = Visibility.Visible;
            // Closed and SearchDone are attached once here; RadioButtonChecked is attached each
            // time a window opens and removed again in its Closed handler.
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBoxtds.Closed += new EventHandler(mSearchBoxtds_Closed);
            mSearchBoxtds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBoxtds_SearchDone);
            // Arguments are refresh, excel, save in that order: only Refresh is available until a
            // refresh returns rows.
            EnableDisablebuttons(true, false, false);
        }
        #region TDSenablecontrols
        /// <summary>
        /// Copies the chosen TDS account into both the form record and the two text boxes; it
        /// depends on _Mainlist[0] existing, and any failure is only logged.
        /// </summary>
        private void mSearchBoxtds_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getSearchData loSearchBox = (getSearchData)mSearchBoxtds.GridControl.SelectedItem;
                    _Mainlist[0].CTDSCREDITAC = loSearchBox.CCLIENTCODE;
                    _Mainlist[0].CTDSCRACNAME = loSearchBox.CCLIENTNAME;
                    cTxtTdsCrAcc.Text = loSearchBox.CCLIENTCODE;
                    cTxtTDSCrAccName.Text = loSearchBox.CCLIENTNAME;
                    mSearchBoxtds.Hide();
                    completedWork = false;
                    loSearchBox = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,ex.StackTrace,System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Requests the TDS account list for the chosen initial; clearing lbClientCheck makes
        /// lodata_GetsearchtdsClientCompleted treat the reply as a list for the window, not as a
        /// validation.
        /// </summary>
        private void mSearchBoxtds_RadioButtonChecked(object sender, EventArgs e)
        {

            try
            {
                lbClientCheck = false;
                mSearchBoxtds.GridControl.ShowLoadingPanel = true;
                mSearchBoxtds.GridControl.ItemsSource = null;
                // Radio Button Content 
                string loradioselected = ((System.Windows.Controls.RadioButton)sender).Content.ToString();
                // The button caption becomes the name filter: "All" sends an empty string, "0-9"
                // is passed as written, and any other caption becomes a prefix pattern, e.g. "A"
                // becomes "A%".
                if (loradioselected.Equals("All"))
                {
                    loradioselected = string.Empty;
                }
                else if (!loradioselected.Equals("0-9"))
                {
                    loradioselected = loradioselected + '%';
                }
                loData = ServiceFactory.CreateDayToDayClient();
                loData.GetsearchtdsClientCompleted += new EventHandler<GetsearchtdsClientCompletedEventArgs>(lodata_GetsearchtdsClientCompleted);
                // The last two arguments are empty here, whereas cTxtTdsCrAcc_LostFocus passes its
                // TDS A/c condition in the fourth one.
                loData.GetsearchtdsClientAsync(CurrentCompany.Firmnumber, loradioselected, "", "");
            }
            catch (Exception ex)
            {
                mSearchBoxtds.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shared by two flows: with lbClientCheck false the reply fills the search window, and
        /// with it true the reply validates a code typed into cTxtTdsCrAcc. The local _Mainlist
        /// hides the form record field within this method.
        /// </summary>
        void lodata_GetsearchtdsClientCompleted(object sender, GetsearchtdsClientCompletedEventArgs e)
        {
            loData.GetsearchtdsClientCompleted -= new EventHandler<GetsearchtdsClientCompletedEventArgs>(lodata_GetsearchtdsClientCompleted);
            try
            {
                loData.GetsearchtdsClientCompleted -= new EventHandler<GetsearchtdsClientCompletedEventArgs>(lodata_GetsearchtdsClientCompleted);
                List<getSearchData> _Mainlist = new List<getSearchData>();
                mSearchBoxtds.GridControl.ShowLoadingPanel = false;
                if (!lbClientCheck)
                {
                    mSearchBoxtds.GridControl.ItemsSource = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getSearchData>>(e.Result, e.Error, out _Mainlist))
                    {
                        // An empty list shows a message and clears the window instead of binding
                        // an empty grid.
                        if (_Mainlist.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            mSearchBoxtds.ItemsSource = null; return;
                        }
                        else
                        {
                            mSearchBoxtds.ItemsSource = _Mainlist;
                        }
                    }
                }
                else
                {
                    // Validation mode resets the flag first so the next reply is treated as a list
                    // again; a match fills the account name, while no match or a failed call
                    // clears the typed code.
                    lbClientCheck = false;
                    string lcMessage = "Account selected does not belong to TDS ";
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getSearchData>>(e.Result, e.Error, out _Mainlist))
                    {
                        if (_Mainlist.Count > 0)
                        {
                            cTxtTDSCrAccName.Text = _Mainlist[0].CCLIENTNAME;
                        }
                        else
                        {
                            MessageHelper.Show(lcMessage, "Validation", cTxtDivDrAcc);
                            cTxtTdsCrAcc.Clear();
                        }
                    }
                    else
                    {
                        MessageHelper.Show(lcMessage, "Validation", cTxtDivDrAcc);
                        cTxtTdsCrAcc.Clear();
                    }
                    // cTxtTdsCrAcc was disabled by its LostFocus handler while the check ran; it
                    // is re-enabled here and in the catch block so the field cannot stay locked.
                    cTxtTdsCrAcc.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cTxtTdsCrAcc.IsEnabled = true;
            }

        }

        /// <summary>
        /// Removes RadioButtonChecked, which Searchtdsrecord adds on every open, so reopened
        /// windows do not send several requests per click; SearchDone is removed and added back,
        /// which leaves it subscribed.
        /// </summary>
        void mSearchBoxtds_Closed(object sender, EventArgs e)
        {
            mSearchBoxtds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBoxtds_SearchDone);
            mSearchBoxtds.RadioButtonChecked -= new EventHandler(mSearchBoxtds_RadioButtonChecked);
            mSearchBoxtds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBoxtds_SearchDone);
        }

        #endregion
        #region leScrip
        /// <summary>
        /// Each scrip selection refreshes the displayed scrip name from the master scrip list.
        /// </summary>
        private void leScrip_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            GetScripname();
        }
        #endregion

        #region cbNarrationCode
        /// <summary>
        /// Applies the chosen narration template only when a code is actually selected.
        /// </summary>
        private void cbNarrationCode_popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cbNarrationCode.EditValue != null)
                SetNarration(Convert.ToString(cbNarrationCode.EditValue));
        }

        #endregion

        #region cbJvSeries
        /// <summary>
        /// Picking a series copies its type, month and date for refresh validation and sets the JV
        /// number to LASTSERIESNO + 1, e.g. 120 gives 121. The server is then asked for the current
        /// last number, and loData_GetLastseriesnoCompleted overwrites JVNUMBER with its reply. If
        /// no series matches, the previous tcSeriestype is what gets sent.
        /// </summary>
        private void cbJvSeries_Popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {

            List<getSeriesmaster> _Mainlist = _listSeries.Where(p => p.SERIESCODE.Equals(cbJvSeries.EditValue)).ToList<getSeriesmaster>();
            if ((_Mainlist != null) && (_Mainlist.Count > 0))
            {
                tcSeriesmonth = _Mainlist[0].SERIESMONTH;
                tcSeriestype = _Mainlist[0].SERIESTYPE;
                tdSeriesdate = _Mainlist[0].SERIESDATE;
                this._Mainlist[0].JVNUMBER = Convert.ToInt64(_Mainlist[0].LASTSERIESNO) + 1;
                this._Mainlist[0].SERIESCODE = Convert.ToString(cbJvSeries.EditValue);
            }
            loData = ServiceFactory.CreateDayToDayClient();
            loData.GetLastseriesnoCompleted += new EventHandler<GetLastseriesnoCompletedEventArgs>(loData_GetLastseriesnoCompleted);
            loData.GetLastseriesnoAsync(Convert.ToString(cbJvSeries.EditValue), tcSeriestype);
        }
        #endregion
        /// <summary>
        /// Space opens the scrip lookup popup from the keyboard.
        /// </summary>
        private void leScrip_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                ((LookUpEdit)sender).ShowPopup();
        }
        /// <summary>
        /// The narration popup opens on Space only while the editor is editable.
        /// </summary>
        private void cbNarrationCode_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space && !((PopupBaseEdit)sender).IsReadOnly)
            {
                ((PopupBaseEdit)sender).ShowPopup();

            }
        }
        #region chkAutoGenerate
        /// <summary>
        /// Stores the auto-narration choice as 1 or 0 on the form record (skipped while the record
        /// is missing) and lets the four narration boxes and code be edited only when it is off;
        /// switching it off reloads the template text for the current code so manual editing starts
        /// from it.
        /// </summary>
        private void chkAutoGenerate_Editvaluechanged(object sender, EditValueChangedEventArgs e)
        {
            if (_Mainlist.Count > 0)
            {
                if (e.NewValue.Equals(false))
                {
                    _Mainlist[0].nAutogeneNarration = 0;
                }
                else
                {
                    _Mainlist[0].nAutogeneNarration = 1;
                }
            }

            cbNarrationCode.IsEnabled = cTxtNarr1.IsEnabled = cTxtNarr2.IsEnabled = cTxtNarr3.IsEnabled = cTxtNarr4.IsEnabled = e.NewValue.Equals(false) ? true : false;
            if (e.NewValue.Equals(false))
                SetNarration(Convert.ToString(cbNarrationCode.EditValue));
        }
        #endregion
        private void cTxtDivDrAcc_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            Searchrecord();
        }

        private void cTxtTdsCrAcc_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            Searchtdsrecord();
        }

        #region Client Code Check
        private void ctxtDivDrAcc_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
        }
        /// <summary>
        /// Validates a typed debit account when the editor commits on lost focus: setting
        /// lbClientCheck makes loData_GetsearchClientCompleted treat the reply as a check, and the
        /// field stays disabled until that reply. The condition restricts the match to Current
        /// Liabilities accounts with this exact code, doubling single quotes so a code such as O'B
        /// stays inside the quoted literal as O''B.
        /// </summary>
        private void ctxtDivDrAcc_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                if (!string.IsNullOrWhiteSpace(cTxtDivDrAcc.Text))
                {
                    lbClientCheck = true;
                    loData = ServiceFactory.CreateDayToDayClient();
                    string lcClientCheck = " and  trim(Ldfibs.Fibstype)='Current Liabilities' and ldfibs.oOwncode='" + cTxtDivDrAcc.Text.Replace("'", "''") + "' ";
                    cTxtDivDrAcc.IsEnabled = false;
                    loData.GetsearchClientCompleted += new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                    loData.GetsearchClientAsync(CurrentCompany.Firmnumber, "", "", lcClientCheck);
                }
        }
        /// <summary>
        /// Same check for the TDS credit account, restricted to accounts of type 'TDS A/c'; the
        /// reply goes to lodata_GetsearchtdsClientCompleted in validation mode.
        /// </summary>
        private void cTxtTdsCrAcc_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                if (!string.IsNullOrWhiteSpace(cTxtTdsCrAcc.Text))
                {
                    lbClientCheck = true;
                    loData = ServiceFactory.CreateDayToDayClient();
                    string lcClientCheck = " and  trim(Ldfibs.Fibstype)='TDS A/c' and ldfibs.oOwncode='" + cTxtTdsCrAcc.Text.Replace("'", "''") + "' ";
                    cTxtTdsCrAcc.IsEnabled = false;
                    loData.GetsearchtdsClientCompleted += new EventHandler<GetsearchtdsClientCompletedEventArgs>(lodata_GetsearchtdsClientCompleted);
                    loData.GetsearchtdsClientAsync(CurrentCompany.Firmnumber, "", "", lcClientCheck);
                }
        }
        #endregion

        #region txttdsrate_LostFocus
        private void txttdsrate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                if (!string.IsNullOrWhiteSpace(txttdsrate.Text))
                {
                    if (Convert.ToDouble(txttdsrate.Text) > 0)
                    {
                        tdsCredit.IsEnabled = true;
                        cTxtTdsCrAcc.IsEnabled = true;
                        cTxtTDSCrAccName.IsEnabled = true;
                    }
                    else
                    {
                        tdsCredit.IsEnabled = true;
                        cTxtTdsCrAcc.IsEnabled = true;
                        cTxtTDSCrAccName.IsEnabled = true;
                    }
                }
        }
        #endregion
        /// <summary>
        /// The focus move goes through the Dispatcher so it runs after the current lost-focus
        /// processing.
        /// </summary>
        private void SelectedSeries_Lostfocus(object sender, RoutedEventArgs e)
        {
            MyExtendedMethods.BeginInvoke(Dispatcher, () =>
            {
                cTxtDivDrAcc.Focus();
            });
        }
        /// <summary>
        /// Only Tab leaving the end date jumps to the debit account; other keys behave normally.
        /// </summary>
        private void dtEndDate_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                MyExtendedMethods.BeginInvoke(Dispatcher, () =>
                {
                    cTxtDivDrAcc.Focus();
                });
        }
        #region UserMethods
        /// <summary>
        /// The user "LDBO" skips the role service and loads the page directly; everyone else waits
        /// for loData_RoleCheckCompleted. The option key depends on the variant and is sent as all
        /// three role arguments.
        /// </summary>
        public void CheckRole()
        {
            string lcOptionName = string.Empty;
            if (CurrentUser.Userid != "LDBO")
            {
                loData = ServiceFactory.CreateDayToDayClient();
                lcOptionName = tcOptionName.Equals("brDividendAl1431") ? "POOLDIVIDENDALLOCATION" : "DIVIDENDALLOCATION";
                loData.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(loData_RoleCheckCompleted);
                loData.RoleCheckAsync(lcOptionName, lcOptionName, lcOptionName);
            }
            else
            {
                pageLoad();
                FillMaster();
            }
        }

        #region private void EnableDisableControl
        /// <summary>
        /// Looks up the selected code in the master scrip list; before master data loads, or when
        /// nothing matches, the displayed name is left as it was.
        /// </summary>
        private void GetScripname()
        {
            if (_listScrip != null)
            {
                List<BeneficiaryDivAllocationSC> _Mainlist = _listScrip.Where(p => p.CSCRIPCODE.Equals(leScrip.EditValue)).ToList<BeneficiaryDivAllocationSC>();
                if (_Mainlist.Count > 0)
                    ctxtScripname.Text = _Mainlist[0].CSCRIPNAME;
            }
        }

        /// <summary>
        /// Each flag maps to one toolbar button by name, so the argument order (refresh, excel,
        /// save) differs from the order of the calls.
        /// </summary>
        private void EnableDisablebuttons(bool lbRefresh, bool lbExcel, bool lbSave)
        {
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
            btnBasic.EnableButton(ButtonType.Save, lbSave);
            btnBasic.EnableButton(ButtonType.Export, lbExcel);
        }

        /// <summary>
        /// Locks or unlocks the selection criteria as a group; End Date is only touched in the pool
        /// variant. When unlocking with auto-narration on, the four narration boxes stay locked so
        /// generated text cannot be edited.
        /// </summary>
        private void EnableDisableControl(bool lbEnable)
        {
            leScrip.IsEnabled = dtUpToDate.IsEnabled = dtJVdate.IsEnabled = cTxtDivDrAcc.IsEnabled = nTxtRatePerShare.IsEnabled = nTxtJVNumber.IsEnabled = cTxtNarr4.IsEnabled = cTxtNarr3.IsEnabled = cTxtNarr2.IsEnabled = cTxtNarr1.IsEnabled = cbNarrationCode.IsEnabled = cbJvSeries.IsEnabled = lbEnable;
            if (tcOptionName.Equals("brDividendAl1431"))
            {
                dtEndDate.IsEnabled = lbEnable;
            }
            if ((this.chkAutoGenerate.IsChecked == true) && lbEnable.Equals(true))
            {
                cTxtNarr1.IsEnabled = cTxtNarr2.IsEnabled = cTxtNarr3.IsEnabled = cTxtNarr4.IsEnabled = false;
            }
        }
        #endregion
        #region private void SearchColumnGenerator() 

        /// <summary>
        /// Copies the four narration lines of the template whose CODE matches into the form record,
        /// creating a record that holds only those lines if none exists yet; an unknown code
        /// changes nothing. It requires _listNarration to be loaded.
        /// </summary>
        private void SetNarration(string lcNarratcode)
        {
            
            List<BeneDivNarration> _Mainlist = _listNarration.Where(p => p.CODE.Equals(lcNarratcode)).ToList<BeneDivNarration>();
            if (_Mainlist.Count > 0)
            {
                if (this._Mainlist.Count == 0)
                {
                    this._Mainlist.Add(new BeneficiaryDivAllocationSC { NARRATION1 = _Mainlist[0].NARRATION1, NARRATION2 = _Mainlist[0].NARRATION2, NARRATION3 = _Mainlist[0].NARRATION3, NARRATION4 = _Mainlist[0].NARRATION4 });
                }
                else
                {
                    this._Mainlist[0].NARRATION1 = _Mainlist[0].NARRATION1;
                    this._Mainlist[0].NARRATION2 = _Mainlist[0].NARRATION2;
                    this._Mainlist[0].NARRATION3 = _Mainlist[0].NARRATION3;
                    this._Mainlist[0].NARRATION4 = _Mainlist[0].NARRATION4;
                }
            }
            _Mainlist = null;
        }
        #endregion

        #region ToolbarMethods

        /// <summary>
        /// Clearing only happens after the user answers Yes.
        /// </summary>
        private void Clear_Click()
        {
            ErrorWindow.Result loMsgRes = MessageHelper.Show("Do you want to Clear the Form ? ", "Clear", MsgBoxBtnType.YesNo);
            if (loMsgRes == ErrorWindow.Result.Yes)
            {
                ClearData();
            }
        }
        /// <summary>
        /// Raising ShowShortcutKeyInfo on the base control displays the shortcut grid filled by
        /// ShortCutBind.
        /// </summary>
        bool Info_Click()
        {
            base.ShowShortcutKeyInfo = true;
            return true;
        }
        #region btnExcel_Click()
        /// <summary>
        /// Logs the click in the option history under 1431 (pool) or 1429, then exports
        /// grConClientAllocation with a header built from the form record. Afterwards, and also
        /// after an error, criteria stay locked while Excel and Save stay available, which is the
        /// same state a successful refresh leaves.
        /// </summary>
        private void btnExcel_Click()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (tcOptionName.Equals("brDividendAl1431"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CORPORATE BENEFITS - DIVIDEND ALLOCATION - Pool Account - Excel Click", 1431);
                else
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CORPORATE BENEFITS - DIVIDEND ALLOCATION - Beneficiary Account - Excel Click", 1429);
                EnableDisableControl(true);
                base.IsLoading = true;
                EnableDisablebuttons(false, false, false);
                string lcHeaderText = string.Empty;
                if (tcOptionName.Equals("brDividendAl1431"))
                    lcHeaderText = string.Format("Dividend Allocation for Pool A/c for the Financial Year :{0}|", CurrentCompany.FinancialYear);
                else
                    lcHeaderText = string.Format("Beneficiary Dividend Allocation for the Financial Year : {0}| ", CurrentCompany.FinancialYear);

                // Header lines are joined with "|", e.g. the title line for the financial year,
                // then scrip code and name, then the upto date as dd/MM/yyyy and the rate per
                // share.
                lcHeaderText = lcHeaderText + string.Format("Scrip Code : {0}      Scrip Name : {1}|", _Mainlist[0].CSCRIPCODE, _Mainlist[0].CSCRIPNAME);
                lcHeaderText = lcHeaderText + string.Format("For Transaction Date Upto to : {0}      Rate per Share : {1} |", _Mainlist[0].tdValiduptodt.ToString("dd/MM/yyyy"), _Mainlist[0].NRATEPERSHARE);
                // The variant also picks the export name, DivAllocatforPool for the pool and
                // BendivAllocat otherwise.
                string lcRetString = TalteTra.ExportToExcel.ExportDataGrid(grConClientAllocation, tcOptionName.Equals("brDividendAl1431") ? "DivAllocatforPool" : "BendivAllocat", tcOptionName.Equals("brDividendAl1431") ? "DivAllocatforPool" : "BendivAllocat", lcHeaderText, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcRetString))
                {
                    MessageHelper.Show(lcRetString, "Export Done", "");
                }
                base.IsLoading = false;
                EnableDisableControl(false);
                EnableDisablebuttons(false, true, true);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;

                EnableDisableControl(false);
                EnableDisablebuttons(false, true, true);
            }
        }
        #endregion
        #region btnRefresh_Click()
        /// <summary>
        /// Runs every check before any service call, stopping at the first failure with a message;
        /// a failing date is also cleared. Order: JV number, upto date against today and the
        /// financial year, rate per share, debit account, JV date against today and the financial
        /// year, series rules and, for the pool, start before end. Only then is the lock state
        /// requested.
        /// </summary>
        private void btnRefresh_Click()
        {
            try
            {
                if (grConError.ItemsSource != null)
                    grConError.ItemsSource = null;
                // Switches to the first tab and drops old export errors before validation begins.
                tbCntlMain.SelectedItem = tbItmPage;

                string lcMessage = string.Empty;

                if (Convert.ToDouble(nTxtJVNumber.Text) <= 0)
                {
                    MessageHelper.Show("JV Number cannot be 0", "Validation", nTxtJVNumber); return;
                }

                // DateTime.Compare returns a positive value when its first argument is later, so
                // each check below fails when the left-hand date is the later one.
                int result = DateTime.Compare(dtUpToDate.DateTime, DateTime.Now);
                if (result > 0)
                {
                    MessageHelper.Show("Upto date cannot be greater than Current Date", "Upto Date problem", dtUpToDate);
                    dtUpToDate.Clear(); return;
                }
                result = DateTime.Compare(dtUpToDate.DateTime, Convert.ToDateTime(CurrentCompany.FinEnddate));
                if (result > 0)
                {
                    MessageHelper.Show("Upto date cannot be greater than Financial End Date", "Upto Date problem", dtUpToDate);
                    dtUpToDate.Clear(); return;
                }
                result = DateTime.Compare(Convert.ToDateTime(CurrentCompany.FinStartdate), dtUpToDate.DateTime);
                if (result > 0)
                {
                    MessageHelper.Show("Upto date cannot be less than Financial Start Date", "Upto Date problem", dtUpToDate);
                    dtUpToDate.Clear(); return;
                }
                // With an imported scrip file the rate check is skipped, since imported rows carry
                // their own NSTARTRATIO.
                if (!lbScripimport)
                {
                    if (string.IsNullOrWhiteSpace(nTxtRatePerShare.Text))
                    {
                        MessageHelper.Show("Rate per Share cannot be empty", "Validation", nTxtRatePerShare);
                        return;
                    }
                    else if (Convert.ToDouble(nTxtRatePerShare.Text) <= 0)
                    {
                        MessageHelper.Show("Rate per Share must be greater than 0", "Validation", nTxtRatePerShare);
                        return;
                    }
                }
                if (string.IsNullOrWhiteSpace(this.cTxtDivDrAcc.Text))
                {
                    MessageHelper.Show("Debit Account cannot be empty", "Validation", cTxtDivDrAcc); return;
                }
               

                result = DateTime.Compare(dtJVdate.DateTime, DateTime.Now);
                if (result > 0)
                {
                    MessageHelper.Show("JV date cannot be greater than Current Date", "JV Date problem", dtJVdate);
                    dtJVdate.Clear(); return;
                }
                result = DateTime.Compare(dtJVdate.DateTime, Convert.ToDateTime(CurrentCompany.FinEnddate));
                if (result > 0)
                {
                    MessageHelper.Show("JV date cannot be greater than Financial End Date", "JV Date problem", dtJVdate);
                    dtJVdate.Clear(); return;
                }
                result = DateTime.Compare(Convert.ToDateTime(CurrentCompany.FinStartdate), dtJVdate.DateTime);
                if (result > 0)
                {
                    MessageHelper.Show("JV date cannot be less than Financial Start Date", "JV Date problem", dtJVdate);
                    dtJVdate.Clear(); return;
                }

                // A "Monthly" series needs the JV month to equal SERIESMONTH, e.g. a JV dated in
                // March passes only with month 3; a "Daily" series needs the JV DateTime to equal
                // tdSeriesdate exactly, so a null series date also fails. Other series types are
                // not checked.
                switch(tcSeriestype)
                {
                    case "Monthly":
                        if (!(Convert.ToInt16(dtJVdate.DateTime.Month) == Convert.ToInt16(tcSeriesmonth)))
                            lcMessage = "Series not available for the month selected";
                        break;
                    case "Daily":
                        if (dtJVdate.DateTime != tdSeriesdate) 
                            lcMessage = "Series not available for the Series date selected";
                        break;
                }

                if (!string.IsNullOrWhiteSpace(lcMessage))
                {
                    MessageHelper.Show(lcMessage, "Series Selection Problem", dtJVdate);
                    return;
                }

                if (tcOptionName.Equals("brDividendAl1431"))
                {
                    // TimeSpan.Days counts whole days only, so a start of the 10th against an end
                    // of the 9th gives 1 and is rejected, while equal days pass.
                    if ((dtUpToDate.DateTime - dtEndDate.DateTime).Days > 0)
                    {
                        MessageHelper.Show("From date cannot be greater than End date", "Transaction Date problem", dtUpToDate);
                        return;
                    }
                }
                loData = ServiceFactory.CreateDayToDayClient();
                // The JV date is re-read from the display text as dd/MM/yyyy in en-GB after
                // Helper.year4Dig, and the lock reply is handled in loData_getLockstateCompleted.
                DateTime ldJvdate = DateTime.ParseExact(Helper.year4Dig(dtJVdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                loData.getLockstateCompleted += new EventHandler<getLockstateCompletedEventArgs>(loData_getLockstateCompleted);
                loData.getLockstateAsync(ldJvdate);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                EnableDisableControl(false);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Switches refresh and save to the imported-file path; ImportClick sets it to true and
        /// nothing here sets it back, so later refreshes and saves keep using the import.
        /// </summary>
        private bool lbScripimport = false;
        /// <summary>
        /// Reads one or more chosen files; in each, the first line is skipped and a row is kept
        /// only when it has exactly 11 comma-separated fields and field 4 contains "Rs. -". The
        /// ratio is the text six characters after that marker, e.g. "Rs. - 2.50" gives 2.50. The
        /// upto date is field 5, or field 6 minus one day when field 5 is "-", e.g. 15/07 gives
        /// 14/07. A row that fails to convert throws and ends the whole import in the catch block
        /// without the completion message.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                OpenFileDialog fd = new OpenFileDialog();
                fd.Filter = "(*.*)|*.*";
                fd.Multiselect = true;
                if (fd.ShowDialog() == true)
                {
                    lbScripimport = true;
                    IsLoading = true;
                    // Rows accumulate across all selected files into this one list.
                    _ImportScripcode = new List<ScripDataSC>();
                    Stream[] ab = fd.OpenFiles();
                    for (int lnImport = 0; lnImport < ab.Length; lnImport++)
                    {
                        Stream stream = ab[lnImport];
                        StreamReader streamReader = new StreamReader(stream);
                        // On Windows Environment.NewLine is CR LF, so splitting on each character
                        // with RemoveEmptyEntries accepts both CRLF and LF line ends and drops
                        // blank lines.
                        string[] lines = streamReader.ReadToEnd().Split(Environment.NewLine.ToArray<char>(), StringSplitOptions.RemoveEmptyEntries).ToArray<string>();
                        streamReader.Close();

                        for (int i = 1; i < lines.Count(); ++i)
                        {
                            string[] lineFields = lines[i].Split(new char[] { ',' }).ToArray<string>();
                            // A field holding a comma would raise the count above 11, so such a
                            // row is skipped rather than misread.
                            if (lineFields.Count() > 0 && lineFields.Count() == 11)
                            {
                                if (lineFields[4].IndexOf("Rs. -") >= 0)
                                {

                                    int startIndextmp = lineFields[4].IndexOf("Rs. -");
                                    _ImportScripcode.Add(new ScripDataSC
                                    {
                                        CALLOC = Convert.ToString(lineFields[0]),
                                        CSYMBOL = Convert.ToString(lineFields[1]),
                                        CSCRIPNAME = Convert.ToString(lineFields[2]),
                                        tdStartdt = Convert.ToDateTime(lineFields[3]),
                                        tdValiduptodt = Convert.ToString(lineFields[5]) == "-" ? Convert.ToDateTime(lineFields[6]).AddDays(-1) : Convert.ToDateTime(lineFields[5]),
                                        NSTARTRATIO = Convert.ToDouble(Convert.ToString(lineFields[4]).Substring(startIndextmp + 6))
                                    });
                                }

                            }
                        }
                        // Runs inside the per-file loop, so the scrip grid columns are rebuilt and
                        // tab index 2 selected after each file once any rows exist.
                        if (_ImportScripcode.Count > 0)
                        {
                            GridColumnnGenerator();
                            tbCntlMain.SelectedIndex = 2;
                        }
                    }
                    IsLoading = false;
                    if (_ImportScripcode.Count() > 0)
                    {
                        grConScrip.ItemsSource = _ImportScripcode;
                    }
                    // The completion message appears even when no row matched.
                    MessageHelper.Show("Scrip File import completed", "Import");
                }


            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


        #region btnSave_Click
        /// <summary>
        /// Exports the current allocation as a JV after a Yes answer, and only when the client grid
        /// holds data. Client rows with a non-zero NAMOUNTALLOCATE, sorted by CBRCODE then
        /// NQUANTITYSTATUS, and (outside the pool) POA rows with non-zero NHOLDINGQTY are
        /// compressed, serialised and uploaded. The upload-completed callback then calls
        /// ExportJVfordivallocation with the form record's values.
        /// </summary>
        private void btnSave_Click()
        {
            try
            {
           
                // The same GUID name is given to the uploader and to the export call, which is how
                // the server call refers to this upload.
                string lcXmlFileName = Guid.NewGuid().ToString() + ".txt";

               
                ErrorWindow.Result loMsgRes = MessageHelper.Show("Do you want to Export the JV? ", "Save", MsgBoxBtnType.YesNo);
                if (loMsgRes == ErrorWindow.Result.Yes)
                {
                    if (grConClientAllocation.ItemsSource != null)
                    {
                        Uploader loUploader;
                        DateTime ltUptoDate, ltJvdate;
                        IsLoading = true;
                        EnableDisableControl(false);
                        List<ListContainer> _MainlistTosave = new List<ListContainer>();
                        loData = ServiceFactory.CreateDayToDayClient();
                        ltUptoDate = DateTime.ParseExact(Helper.year4Dig(dtUpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        ltJvdate = DateTime.ParseExact(Helper.year4Dig(dtJVdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // Equals(0.00) is an exact comparison, so only rows allocated exactly zero
                        // are left out.
                        var result = _MainClientlist.Where(p => !p.NAMOUNTALLOCATE.Equals(0.00)).OrderBy(p => p.CBRCODE).ThenBy(p=>p.NQUANTITYSTATUS).ToList<BeneficiaryDivAllocationSC>();
                        List<BeneficiaryDivAllocationSC> resultPOA = new List<BeneficiaryDivAllocationSC>();
                        if (!tcOptionName.Equals("brDividendAl1431"))
                        {
                            List<BeneficiaryDivAllocationSC> lotmpClientList = new List<BeneficiaryDivAllocationSC>();
                            // The as cast yields null when the POA grid is not bound to a List of
                            // BeneficiaryDivAllocationSC, and then resultPOA stays empty.
                            lotmpClientList = grConPOAClientAllocation.ItemsSource as List<BeneficiaryDivAllocationSC>;
                            if (lotmpClientList!=null)
                            {
                                if (lotmpClientList.Count > 0)
                                {
                                    resultPOA = lotmpClientList.Where(p=>!p.NHOLDINGQTY.Equals(0)).ToList<BeneficiaryDivAllocationSC>();
                                }
                            }
                        }
                        // Slot 0 holds the client rows and slot 1 the POA rows, the same two-slot
                        // layout that loData_GetDivallocationDetCompleted reads back; the list is
                        // compressed again as a whole before upload.
                        _MainlistTosave.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(result) });
                        _MainlistTosave.Add(new ListContainer {ListItem = DeCompressor.ExecuteCompressInByte(resultPOA)});
                        byte[] _MainlistToByte = ServerSerialization.Client.Serialize(_MainlistTosave);
                        byte[] uploadedFile = DeCompressor.GetCompressedByteArray(_MainlistToByte);

                        loUploader = new Uploader(lcXmlFileName, uploadedFile);
                        loUploader.UploadError += (src, e1) =>
                        {
                            MessageHelper.Show(e1.Message);
                        };
                        loUploader.StartUpload();
                        loUploader.FileUploadCompleted += (src, e2) =>
                        {
                            bool lbFlag = false;
                            // The flag passed to the export is false for the pool variant and true
                            // for the beneficiary variant.
                            if (tcOptionName.Equals("brDividendAl1431"))
                                lbFlag = false;
                            else
                                lbFlag = true;
                            loData.ExportJVfordivallocationCompleted += new EventHandler<ExportJVfordivallocationCompletedEventArgs>(loData_ExportJVfordivallocationCompleted);
                            loData.ExportJVfordivallocationAsync(lcXmlFileName, _Mainlist[0].CSCRIPCODE, _Mainlist[0].CSCRIPNAME, Convert.ToString(_Mainlist[0].JVNUMBER), _Mainlist[0].nSelectedseries, _Mainlist[0].CDIVDEBITAC, _Mainlist[0].CEXCHCODE, _Mainlist[0].NARRATION1, _Mainlist[0].NARRATION2, _Mainlist[0].NARRATION3, _Mainlist[0].NARRATION4, _Mainlist[0].SERIESCODE, "JV", ltUptoDate, ltJvdate, _Mainlist[0].nMarkdebitqty, _Mainlist[0].NRATEPERSHARE, lbFlag, lbScripimport, _Mainlist[0].CTDSCREDITAC, Convert.ToDouble(txttdsrate.Text));
                        };

                        result = null;

                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Event Handler

        /// <summary>
        /// Resets the cached lists and requests all master data in one call; the reply arrives in
        /// loData_GetmasterCompleted as six containers.
        /// </summary>
        private void FillMaster()
        {
            IsLoading = true;
            _listNarration = new List<BeneDivNarration>();
            _listSeries = new List<getSeriesmaster>();
            _listBendp = new List<BeneficiaryDivAllocationSC>();
            _listExch = new List<BeneficiaryDivAllocationSC>();
            _Mainlist = new List<BeneficiaryDivAllocationSC>();
            _listBooktype = new List<BeneficiaryDivAllocationSC>();
            loData = ServiceFactory.CreateDayToDayClient();
            loData.GetmasterCompleted += new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
            loData.GetmasterAsync("", "");
        }

        /// <summary>
        /// Column setup runs before the window opens, and the RadioButtonChecked handler added here
        /// is removed by mSearchBox_Closed.
        /// </summary>
        private void Searchrecord()
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            SearchColumnGenerator();
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }
        /// <summary>
        /// Same opening sequence for the TDS account window, with its handler removed in
        /// mSearchBoxtds_Closed.
        /// </summary>
        private void Searchtdsrecord()
        {
            mSearchBoxtds.ItemsSource = null;
            mSearchBoxtds.Title = "Account Search";
            SearchtdsColumnGenerator();
            mSearchBoxtds.RadioButtonChecked += new EventHandler(mSearchBoxtds_RadioButtonChecked);
            mSearchBoxtds.ShowDialog();
        }
        /// <summary>
        /// Removes the per-open RadioButtonChecked handler so repeated openings do not stack
        /// requests; SearchDone is removed and re-added, which leaves it subscribed.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        #region Grid Column Generator

        /// <summary>
        /// Builds the scrip-import grid columns; position i in each pipe-delimited string describes
        /// column i, e.g. the third column is captioned "Start Ratio", bound to NSTARTRATIO, 110
        /// wide and of type N2.
        /// </summary>
        private void GridColumnnGenerator()
        {
            try
            {
                string lcCaption = "Symbol|Scrip Name|Start Ratio |Upto Date|Remarks";
                string lcFieldName = "CSYMBOL|CSCRIPNAME|NSTARTRATIO|tdValiduptodt|CREMARKS";
                string lcAllowEdit = "Y|Y|Y|Y|Y";
                string lcColWidth = "150|200|110|100|300";
                string lcColType = "C|C|N2|D|C";
                string lcAllowSummary = "N|N|N|N|N|N";

                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(lcCaption, lcFieldName, lcAllowEdit, lcColWidth, lcColType, lcAllowSummary, grConScrip, "", false);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Clears existing columns first so each opening of the account window does not add a
        /// second set; the four columns show code, name, terminal and branch.
        /// </summary>
        private void SearchColumnGenerator()
        {
            try
            {
                this.mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                string lcCaption = "Account Code|Account Name|Terminal Code|Branch Code";
                string lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALID|CCOMMONBRANCHCODE";
                string lcAllowEdit = "Y|Y|Y|Y";
                string lcColWidth = "100|250|120|100";
                string lcColType = "C|C|C|C";
                string lcAllowSummary = "N|N|N";

                grdColumnGenerate.Generate(lcCaption, lcFieldName, lcAllowEdit, lcColWidth, lcColType, lcAllowSummary, mSearchBox.GridControl, "", false);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void SearchtdsColumnGenerator()
        {
            try
            {
                this.mSearchBoxtds.Columns.Clear();
                mSearchBoxtds.Title = "Account Search";
                string lcCaption = "Account Code|Account Name|Terminal Code|Branch Code";
                string lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALID|CCOMMONBRANCHCODE";
                string lcAllowEdit = "Y|Y|Y|Y";
                string lcColWidth = "100|250|120|100";
                string lcColType = "C|C|C|C";
                string lcAllowSummary = "N|N|N";

                grdColumnGenerate.Generate(lcCaption, lcFieldName, lcAllowEdit, lcColWidth, lcColType, lcAllowSummary, mSearchBoxtds.GridControl, "", false);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        /// <summary>
        /// Resets the form after a Clear: it empties the client list and text boxes, zeroes each DP
        /// total and allocation, and clears the other grids. The DP grid is set to null and then to
        /// the same list so the changed values appear. It expects _listBendp to have been loaded by
        /// the master call.
        /// </summary>
        private void ClearData()
        {

            _MainClientlist = new List<BeneficiaryDivAllocationSC>();
            this.cTxtDivDrAcc.Text = this.nTxtRatePerShare.Text = this.cTxtDivDrAccName.Text = cTxtNarr1.Text = cTxtNarr2.Text = cTxtNarr3.Text = this.cTxtNarr4.Text = string.Empty;
            this.grConClientAllocation.ItemsSource = null;
            foreach (BeneficiaryDivAllocationSC lobene in _listBendp)
            {
                lobene.NTOTALAMOUNT = 0; lobene.NAMOUNTALLOCATE = 0;
            }
            this.grConDPAllocation.ItemsSource = null;
            this.grConDPAllocation.ItemsSource = _listBendp;
            this.grConError.ItemsSource = null;
            this.grConScrip.ItemsSource = null;
            this.grConPOAClientAllocation.ItemsSource = null;
            EnableDisablebuttons(true, false, false);
            EnableDisableControl(true);
            MyExtendedMethods.BeginInvoke(Dispatcher, () =>
            {
                leScrip.Focus();
            });
        }
        #region loData_getseriesnoCompleted
        /// <summary>
        /// Replaces the form record's JV number with the value the server returns for the selected
        /// series; an empty reply leaves the current number in place.
        /// </summary>
        void loData_GetLastseriesnoCompleted(object sender, GetLastseriesnoCompletedEventArgs e)
        {
            loData.GetLastseriesnoCompleted -= new EventHandler<GetLastseriesnoCompletedEventArgs>(loData_GetLastseriesnoCompleted);
            try
            {
                List<BeneficiaryDivAllocationSC> _Mainlist = new List<BeneficiaryDivAllocationSC>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(e.Result, e.Error, out _Mainlist))
                {
                    if (_Mainlist.Count > 0)
                    {
                        this._Mainlist[0].JVNUMBER = Convert.ToInt64(_Mainlist[0].JVNUMBER);
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cTxtDivDrAcc.IsEnabled = true;
            }
        }
        #endregion
        #region loData_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        /// <summary>
        /// pageLoad runs whatever the reply, then a first result of "FALSE" (any case) locks all
        /// controls and buttons. Any other first value enables the form and loads master data. An
        /// error, null or empty reply leaves the page laid out but without master data.
        /// </summary>
        void loData_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            try
            {
                pageLoad();
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        if (e.Result[0].ToString().ToUpperInvariant().Equals("FALSE"))
                        {
                            EnableDisableControl(false);
                            EnableDisablebuttons(false, false, false);
                            MessageHelper.Show("User has not rights to access this option");
                        }
                        else
                        {
                            EnableDisableControl(true);
                            EnableDisablebuttons(true, false, false);
                            FillMaster();
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region loData_GetsearchClientCompleted
        /// <summary>
        /// Two modes decided by lbClientCheck: false fills the debit account search window; true
        /// validates the code typed into cTxtDivDrAcc, filling the name on a match and clearing the
        /// code otherwise. The local _Mainlist hides the form record field here.
        /// </summary>
        void loData_GetsearchClientCompleted(object sender, GetsearchClientCompletedEventArgs e)
        {
            loData.GetsearchClientCompleted -= new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
            try
            {
                loData.GetsearchClientCompleted -= new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                List<getSearchData> _Mainlist = new List<getSearchData>();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                if (!lbClientCheck)
                {
                    mSearchBox.GridControl.ItemsSource = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getSearchData>>(e.Result, e.Error, out _Mainlist))
                    {
                        if (_Mainlist.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            mSearchBox.ItemsSource = null; return;
                        }
                        else
                        {
                            mSearchBox.ItemsSource = _Mainlist;
                        }
                    }
                }
                else
                {
                    lbClientCheck = false;
                    string lcMessage = "Account selected does not belong to liability ";
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getSearchData>>(e.Result, e.Error, out _Mainlist))
                    {
                        if (_Mainlist.Count > 0)
                        {
                            cTxtDivDrAccName.Text = _Mainlist[0].CCLIENTNAME;
                        }
                        else
                        {
                            MessageHelper.Show(lcMessage, "Validation", cTxtDivDrAcc);
                            cTxtDivDrAcc.Clear();
                        }
                    }
                    else
                    {
                        MessageHelper.Show(lcMessage, "Validation", cTxtDivDrAcc);
                        cTxtDivDrAcc.Clear();
                    }
                    // The debit account box was disabled by ctxtDivDrAcc_LostFocus; it is
                    // re-enabled on every validation outcome and in the catch block.
                    cTxtDivDrAcc.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cTxtDivDrAcc.IsEnabled = true;
            }

        }
        #endregion

        /// <summary>
        /// A lock value of 0 stops the refresh with a message. Otherwise it branches four ways: a
        /// beneficiary refresh without import sends the DP rows that have a total; a beneficiary
        /// refresh with import, or a pool refresh with import, first uploads the scrip file and
        /// continues in objUploader_FileUploadCompleted; a pool refresh without import calls
        /// getDivPoolAlloc directly with start and end dates.
        /// </summary>
        void loData_getLockstateCompleted(object sender, getLockstateCompletedEventArgs e)
        {
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result.Equals(0))
                {
                    MessageHelper.Show("Journal date " + dtJVdate.DisplayText + " has been locked by User", "Journal date Problem", dtJVdate); return;
                }
                List<BeneficiaryDivAllocationSC> lonewlist;

                if (!tcOptionName.Equals("brDividendAl1431"))
                {
                    if (lbScripimport == false)
                    {
                    // Repeats the rate check so this path cannot proceed with a zero rate, and
                    // requires at least one DP row with NTOTALAMOUNT above zero.
                    if (Convert.ToDouble(nTxtRatePerShare.Text) <= 0)
                    {
                        MessageHelper.Show("Rates per Share cannot be Empty if Dividend Allocation is by Amount", "Refresh");
                        return;
                    }
                    lonewlist = _listBendp.Where(p => p.NTOTALAMOUNT > 0).ToList<BeneficiaryDivAllocationSC>();
                    if (lonewlist.Count == 0)
                    {
                        MessageHelper.Show("Dividend Amount is not allocated for any DP", "Refresh");
                        return;
                    }


                    lonewlist = new List<BeneficiaryDivAllocationSC>();
                    if (grConDPAllocation.ItemsSource != null)
                    {
                        IsLoading = true;
                        EnableDisableControl(false);
                        // The narration code combo is left usable while the other criteria are
                        // locked during the request.
                        cbNarrationCode.IsEnabled = true;
                        DateTime ltUptoDate = DateTime.ParseExact(Helper.year4Dig(dtUpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        lonewlist = _listBendp.Where(p => p.NTOTALAMOUNT > 0).ToList<BeneficiaryDivAllocationSC>();
                        loData.GetDivallocationDetCompleted += new EventHandler<GetDivallocationDetCompletedEventArgs>(loData_GetDivallocationDetCompleted);

                        // Mark Debit is sent as 1 or 0 and the file name is empty because the DP
                        // rows are passed directly.
                        loData.GetDivallocationDetAsync(lonewlist, Convert.ToString(_Mainlist[0].CSCRIPCODE), ltUptoDate, Convert.ToDouble(_Mainlist[0].NRATEPERSHARE), chkMarkDebit.IsChecked == true ? 1 : 0, false, "");
                    }
                }
                else
                    {
                        if (_ImportScripcode.Count() > 0)
                        {
                            IsLoading = true;
                            EnableDisableControl(false);
                            // The imported rows are serialised and compressed without the
                            // ListContainer wrapper that Save uses; the file name is kept in
                            // tcScripXmlfile so the upload callback can pass it on.
                            tcScripXmlfile = "Scripfile" + bllBase.getFileName() + ".zip";
                            byte[] _MainlistToByte = ServerSerialization.Client.Serialize(_ImportScripcode);
                            byte[] uploadedFile = DeCompressor.GetCompressedByteArray(_MainlistToByte);

                            objUploader = new Uploader(tcScripXmlfile, uploadedFile);

                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();



                        }
                    }
                }
                else
                {
                    if (lbScripimport == true)
                    {
                        if (_ImportScripcode.Count() > 0)
                        {
                            IsLoading = true;
                            EnableDisableControl(false);
                            tcScripXmlfile = "Scripfile" + bllBase.getFileName() + ".zip";
                            byte[] _MainlistToByte = ServerSerialization.Client.Serialize(_ImportScripcode);
                            byte[] uploadedFile = DeCompressor.GetCompressedByteArray(_MainlistToByte);

                            objUploader = new Uploader(tcScripXmlfile, uploadedFile);

                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();



                        }
                    }
                    else
                    {
                        IsLoading = true;
                        EnableDisableControl(false);
                        DateTime ltUptoDate = DateTime.ParseExact(Helper.year4Dig(dtUpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        DateTime ltDateApply = DateTime.ParseExact(Helper.year4Dig(dtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        loData.getDivPoolAllocCompleted += new EventHandler<getDivPoolAllocCompletedEventArgs>(loData_getDivPoolAllocCompleted);
                        loData.getDivPoolAllocAsync(Convert.ToString(_Mainlist[0].CSCRIPCODE), ltUptoDate, Convert.ToDouble(_Mainlist[0].NRATEPERSHARE), ltDateApply, "");
                    }

                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisablebuttons(false, false, true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Upload failures are only reported to the user.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        #region loData_GetDivallocationDetCompleted
        /// <summary>
        /// Continues a refresh once the scrip file is stored, proceeding only when the item state
        /// reads "Uploaded". The pool variant passes the file to getDivPoolAlloc. The beneficiary
        /// variant passes an empty DP list with the file name, so the imported rows take the place
        /// of the DP totals.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                loData = ServiceFactory.CreateDayToDayClient();
                if (e.ItemInfo.State.ToString().Equals("Uploaded"))
                {
                    IsLoading = true;
                    EnableDisableControl(false);
                    DateTime ltUptoDate = DateTime.ParseExact(Helper.year4Dig(dtUpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (tcOptionName.Equals("brDividendAl1431"))
                    {
                        DateTime ltDateApplyfrom = DateTime.ParseExact(Helper.year4Dig(dtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        loData.getDivPoolAllocCompleted += new EventHandler<getDivPoolAllocCompletedEventArgs>(loData_getDivPoolAllocCompleted);
                        loData.getDivPoolAllocAsync(Convert.ToString(_Mainlist[0].CSCRIPCODE), ltUptoDate, Convert.ToDouble(_Mainlist[0].NRATEPERSHARE),ltDateApplyfrom, tcScripXmlfile);
                    }
                    else
                    {
                        List<BeneficiaryDivAllocationSC> lonewlist;

                        lonewlist = new List<BeneficiaryDivAllocationSC>();
                        loData.GetDivallocationDetCompleted += new EventHandler<GetDivallocationDetCompletedEventArgs>(loData_GetDivallocationDetCompleted);

                        loData.GetDivallocationDetAsync(lonewlist, Convert.ToString(_Mainlist[0].CSCRIPCODE), ltUptoDate, Convert.ToDouble(_Mainlist[0].NRATEPERSHARE), chkMarkDebit.IsChecked == true ? 1 : 0, false, tcScripXmlfile);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;

                EnableDisableControl(true);
                EnableDisablebuttons(true, false, false);
            }
        }

        #endregion


        #region loData_ExportJVfordivallocationCompleted
        /// <summary>
        /// Shows the server's result rows in the error grid; if no row has nCorrelate 0 the message
        /// is "JV Saved and check Remarks", otherwise "Please check Error Description", e.g. five
        /// rows all with nCorrelate 1 give the saved message. It then zeroes the DP amounts,
        /// switches to tbItmPage1, leaves only Refresh active and fetches the last series number so
        /// the next JV number follows the one just used.
        /// </summary>
        void loData_ExportJVfordivallocationCompleted(object sender, ExportJVfordivallocationCompletedEventArgs e)
        {
            loData.ExportJVfordivallocationCompleted -= new EventHandler<ExportJVfordivallocationCompletedEventArgs>(loData_ExportJVfordivallocationCompleted);
            IsLoading = false;
            EnableDisableControl(true);
            try
            {
                List<BeneficiaryDivAllocationSC> _Mainlist = new List<BeneficiaryDivAllocationSC>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(e.Result, out _Mainlist))
                {
                    if (_Mainlist.Count > 0)
                    {
                        string lcMessage = string.Empty;
                        grConError.ItemsSource = _Mainlist;
                        List<BeneficiaryDivAllocationSC> _MainlistSave = _Mainlist.Where(p => p.nCorrelate == 0).ToList<BeneficiaryDivAllocationSC>();
                        if (_MainlistSave.Count == 0)
                        {
                            lcMessage = "JV Saved and check Remarks";
                        }
                        else
                        {
                            lcMessage = "Please check Error Description";
                        }
                        grConError.Visibility = Visibility.Visible;
                        foreach (BeneficiaryDivAllocationSC lodebene in _listBendp)
                        {
                            lodebene.NTOTALAMOUNT = 0; lodebene.NAMOUNTALLOCATE = 0;
                        }
                        grConDPAllocation.ItemsSource = null;
                        grConDPAllocation.ItemsSource = _listBendp;
                        this.tbCntlMain.SelectedItem = this.tbItmPage1;
                        EnableDisablebuttons(true, false, false);
                        MessageHelper.Show(lcMessage);



                        loData = ServiceFactory.CreateDayToDayClient();
                        loData.GetLastseriesnoCompleted += new EventHandler<GetLastseriesnoCompletedEventArgs>(loData_GetLastseriesnoCompleted);
                        loData.GetLastseriesnoAsync(Convert.ToString(cbJvSeries.EditValue), tcSeriestype);
                    }
                }
                else
                {
                    // A failed export shows the error, returns to the Refresh-only state and drops
                    // the client grid, so a new refresh is needed before saving again.
                    MessageHelper.Show(e.Error);
                    EnableDisablebuttons(true, false, false);
                    grConClientAllocation.ItemsSource = null;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;

                EnableDisablebuttons(false, false, true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region loData_GetDivallocationDetCompleted


        /// <summary>
        /// Reads two containers: slot 0 becomes _MainClientlist and the client grid, and slot 1
        /// fills the POA grid when it has rows. Excel and Save are enabled while the criteria stay
        /// locked until Clear or the export completes. On a failed reply the criteria are unlocked.
        /// </summary>
        void loData_GetDivallocationDetCompleted(object sender, GetDivallocationDetCompletedEventArgs e)
        {

            loData.GetDivallocationDetCompleted -= new EventHandler<GetDivallocationDetCompletedEventArgs>(loData_GetDivallocationDetCompleted);
            IsLoading = false;
            List<ListContainer> _Mainlist = new List<ListContainer>();
            List<BeneficiaryDivAllocationSC> _POAlist = new List<BeneficiaryDivAllocationSC>();
            try
            {
             
                grConPOAClientAllocation.ItemsSource = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _Mainlist))
                {
                    _MainClientlist = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(_Mainlist[0].ListItem,"");
                    _POAlist = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(_Mainlist[1].ListItem, "");
                    grConClientAllocation.ItemsSource = _MainClientlist;

                    EnableDisablebuttons(false, true, true);
                    double lnDPAllocate = 0;
                    List<BeneficiaryDivAllocationSC> lonewlist;
                    // For each DP with a total above zero, its allocated amount becomes the sum
                    // over client rows with the same CBENDPCODE and CBENDPID, e.g. clients
                    // allocated 400, 350 and 250 give 1000; DPs without a total keep their
                    // previous value.
                    foreach (BeneficiaryDivAllocationSC loItem in _listBendp)
                    {
                        lnDPAllocate = 0;
                        if (loItem.NTOTALAMOUNT > 0)
                        {
                            lonewlist = _MainClientlist.Where(p => p.CBENDPCODE.Equals(loItem.CBENDPCODE) && p.CBENDPID.Equals(loItem.CBENDPID)).ToList<BeneficiaryDivAllocationSC>();
                            lnDPAllocate = lonewlist.Sum(x => x.NAMOUNTALLOCATE);
                            loItem.NAMOUNTALLOCATE = lnDPAllocate;
                        }
                    }
                    grConDPAllocation.ItemsSource = null;
                    grConDPAllocation.ItemsSource = _listBendp;
                    tbCntlMain.SelectedIndex = 0;

                    if (_POAlist.Count>0)
                    {
                        grConPOAClientAllocation.ItemsSource = _POAlist;
                    }
                }
                else
                {
                    EnableDisableControl(true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        #endregion

        #region loData_getDivPoolAllocCompleted
        /// <summary>
        /// Pool reply: slot 0 becomes the client allocation list and slot 1 replaces the imported
        /// scrip rows, so grConScrip shows the server's version of them.
        /// </summary>
        void loData_getDivPoolAllocCompleted(object sender, getDivPoolAllocCompletedEventArgs e)
        {
            loData.getDivPoolAllocCompleted -= new EventHandler<getDivPoolAllocCompletedEventArgs>(loData_getDivPoolAllocCompleted);
            List<ListContainer> _Mainlist = new List<ListContainer>();
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _Mainlist))
                {
                    _MainClientlist = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(_Mainlist[0].ListItem, "");
                    _ImportScripcode = DeCompressor.Execute<List<ScripDataSC>>(_Mainlist[1].ListItem, "");
                    grConClientAllocation.ItemsSource = _MainClientlist;
                    grConScrip.ItemsSource = null;
                    grConScrip.ItemsSource = _ImportScripcode;
                    EnableDisablebuttons(false, true, true);



                }
                else
                {
                    EnableDisableControl(true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
        #region loData_GetmasterCompleted(object sender, GetmasterCompletedEventArgs e)


        /// <summary>
        /// Unpacks the six master containers in fixed order (narrations, series, DPs, exchanges,
        /// scrips, book types) and binds the lookups. It then seeds the form record with the first
        /// scrip, exchange, series and book type, today's dates, auto-narration on, a zero rate and
        /// JV number = last series number + 1. Empty scrip, exchange or book type lists end in the
        /// catch block, while missing narrations or series only leave those defaults blank.
        /// </summary>
        void loData_GetmasterCompleted(object sender, GetmasterCompletedEventArgs e)
        {
            loData.GetmasterCompleted -= new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
            IsLoading = false;
            try
            {
                List<ListContainer> loMasterlist = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out loMasterlist))
                {
                    _listNarration = DeCompressor.Execute<List<BeneDivNarration>>(loMasterlist[0].ListItem, "");
                    _listSeries = DeCompressor.Execute<List<getSeriesmaster>>(loMasterlist[1].ListItem, "");
                    _listBendp = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(loMasterlist[2].ListItem, "");
                    _listExch = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(loMasterlist[3].ListItem, "");
                    _listScrip = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(loMasterlist[4].ListItem, "");
                    _listBooktype = DeCompressor.Execute<List<BeneficiaryDivAllocationSC>>(loMasterlist[5].ListItem, "");
                    cbNarrationCode.ItemsSource = _listNarration;
                    cbJvSeries.ItemsSource = _listSeries;
                    leScrip.ItemsSource = _listScrip;
                    grConDPAllocation.ItemsSource = _listBendp;
                    // Without any series the JV number starts at 1 and the series date defaults to
                    // now.
                    string lcNarratcode = string.Empty, lcJVseries = string.Empty, tcSeriesMonth = string.Empty, tcSeriesType = string.Empty; DateTime ltSeriesdate = DateTime.Now; Int64 lnJVSeriesnumber = 0;
                    if (_listNarration != null && _listNarration.Count > 0)
                    {
                        SetNarration(_listNarration[0].CODE);
                        lcNarratcode = _listNarration[0].CODE;
                    }

                    cbJvExch.ItemsSource = _listExch;
                    // SetNarration above may already have created the record, so one is added only
                    // if the list is still empty.
                    if (this._Mainlist.Count == 0)
                        this._Mainlist.Add(new BeneficiaryDivAllocationSC());
                    this.mainlayout.DataContext = this._Mainlist[0];
                    _Mainlist[0].CSCRIPCODE = _listScrip[0].CSCRIPCODE;
                    _Mainlist[0].CSCRIPNAME = _listScrip[0].CSCRIPNAME;
                    _Mainlist[0].CEXCHCODE = _listExch[0].CEXCHCODE;
                    if (_listSeries != null && _listSeries.Count > 0)
                    {
                        lcJVseries = _listSeries[0].SERIESCODE;
                        tcSeriesMonth = _listSeries[0].SERIESMONTH;
                        tcSeriesType = _listSeries[0].SERIESTYPE;
                        ltSeriesdate = Convert.ToDateTime(_listSeries[0].SERIESDATE);
                        lnJVSeriesnumber = (Convert.ToInt64(_listSeries[0].LASTSERIESNO));

                    }
                    _Mainlist[0].SERIESCODE = lcJVseries;
                    _Mainlist[0].CODE = lcNarratcode;
                    _Mainlist[0].tdValiduptodt = DateTime.Now;
                    _Mainlist[0].tdJvdate = DateTime.Now;
                    _Mainlist[0].tdEnddate = DateTime.Now;
                    _Mainlist[0].nAutogeneNarration = 1;
                    _Mainlist[0].JVNUMBER = lnJVSeriesnumber + 1;
                    _Mainlist[0].NRATEPERSHARE = 0;
                    _Mainlist[0].CBOOKTYPECODE = _listBooktype[0].CBOOKTYPECODE;
                    _Mainlist[0].CBOOKTYPE = _listBooktype[0].CBOOKTYPE;
                    this.tcSeriesmonth = tcSeriesMonth;
                    this.tcSeriestype = tcSeriesType;
                    this.tdSeriesdate = ltSeriesdate;
                }
                // Focus moves to the scrip lookup even when the reply failed.
                leScrip.Focus();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        #region loData_GetsearchCompleted
        /// <summary>
        /// Requests the debit account list for the chosen initial, always restricted by this fixed
        /// Current Liabilities condition; unlike the lost-focus check, this compares the fibstype
        /// column untrimmed against a literal padded with spaces.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {

            try
            {
                lbClientCheck = false;
                mSearchBox.GridControl.ShowLoadingPanel = true;
                string loFibsWhere = " and ldfibs.fibstype='Current Liabilities           ' ";
                mSearchBox.GridControl.ItemsSource = null;
                // Radio Button Content 
                string loradioselected = ((System.Windows.Controls.RadioButton)sender).Content.ToString();
                if (loradioselected.Equals("All"))
                {
                    loradioselected = string.Empty;
                }
                else if (!loradioselected.Equals("0-9"))
                {
                    loradioselected = loradioselected + '%';
                }
                loData = ServiceFactory.CreateDayToDayClient();
                loData.GetsearchClientCompleted += new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.GetsearchClientAsync(CurrentCompany.Firmnumber, loradioselected, "", loFibsWhere);
            }
            catch (Exception ex)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region  mSearchBox_SearchDone(bool completedWork)
        /// <summary>
        /// Writes the chosen debit account code and name into the form record only; the TDS
        /// counterpart also writes its text boxes directly.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getSearchData loSearchBox = (getSearchData)mSearchBox.GridControl.SelectedItem;
                    _Mainlist[0].CDIVDEBITAC = loSearchBox.CCLIENTCODE;
                    _Mainlist[0].CDIVDEBITACNAME = loSearchBox.CCLIENTNAME;
                    mSearchBox.Hide();
                    completedWork = false;
                    loSearchBox = null;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion




        #region IBaseControl Members

        /// <summary>
        /// The title follows the variant, which is how "brDividendAl1431" is identified as the
        /// pool-account option.
        /// </summary>
        public string GetTitle()
        {
            if (tcOptionName.Equals("brDividendAl1431"))
            {
                return "Corporate Benefits Dividend Allocation for Pool Account";
            }
            else
            {
                return "Beneficiary Dividend Allocation";
            }

        }

            /// <summary>
            /// The scrip lookup is the control the host focuses first.
            /// </summary>
            public Control DefaultFocusableControl
            {
                get { return this.leScrip; }
            }

            #endregion
        #endregion
        #endregion
        #endregion
        #endregion
        /// <summary>
        /// Set by the two lost-focus validators and cleared by the radio handlers and by each
        /// validation reply; both search completion handlers read it to choose between list and
        /// validation handling.
        /// </summary>
        bool lbClientCheck= false;

        #region IDisposable Members

        /// <summary>
        /// Detaches the debit search window and service handlers, aborts both service clients, then
        /// drops the cached lists, the XAML event handlers and the references to named controls.
        /// Each client is aborted before its handlers are removed.
        /// </summary>
        public void Dispose()
        {
            if (mSearchBox != null)
            {
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox = null;
            }
            grdColumnGenerate = null;
            _CurrActionControl = null;
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (loData != null)
            {
                loData.Abort();
                loData.ExportJVfordivallocationCompleted -= new EventHandler<ExportJVfordivallocationCompletedEventArgs>(loData_ExportJVfordivallocationCompleted);
                loData.GetDivallocationDetCompleted -= new EventHandler<GetDivallocationDetCompletedEventArgs>(loData_GetDivallocationDetCompleted);
                loData.getDivPoolAllocCompleted -= new EventHandler<getDivPoolAllocCompletedEventArgs>(loData_getDivPoolAllocCompleted);
                loData.getLockstateCompleted -= new EventHandler<getLockstateCompletedEventArgs>(loData_getLockstateCompleted);
                loData.GetmasterCompleted -= new EventHandler<GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
                loData.GetsearchClientCompleted -= new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.RoleCheckCompleted -= new EventHandler<RoleCheckCompletedEventArgs>(loData_RoleCheckCompleted);
            }
            loData = null;
            _listNarration = null;
            _listSeries = null;
            _listBendp = null;
            _listExch = null;
            _listScrip = null;
            _Mainlist = null;
            _ImportScripcode = null;
            _MainClientlist = null;
          
           // Both series strings become null here, so a refresh after disposal would match neither
           // series type.
           tcSeriestype= tcSeriesmonth = null;
            lbClientCheck = false;
            // These detach handlers that the XAML attached to the named controls.
            cbNarrationCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbNarrationCode_popupclosed);
            cbJvSeries.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbJvSeries_Popupclosed);
            leScrip.KeyDown -= new KeyEventHandler(leScrip_Keydown);
            leScrip.EditValueChanged -= new EditValueChangedEventHandler(leScrip_EditValueChanged);
            cbNarrationCode.KeyDown -= new KeyEventHandler(cbNarrationCode_Keydown);
            chkAutoGenerate.EditValueChanged -= new EditValueChangedEventHandler(chkAutoGenerate_Editvaluechanged);
            cTxtDivDrAcc.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(cTxtDivDrAcc_SearchClicked);
            cTxtDivDrAcc.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtDivDrAcc_Validate);
            dtEndDate.KeyDown -= new KeyEventHandler(dtEndDate_KeyDown);

            // Releases the named XAML elements and finally the DataContext; the control cannot be
            // used after this.
            mainlayout = null; grpselectioncriteria = null; leScrip = null; JVSeries = null; cbJvSeries = null; ctxtScripname = null; dtJVdate = null; nTxtRatePerShare = null; nTxtJVNumber = null; Dateupto = null; dtUpToDate = null; MarkDebit = null; chkMarkDebit = null;
            SelectedSeries = null; chkSelectedSeries = null; btnBasic = null; grpOtherdetails = null; grpDivAcdetails = null; divDebit = null; cTxtDivDrAcc = null;NarCode = null;  cbNarrationCode = null; divDebitName = null; cTxtDivDrAccName = null; AutoGenerate = null;
            chkAutoGenerate = null; cTxtNarr1 = null; grpNarration = null; cTxtNarr2 = null; cTxtNarr3 = null; cTxtNarr4 = null; grConDPAllocation = null; grClBenDPCode = null; grClBenDPID = null; grClBenTotalAmt = null; grClBenAmountAll = null; grVwDPAllocation = null; lyoutGrid = null; tbCntlMain = null;
            tbItmPage = null; grConClientAllocation = null; grClClCode = null; grClClName = null; grClBrcode = null; grClDPCode = null; grClDPID = null; grClHolding = null; grClCrTotal = null; grClQtystatus = null; grClFamily = null;
            grClSubFamily = null; grClDealer = null; grClTeamleader = null; grClIntroducer = null; grClRelationship=null; grClPOAClCode=null;grClPOAClName=null;grClPOABrcode=null;grClPOAScripCode=null; grClPOAScripname=null;   grPOAClwiseHolding=null;
            grPOAProduct=null; grPOAValidupto=null; grPOAEnddate=null; grPOAratepershare=null; grClPOADPCode=null; grClPOADPID=null; grClPOAHolding= null; grClPOACrTotal=null; grClPOAQtystatus= null;grClPOAFamily=null;
            grClPOASubFamily=null; grClPOADealer= null; grClPOATeamleader=null; grClPOAIntroducer=null; grClPOARelationship=null;
            grVwClientAllocation = null; tbItmPage1 = null; grConError = null; grClVoucher = null; grClDesc = null; grClDiff = null; grClVchvalue = null; grVwError = null; this.DataContext = null;
        }


        #endregion
    }
}
