/*
 * Edits one of two lookup tables on a single screen, chosen by the option code passed to the
 * constructor. "brGeneralMas58" shows narration records with a purpose, and "brGeneralMas2288"
 * shows cheque bounce records with a reason, charge amount, posting account and default marking.
 * The constructor lays out the form for its mode, wires the button bar's delegates and starts an
 * asynchronous load; the load's completion fills the matching list, the pager and the fields of
 * the first record. Add, edit and delete set CurrCRUDState, and save or delete sends a
 * NarrationParam built from the fields, together with that state, to one master service call whose
 * completion reloads the list. Search, browse, Excel export and print read the loaded lists and
 * log each click through an option history call, and most completion handlers unhook themselves.
 */
#pragma warning disable 1591 // Missing XML comment for publicly visible type or member

namespace FenraTo.Master.GeneralMaster
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using AppControls;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.DataPager;
    using Model;
    using FenraTo.MasterProxy;
    using DevExpress.Xpf.Grid;
    using System.Windows;
    using System.Reflection;
    using FenraTo.LDErrorWriter;
    using TalteTra;
    using FenraTo.ReportDataProxy;
    using System.Windows.Input;
    using FenraTo.CustomControl;
    using FenraTo.AddonProxy;
    using System.Windows.Threading;
    using System.ComponentModel;
    using DevExpress.Xpf.Core.Native;
    using System.Windows.Controls;
    using FenraTo.Web.Reports;

    /// <summary>
    /// <para>class NarrationMaster</para>
    /// </summary>
    public partial class NarrationMaster : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Records loaded in narration mode. Both this list and the cheque bounce list exist in
        /// either mode, and the one for the other mode stays empty, so the "either list has rows"
        /// checks below pass only for the active mode.
        /// </summary>
        private List<getNarrationmaster> _Narration = new List<getNarrationmaster>();
        /// <summary>
        /// Records loaded in cheque bounce mode. The list is replaced as a whole on every reload,
        /// so its indexes match the pager and the browse grid only until the next reload.
        /// </summary>
        private List<ChqbouncemasterSC> _Chqbouncemaster = new List<ChqbouncemasterSC>();

        ///<summary>
        /// Add Item To List for Narration Purpose
        /// </summary>
        private List<PurpuseType> _Purpusetyp = new List<PurpuseType>();

        ///<summary>
        /// Add Item To List for Print Purpose
        /// </summary>
        private List<Outputype> OutTypes = new List<Outputype>();

        /// <summary>
        /// Rows shown by the shortcut key grid. It is rebuilt from scratch by ShortCutBind.
        /// </summary>
        private List<AppControls.tbllds> lstShortcutInfo = new List<AppControls.tbllds>();

        //To hold the Container Of the details and total count of Records
        private List<ListContainer> mContainer = null;

        //Variables Used to Save and Delete
        private NarrationParam NarrParam = new NarrationParam();
        /// <summary>
        /// Browse grid window. Browse replaces it with a new window each time it opens a tab, and
        /// Excel export swaps it out for a while and then restores it.
        /// </summary>
        MyBrowseWindow mSearchBox = new MyBrowseWindow();

        //Current Record No
        int ln_RecNo = 1;

        //Max Record value
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or an empty string. Save reads it to choose the
        /// duplicate check, and Assign sends its first letter to the service, so it must be set
        /// before Save or Delete runs.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Option code that selects the mode. Almost every branch in this class compares against
        /// the two codes, and any other value gets none of the mode-specific setup.
        /// </summary>
        private string OptionName = string.Empty;
        /// <summary>
        /// These four strings are only working values for one Excel export. They are reset at the
        /// start of each export.
        /// </summary>
        private string sRepHdr = string.Empty;
        private string lcFieldname = string.Empty;
        private string lcColorStyle = string.Empty;
        private string lcStr = string.Empty;

        //Printout window
        BaseDXWindow loNarrationPrint = null;

        /// <summary>
        /// Report service client used only for the window preview printout. It is created fresh for
        /// each request.
        /// </summary>
        FenraTo.ReportDataProxy.MyServiceClient mWinRep = null;
        /// <summary>
        /// Logs button clicks. A new client is created on every search, browse, Excel or print
        /// click, and the field keeps only the latest one.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Master service client. Each load, save, delete or DOS print call overwrites it with a
        /// new instance, so completion handlers unhook from whichever instance the field holds at
        /// that moment.
        /// </summary>
        MasterServiceClient mClient = null;

        #endregion

        #region Constructor

        /// <summary>
        /// <para>Initializes a new instance of this NarrationMaster class.</para>
        /// </summary>
        public NarrationMaster(string OptionTyp)
        {
            // OptionName must be set before GetTabHeader and the mode checks below, because all of
            // them branch on it.
            OptionName = OptionTyp;
            // Sets the tab header before InitializeComponent runs, using only the option code.
            GetTabHeader(OptionName);

            // Marks this screen as single instance.
            AllowMultipleInstance = false;

            //Initialize the component first
            this.InitializeComponent();

            //Assign the CurrAccessControl
            this._CurrCRUDControl = btnBasic;

            // Narration mode: this branch fills the purpose choices and the output device choices,
            // then hides the reason, amount and default marking groups that only cheque bounce
            // mode uses.
            if (OptionName == "brGeneralMas58")
            {
                this.layoutGroup1.Header = "Narration master";
                // These strings are what the combo shows and what Assign sends as the purpose.
                // AddFunction and edit sort them alphabetically, so "Any" comes first.
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "Any" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-Cheque-Normal" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-Cheque-CMS" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-Demand Draft-Normal" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-Demand Draft-CMS" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-NEFT" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-RTGS" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-Fund Transfer" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "RE-Default" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "PY-PGP" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "PY-Cheque" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "PY-Transfer" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "PY-RTGS" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "PY-NEFT" });
                _Purpusetyp.Add(new PurpuseType() { PURPOSE = "PY-Default" });

                // The order of these entries gives the device indexes used in the print code: 0
                // Print, 1 File, 2 Window Preview, 3 Dos Preview.
                OutTypes.Add(new Outputype() { oTypes = "Print" });
                OutTypes.Add(new Outputype() { oTypes = "File" });
                OutTypes.Add(new Outputype() { oTypes = "Window Preview" });
                OutTypes.Add(new Outputype() { oTypes = "Dos Preview" });

                // One assignment collapses all three cheque bounce groups at once.
                this.LayResons.Visibility = this.LayGrpAmt.Visibility = this.LayoutCheckDeflt.Visibility = Visibility.Collapsed;

            }
            else if(OptionName == "brGeneralMas2288")
            {
                // Cheque bounce mode: this branch renames the headers, narrows the code boxes,
                // hides the purpose and legend groups and hides the Print button. No output types
                // are added in this mode.
                this.layoutGroup1.Header = "Cheque Bounce master";
                this.ctxtNarrationCode.Width = 131; this.ctxtNarrationCode.HorizontalAlignment = HorizontalAlignment.Left;
                this.ccboNarationCode.Width = 131; this.ccboNarationCode.HorizontalAlignment = HorizontalAlignment.Left;
                this.layoutGroup2.Header = "Cheque Bounce";
                this.layoutReceiptLegend.Header = "Rejection Legend";
                this.layoutPurpuse.Visibility = this.layoutNbfcLegend.Visibility = this.layoutInterestLegend.Visibility = this.layoutPaymentLegend.Visibility = this.layoutSubBrok.Visibility = Visibility.Collapsed;
                this.btnBasic.ShowPrint = false;
            }
            // Wires the delegates after the mode setup, so the button bar can call them.
            CrudNavigation();


            //Fill All the Grids when the page loads First Time
            FillViewData();

            // Builds the shortcut list last, once the mode is known.
            ShortCutBind();

        }

        /// <summary>
        /// Connects each button of the button bar to a handler. Add, Edit and Delete set
        /// CurrCRUDState before the handler runs, while Save keeps the state left by Add or Edit.
        /// Every delegate returns true.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.AddFunc = () =>
            {
                //1 Add New Record
                //Adding new Record
                CurrCRUDState = "Inserted";
                // CurrCRUDState is already "Inserted" here, and Save and the reload after an
                // insert rely on that.
                btnBasic_AddClick();
                return true;
            };

            btnBasic.EditFunc = () =>
            {
                //2. Editing new Record
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };

            btnBasic.DeleteFunc = () =>
            {
                //3. Deleting new Record
                CurrCRUDState = "Deleted";
                // The state is set to "Deleted" before the handler runs, so Assign sends "D" as
                // the action letter.
                btnBasic_DeleteClick();
                return true;
            };

            btnBasic.SaveFunc = () =>
            {
                //4. Save Record
                btnBasic_SaveClick();
                // Save does not change CurrCRUDState. Its value comes from whichever Add or Edit
                // click came before.
                return true;
            };

            btnBasic.ExcelFunc = () =>
            {
                //6.export excel
                btnBasic_ExcelClick();
                return true;
            };

            btnBasic.BrowseFunc = () =>
            {
                //7.Browse
                btnBasic_BrowseClick();
                return true;
            };

            btnBasic.SearchFunc = () =>
            {
                //8.Search
                CurrCRUDState = "";
                btnBasic_SearchClick();
                return true;
            };

            btnBasic.PrintFunc = () =>
            {
                //9.Print
                CurrCRUDState = "";
                btnBasic_PrintClick();
                return true;
            };

            btnBasic.CancelFunc = () =>
            {
                //10.Cancel Record
                CurrCRUDState = "";
                // Cancel discards any edits by reloading the list from the service. The reload
                // also makes the fields read-only again and re-enables the pager.
                FillViewData();
                return true;
            };

            btnBasic.InfoFunc = () =>
            {
                ///to show the Shortcut Key Info
                InfoClick();
                // Shows the grid that ShortCutBind filled.
                return true;
            };
        }

        private void InfoClick()
        {
            // Setting this base property makes the base control show the shortcut info.
            base.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Starts a new list, so calling this again does not duplicate rows.
            lstShortcutInfo = new List<AppControls.tbllds>();
            if(OptionName == "brGeneralMas58")
            {
                // In narration mode the Add, Edit and Delete rows carry a fourth value and a Print
                // row is included. Cheque bounce mode has no Print row, matching its hidden Print
                // button.
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "NARRATIONMASTERADD" });
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "NARRATIONMASTEREDIT" });
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "NARRATIONMASTERDELETE" });
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            }
            else
            {
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "Chqbouncemasteradd" });
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "Chqbouncemasteredit" });
                lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "Chqbouncemasterdel" });
            }
            // The rows from here on are shared by both modes and carry no fourth value.
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            // Hands the finished list to the shortcut grid. The second argument is false.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// To Fill Up Data for Details usage
        /// </summary>
        private void FillViewData()
        {
            // Creates a new client on every load, so a handler subscribed below belongs to this
            // instance only.
            mClient = ServiceFactory.CreateMasterClient();
            if (OptionName == "brGeneralMas58")
            {
                // The completion handler removes this subscription when it runs.
                mClient.getNarrtionMasterDetailsCompleted += mClient_getNarrtionMasterDetailsCompleted;
                mClient.getNarrtionMasterDetailsAsync(null);
            }

            else if (OptionName == "brGeneralMas2288")
            {
                // Cheque bounce mode uses a separate service method and completion handler.
                mClient.getChqbouncemasterCompleted += mClient_getChqbouncemasterCompleted;
                mClient.getChqbouncemasterAsync(null);
            }
            // The loading flag is cleared in the completion handler, including its catch block.
            IsLoading = true;
        }

        /// <summary>
        /// Sets the read-only flag of every editable field in both modes with one value. The
        /// purpose combo is not covered and is enabled or disabled on its own.
        /// </summary>
        private void ReadOnlyProp(bool TruFls)
        {
            ctxtNarrationCode.IsReadOnly = ctxtResonName.IsReadOnly = ctxtResonShortName.IsReadOnly = chkDefaultMark.IsReadOnly = ntxtChargamt.IsReadOnly = ctxtPostingAcc.IsReadOnly = ctxtNarration1.IsReadOnly = ctxtNarration2.IsReadOnly = ctxtNarration3.IsReadOnly = ctxtNarration4.IsReadOnly = TruFls;
        }
        /// <summary>
        /// To add Narration mster
        /// </summary>
        private void AddFunction()
        {
            // Disables the pager so that paging cannot load another record over the entry that is
            // being typed.
            myPager.IsEnabled = false;
            ReadOnlyProp(false);
            cboPurpose.IsEnabled = true;
            // Clears every text field in both modes, then resets the amount to 0 and the checkbox
            // to false.
            ctxtNarrationCode.Text = ctxtPostingAcc.Text = ctxtResonName.Text = ctxtResonShortName.Text = ctxtNarration1.Text = ctxtNarration2.Text = ctxtNarration3.Text = ctxtNarration4.Text = String.Empty;
            ntxtChargamt.EditValue = 0; chkDefaultMark.EditValue = false;
            if (OptionName == "brGeneralMas58")
            {
                // Clearing before rebinding drops the purpose shown for the previous record.
                cboPurpose.Clear();
                // For example, this sorted list starts with "Any", before the "PY-" and "RE-"
                // entries, so index 0 selects "Any".
                cboPurpose.ItemsSource = _Purpusetyp.OrderBy(x => x.PURPOSE).ToList();
                cboPurpose.DisplayMember = "PURPOSE";
                cboPurpose.ValueMember = "PURPOSE";
                cboPurpose.SelectedIndex = 0;
            }

            // The focus request goes through the dispatcher, so it runs after the field changes
            // above.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
            {
                ctxtNarrationCode.Focus();
            });
        }
        /// <summary>
        /// To Add New Data Narration Master
        /// </summary>
        private void btnBasic_AddClick()
        {
            // This only forwards to AddFunction. The reload after an insert calls AddFunction
            // directly.
            AddFunction();
        }
       
        /// <summary>
        /// To Edit Narrration master
        /// </summary>
        private void btnBasic_EditClick()
        {
            // Editing needs a loaded record. Each list is checked for null before its count.
            if ((_Narration != null && _Narration.Count > 0) || (_Chqbouncemaster != null && _Chqbouncemaster.Count > 0))
            {
                myPager.IsEnabled = false;
                ReadOnlyProp(false);
                // The code stays read-only while editing, so the record is sent under the same
                // code it was loaded with.
                ctxtNarrationCode.IsReadOnly = true;
                if (OptionName == "brGeneralMas58")
                {
                    this.cboPurpose.IsEnabled = true;
                    // The purpose combo gets its items again but keeps the current text, so the
                    // loaded purpose stays selected.
                    cboPurpose.ItemsSource = _Purpusetyp.OrderBy(x => x.PURPOSE).ToList();
                    cboPurpose.DisplayMember = "PURPOSE";
                    cboPurpose.ValueMember = "PURPOSE";
                    // In narration mode focus goes to the first narration field; in cheque bounce
                    // mode it goes to the reason name.
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    ctxtNarration1.Focus();
                });
                }
                else if (OptionName == "brGeneralMas2288")
                {
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    this.ctxtResonName.Focus();
                });
                }
            }
            else
            {
                AppControls.MessageHelper.Show("No data for edit", "No Record");
            }
        }
        /// <summary>
        /// To Search Narration Master
        /// </summary>
        private void btnBasic_SearchClick()
        {
            // Search swaps the code text box for a combo bound to the loaded list. Picking an item
            // loads that record and swaps the text box back.
            if ((_Narration != null && _Narration.Count > 0) || (_Chqbouncemaster != null && _Chqbouncemaster.Count > 0))
            {
                layoutTextCode.Visibility = System.Windows.Visibility.Collapsed;
                layoutComboCode.Visibility = System.Windows.Visibility.Visible;
                MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    ccboNarationCode.Focus();
                });
                // Puts the current code into the combo's text, so the search starts from the
                // record being shown.
                ccboNarationCode.Text = ctxtNarrationCode.Text;

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The option history handler unhooks itself when the logging call completes.
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;

                if (OptionName == "brGeneralMas58")
                {
                    // The numbers 58 and 2288 match the suffixes of the option codes.
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Narration Master - Search Click", 58, null);
                    // The combo's item positions are the list indexes, which lets the selection
                    // handlers pass SelectedIndex straight to FetchingRecord.
                    ccboNarationCode.ItemsSource = _Narration; ccboNarationCode.DisplayMember = "CODE";
                }
                else if (OptionName == "brGeneralMas2288")
                {
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Cheque Bounce Master - Search Click", 2288, null);
                    ccboNarationCode.ItemsSource = _Chqbouncemaster; ccboNarationCode.DisplayMember = "CNARRATCODE";
                }

                // These handlers are attached here, at search time, instead of in the constructor.
                ccboNarationCode.PopupClosed += new ClosePopupEventHandler(ccboNarationCode_PopupClosed);
                ccboNarationCode.SelectedIndexChanged += new System.Windows.RoutedEventHandler(ccboNarationCode_SelectedIndexChanged);

            }
            else
            {
                AppControls.MessageHelper.Show("No record found", "No Data");
            }
        }
        /// <summary>
        /// Copies the record at a zero-based list index into the fields of the current mode. An
        /// index outside the range leaves the fields unchanged.
        /// </summary>
        private void FetchingRecord(int nRecordNo)
        {

            if (nRecordNo >= 0 && (nRecordNo < _Narration.Count || nRecordNo < _Chqbouncemaster.Count))
            {
                if (OptionName == "brGeneralMas58")
                {
                    // cboPurpose is cleared before its text is set, so no earlier selection
                    // remains.
                    ctxtNarrationCode.Text = _Narration[nRecordNo].CODE;
                    cboPurpose.Clear();
                    cboPurpose.Text = _Narration[nRecordNo].PURPOSE;
                    ctxtNarration1.Text = _Narration[nRecordNo].NARRATION1;
                    ctxtNarration2.Text = _Narration[nRecordNo].NARRATION2;
                    ctxtNarration3.Text = _Narration[nRecordNo].NARRATION3;
                    ctxtNarration4.Text = _Narration[nRecordNo].NARRATION4;
                }
                else if (OptionName == "brGeneralMas2288")
                {
                    ctxtNarrationCode.Text = _Chqbouncemaster[nRecordNo].CNARRATCODE;
                    ctxtResonName.Text = _Chqbouncemaster[nRecordNo].CREASONNAME;
                    ctxtResonShortName.Text = _Chqbouncemaster[nRecordNo].CREASONSHORTNAME;
                    ctxtNarration1.Text = _Chqbouncemaster[nRecordNo].CNARRATION1;
                    ctxtNarration2.Text = _Chqbouncemaster[nRecordNo].CNARRATION2;
                    ctxtNarration3.Text = _Chqbouncemaster[nRecordNo].CNARRATION3;
                    ctxtNarration4.Text = _Chqbouncemaster[nRecordNo].CNARRATION4;
                    // The amount and the default marking are set through EditValue, not Text.
                    ntxtChargamt.EditValue = _Chqbouncemaster[nRecordNo].NCHARGEAMOUNT;
                    ctxtPostingAcc.Text = _Chqbouncemaster[nRecordNo].CPOSTINGACCOUNT;
                    chkDefaultMark.EditValue = _Chqbouncemaster[nRecordNo].NDEFAULTERMARKING;
                }
            }

        }

        /// <summary>
        /// Opens the browse grid in its own tab, or goes to that tab if one with the same title is
        /// already open.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            if ((_Narration != null && _Narration.Count > 0) || (_Chqbouncemaster != null && _Chqbouncemaster.Count > 0))
            {
                // The tab title is built from TitleHint, so the check finds a browse tab this
                // screen opened earlier.
                if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                {
                    IsLoading = true;
                    // A new window is created for each new browse tab, and both grid handlers are
                    // attached to it.
                    mSearchBox = new MyBrowseWindow();
                    //Click Event Of grid
                    mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridRowDoubleClicked);
                    mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                    //Generate column
                    GenerateBrowseWindow();
                    mSearchBox.GenerateGridColumns();

                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    if (OptionName == "brGeneralMas58")
                    {
                        mOptionHistory.OptionHistoryAsync("Master - General Master I", "Narration Master - Browse Click", 58, null);
                        // The grid is bound to the same list the pager uses, so a grid row maps to
                        // a list index.
                        mSearchBox.ItemsSource = _Narration;
                    }
                    else if (OptionName == "brGeneralMas2288")
                    {
                        mOptionHistory.OptionHistoryAsync("Master - General Master I", "Cheque Bounce Master - Browse Click", 2288, null);
                        mSearchBox.ItemsSource = _Chqbouncemaster;
                    }
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

                    AddTabItem(mSearchBox, string.Format("{0}-Browse Window", TitleHint));
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    IsLoading = false;
                }
                else
                {
                    // Tab index 1 is used to reselect the browse tab that is already open.
                    SelectedTabIndex = 1;
                }
            }
            else
            {
                AppControls.MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        /// <summary>
        /// Sets up the browse grid's columns for the current mode. Each Set call takes one value
        /// per column in the same order, so the n-th header, width, type, field name, visibility
        /// and summary all describe the same column; narration mode has six columns and cheque
        /// bounce mode ten.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            // An empty filter string clears any filter, so all loaded rows are shown.
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false; mSearchBox.KeepPosition = false;
            if (OptionName == "brGeneralMas58")
            {
                mSearchBox.SetReportCode("520");
                mSearchBox.SetTitle("Ledger Narration/ Description For Cash/ Bank - Journal Transactions");
                mSearchBox.SetFieldHeader("Narration Code", "Purpuse", "Narration Description (1)", "Narration Description (2)", "Narration Description (3)", "Narration Description (4)");
                mSearchBox.SetColumnWidth("170", "170", "300", "300", "300", "300");
                mSearchBox.SetDataType("C", "C", "C", "C", "C", "C");
                // The field names must match the property names of the list items, because the
                // grid binds its columns through them.
                mSearchBox.SetFieldName("CODE", "PURPOSE", "NARRATION1", "NARRATION2", "NARRATION3", "NARRATION4");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N");

            }
            else if (OptionName == "brGeneralMas2288")
            {

                mSearchBox.SetReportCode("521");
                mSearchBox.SetTitle("Cheque Bounce Master");
                mSearchBox.SetFieldHeader("Narration Code", "Reason Name", "Reason short name", "Narration Description (1)", "Narration Description (2)", "Narration Description (3)", "Narration Description (4)", "Def. Marking", "Charge Amount", "Posting Account");
                mSearchBox.SetColumnWidth("100", "170", "170", "300", "300", "300", "300", "80", "100", "100");
                mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "C", "K", "N2", "C");
                mSearchBox.SetFieldName("CNARRATCODE", "CREASONNAME", "CREASONSHORTNAME", "CNARRATION1", "CNARRATION2", "CNARRATION3", "CNARRATION4", "NDEFAULTERMARKING", "NCHARGEAMOUNT", "CPOSTINGACCOUNT");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y","Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
            }
            // The loading panel is switched on here, and browse switches it off after the tab is
            // added.
            mSearchBox.GridControl.ShowLoadingPanel = true;


        }
        private void btnBasic_ExcelClick() {
            // Export needs a loaded list. The rows are exported from a grid, not from the list.
            if ((_Narration != null && _Narration.Count > 0) || (_Chqbouncemaster != null && _Chqbouncemaster.Count > 0)) {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Export uses a hidden browse grid of its own as the data source without adding a
                // tab, so its columns have to be generated before the rows are bound.
                MyBrowseWindow browseTabWindow = mSearchBox;
                mSearchBox = new MyBrowseWindow();
                GenerateBrowseWindow();
                mSearchBox.GenerateGridColumns();
                if (OptionName == "brGeneralMas58") {
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Narration Master - Excel Click", 58, null);
                    mSearchBox.GridControl.ItemsSource = _Narration;
                } else if (OptionName == "brGeneralMas2288") {
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Cheque Bounce Master - Excel Click", 2288, null);
                    mSearchBox.GridControl.ItemsSource = _Chqbouncemaster;
                }
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                //Export to Excel
                if (mSearchBox.GridControl.VisibleRowCount > 0) {
                    sRepHdr = string.Empty;
                    lcFieldname = string.Empty;
                    lcColorStyle = string.Empty;
                    lcStr = string.Empty;
                    this.Cursor = Cursors.Wait;
                    // For example, narration mode with financial year "2324" gives the header
                    // "Narration Master Details For F.Y.2324".
                    sRepHdr = (OptionName == "brGeneralMas58") ? "Narration Master Details For F.Y." + CurrentCompany.FinancialYear : "Cheque Bounce Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // The field list and the color list are pipe-separated and each has two
                    // entries.
                    lcFieldname = (OptionName == "brGeneralMas58") ? "NARRATION2|NARRATION4" : "CREASONNAME|CREASONSHORTNAME";
                    lcColorStyle = "Cyan|Yellow";
                    // The same name is passed twice, once for each of the two name arguments. Any
                    // non-empty return value is shown to the user as a message.
                    lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, (OptionName == "brGeneralMas58") ? "NarrationMaster" : "ChequeBounceMaster", (OptionName == "brGeneralMas58") ? "NarrationMaster" : "ChequeBounceMaster", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(lcStr)) {
                        AppControls.MessageHelper.Show(lcStr, "Excel");
                    }
                    // The wait cursor is reset only on this path.
                    this.Cursor = Cursors.Arrow;
                } else {
                    AppControls.MessageHelper.Show("No records found for Export to Excel");
                    // This early return skips the Close below, so the hidden grid is left open when
                    // there are no visible rows.
                    mSearchBox = browseTabWindow;
                    return;
                }
                // The hidden export grid is closed and the browse tab's window is put back into
                // the field.
                mSearchBox.Close();
                mSearchBox = browseTabWindow;
            } else {
                AppControls.MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// To Print Narration Master Details
        /// </summary>
        private void btnBasic_PrintClick()
        {
            // Print is shown only in narration mode, and only the narration list is checked.
            if (_Narration != null && _Narration.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (OptionName == "brGeneralMas58")
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Narration Master - Print Click", 58, null);
                else if (OptionName == "brGeneralMas2288")
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Cheque Bounce Master - Print Click", 2288, null);
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // A new dialog window is built on each print click, with the print properties view
                // inside it.
                this.loNarrationPrint = new BaseDXWindow();
                this.loNarrationPrint.Content = this.biPrintPropertiesView;
                if (OptionName == "brGeneralMas58")
                {
                    // The size is set only in narration mode.
                    this.biPrintPropertiesView.Width = 300;
                    this.biPrintPropertiesView.Height = 160;
                    this.loNarrationPrint.Title = "Narration Details Printout";
                }
                else
                    this.loNarrationPrint.Title = "Cheque Bounce Master Printout";
                // The dialog's OK button is registered as its action control, and CrudBtn connects
                // it to BasicButtons_OkClick.
                this.loNarrationPrint._CurrActionControl = btnbasicOk;
                this.ccboOutputdevice.ItemsSource = OutTypes;
                this.ccboOutputdevice.DisplayMember = "oTypes";
                // Index 2 is "Window Preview", so the dialog opens with the preview device
                // selected.
                this.ccboOutputdevice.SelectedIndex = 2;
                CrudBtn();
                this.ccboOutputdevice.Focus();
                // The dialog is modal. It is closed from BasicButtons_OkClick after the request
                // has been sent.
                this.loNarrationPrint.ShowDialog();
            }
            else
            {
                AppControls.MessageHelper.Show("No records found for Print", "Print");
            }
        }
        private void CrudBtn()
        {
            // The OK delegate is reassigned on every print click, so only one handler is active at
            // a time.
            btnbasicOk.OkFunc = () =>
            {
                //1. OkFunc
                BasicButtons_OkClick();
                return true;
            };

        }
        private void BasicButtons_OkClick()
        {
            // A file name is required only for File (index 1). Only a lone "."
            // is rejected, so names with an extension still pass.
            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                AppControls.MessageHelper.Show("Insert file name", "Empty File Name", ctxtFilename);
                return;
            }
            else if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text == ".")
            {
                AppControls.MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
                return;
            }
            //select output Device 
            // 1. printout 2. file 3. preview 4. dos preview

            int lnCnt;
            // The copy count is read only for Print (0) and File (1). The preview devices always
            // use 1.
            if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1))
                lnCnt = Convert.ToInt32(nspnTotcopies.Value);
            else
                lnCnt = 1;

            // The window preview goes to the report service, which returns XML for a report. The
            // other devices go to the master service, which returns data for the print factory.
            if (ccboOutputdevice.SelectedIndex == 2)
            {
                mWinRep = ServiceFactory.CreateMyReportsClient();
                mWinRep.getDosNarrMastCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosNarrMastCompletedEventArgs>(mWinRep_getDosNarrMastCompleted);
                // The file name, copy count and device index are sent as they are, so the service
                // receives the same index the completion handler later checks.
                mWinRep.getDosNarrMastAsync(ctxtFilename.Text, lnCnt, ccboOutputdevice.SelectedIndex, CurrentCompany.Telnofen, null);
                // The dialog closes as soon as the request is sent, and the loading flag stays set
                // until the completion handler runs.
                IsLoading = true; loNarrationPrint.Close();
            }
            else
            {
                //Call the Printing Web Methods
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getDosNarrMastCompleted += new EventHandler<FenraTo.MasterProxy.getDosNarrMastCompletedEventArgs>(mdosPrint_getDosNarrMastCompleted);
                // Both services take the same arguments. Only the proxy and the completion handler
                // differ.
                mClient.getDosNarrMastAsync(ctxtFilename.Text, lnCnt, ccboOutputdevice.SelectedIndex, CurrentCompany.Telnofen, null);
                IsLoading = true; loNarrationPrint.Close();
            }
        }
        /// <summary>
        /// To save data for narration master
        /// </summary>
        private void btnBasic_SaveClick()
        {

            //Check Narration
            if (string.IsNullOrEmpty(ctxtNarrationCode.Text))
            {
                //Cancel Save
                btnBasic.CancelTransaction();
                // The checks run in order, and the first one that fails cancels the button bar
                // transaction, shows a message, focuses the given field and returns. Reason name
                // and reason short name are required only in cheque bounce mode, and the first
                // narration line only in narration mode.
                AppControls.MessageHelper.Show("Narration Code cannot be Left Empty", "Empty Narration Code", ctxtNarrationCode);
                return;
            }
            else if (string.IsNullOrEmpty(ctxtResonName.Text) && OptionName == "brGeneralMas2288")
            {
                //Cancel Save
                btnBasic.CancelTransaction();
                AppControls.MessageHelper.Show("Resone Name cannot be Left Empty", "Empty Reason Name Problem", ctxtResonName);
                return;
            }
            else if (string.IsNullOrEmpty(ctxtResonShortName.Text) && OptionName == "brGeneralMas2288")
            {
                //Cancel Save
                btnBasic.CancelTransaction();
                AppControls.MessageHelper.Show("Resone Short Name cannot be Left Empty", "Empty Reason Short Name Problem", ctxtResonName);
                return;
            }
            else if (string.IsNullOrEmpty(ctxtNarration1.Text) && OptionName == "brGeneralMas58")
            {
                //Cancel Save
                btnBasic.CancelTransaction();
                AppControls.MessageHelper.Show("Narration cannot be Left Empty", "Empty Narration Problem", ctxtNarration1);
                return;
            }
            else if (ctxtNarrationCode.Text.StartsWith(" "))
            {
                //Cancel Save
                btnBasic.CancelTransaction();
                AppControls.MessageHelper.Show("Narration Code cannot start with Space", "Empty Narration Problem", ctxtNarrationCode);
                return;
            }
            else if (ctxtNarration1.Text.StartsWith(" ") && OptionName == "brGeneralMas58")
            {
                //Cancel Save
                btnBasic.CancelTransaction();
                AppControls.MessageHelper.Show("Narration cannot start with Space", "Empty Narration Problem", ctxtNarration1);
                return;
            }
            else
            {

                // Only narration mode checks the local list for a duplicate code, and only on
                // insert.
                if (OptionName == "brGeneralMas58")
                {
                    //If CRUD State Equals to New Mode then Check for the same Narration Code already Exist or not
                    if (Convert.ToString(CurrCRUDState) == "Inserted")
                    {
                        // The comparison is exact and case-sensitive: "ab" does not match an
                        // existing "AB".
                        var lstMatch = _Narration.Where(NarrMatch => NarrMatch.CODE == ctxtNarrationCode.Text).ToList();
                        if (lstMatch.Count > 0)
                        {
                            //Cancel Save
                            btnBasic.CancelTransaction();
                            AppControls.MessageHelper.Show("Narration Code " + ctxtNarrationCode.Text + " already exist", "Instrument Type", ctxtNarrationCode);
                            return;
                        }
                    }

                }
                //Raise Save event to Save the Details
                if (!string.IsNullOrWhiteSpace(ctxtNarrationCode.Text))
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.ExProcNarrtionMastCompleted += mProcMaster_ExProcNarrtionMastCompleted;
                    // The action letter goes inside the param, and the full state string and
                    // option code are sent alongside it.
                    mClient.ExProcNarrtionMastAsync(Assign(), Convert.ToString(CurrCRUDState),OptionName,null);
                    // The completion handler clears the loading flag, commits or cancels the
                    // transaction, and reloads the list.
                    IsLoading = true;
                }
            }
        }

        /// <summary>
        /// To Delete Narration Master
        /// </summary>
        private void btnBasic_DeleteClick()
        {  
            // Delete sends the fields currently shown, with CurrCRUDState set to "Deleted",
            // through the same service call as save. The service gets no separate record key.
            if (OptionName == "brGeneralMas58")
            {
                // Count is read before the null check, so this check relies on the list not being
                // null.
                if (_Narration.Count > 0 && _Narration != null)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.ExProcNarrtionMastCompleted += mProcMaster_ExProcNarrtionMastCompleted;
                    mClient.ExProcNarrtionMastAsync(Assign(), Convert.ToString(CurrCRUDState),OptionName,null);
                    IsLoading = true;
                }
                else
                {
                    btnBasic.CancelTransaction();
                    // An empty list cancels the transaction that the Delete click opened.
                    AppControls.MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem", btnBasic);
                    return;
                }
            }
            if (OptionName == "brGeneralMas2288")
            {
                if (_Chqbouncemaster.Count > 0 && _Chqbouncemaster != null)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.ExProcNarrtionMastCompleted += mProcMaster_ExProcNarrtionMastCompleted;
                    mClient.ExProcNarrtionMastAsync(Assign(), Convert.ToString(CurrCRUDState), OptionName, null);
                    IsLoading = true;
                }
                else
                {
                    btnBasic.CancelTransaction();
                    AppControls.MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem", btnBasic);
                    return;
                }
            }
        }

        /// <summary> 
        ///  To Assign values to the object using in Stored Procedure
        /// </summary>
        private NarrationParam Assign()
        {
            // Builds a new param object on each call, so no values carry over from an earlier
            // save.
            NarrParam = new NarrationParam();
            if (OptionName == "brGeneralMas58")
            {
                NarrParam.icfirmnumber = CurrentCompany.Firmnumber;
                // An empty code is sent as a single space. Save has already rejected empty codes,
                // so this applies to delete.
                NarrParam.icnarratcode = ctxtNarrationCode.Text == string.Empty ? " " : ctxtNarrationCode.Text;
                NarrParam.icnarration1 = ctxtNarration1.Text;
                NarrParam.icnarration2 = ctxtNarration2.Text;
                NarrParam.icnarration3 = ctxtNarration3.Text;
                NarrParam.icnarration4 = ctxtNarration4.Text;
                if (!string.IsNullOrWhiteSpace(CurrCRUDState))
                    NarrParam.icuact = Convert.ToString(CurrCRUDState).Substring(0, 1);
                // The purpose is sent as the combo's text, not as its selected value.
                NarrParam.icpurpose = cboPurpose.Text;
            }
            else if (OptionName == "brGeneralMas2288")
            {
                NarrParam.icfirmnumber = CurrentCompany.Firmnumber;
                // The financial year is set only in cheque bounce mode.
                NarrParam.icfinancialyear = CurrentCompany.FinancialYear;
                NarrParam.icreasonname = ctxtResonName.Text;
                NarrParam.icreasonshortname = ctxtResonShortName.Text;
                NarrParam.icnarratcode = ctxtNarrationCode.Text;
                NarrParam.icnarration1 = ctxtNarration1.Text;
                NarrParam.icnarration2 = ctxtNarration2.Text;
                NarrParam.icnarration3 = ctxtNarration3.Text;
                NarrParam.icnarration4 = ctxtNarration4.Text;
                // A checked box converts to 1 and an unchecked one to 0.
                NarrParam.indefaultermarking = Convert.ToInt16(chkDefaultMark.EditValue);
                // The charge amount is converted from the editor's value to double. An amount of 0
                // is sent as 0.
                NarrParam.inchargeamount = Convert.ToDouble(ntxtChargamt.EditValue);
                NarrParam.icpostingaccount = ctxtPostingAcc.Text;
                if (!string.IsNullOrWhiteSpace(CurrCRUDState))
                    NarrParam.icuact = Convert.ToString(CurrCRUDState).Substring(0, 1);
            }
            return NarrParam;
        } 
        #endregion

        /// <summary>
        /// The space key opens the output device list if it is closed and closes it if it is open.
        /// </summary>
        private void AllCombOutput_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboOutputdevice.IsPopupOpen)
                {
                    ccboOutputdevice.ClosePopup();
                }
                else
                {
                    ccboOutputdevice.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Enables the inputs each device uses: Print (0) enables only the copy count, File (1)
        /// enables the file name and the copy count, and both previews (2 and 3) disable both.
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboOutputdevice.SelectedIndex == 0)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 1)
            {
                ctxtFilename.IsEnabled = true;
                nspnTotcopies.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 2)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }
            if (ccboOutputdevice.SelectedIndex == 3)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }
        }

        /// <summary>
        /// The posting account is editable only while the amount field is editable and the amount
        /// is above 0. For example, 150 unlocks it and 0 locks it.
        /// </summary>
        private void ntxtChargamt_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!ntxtChargamt.IsReadOnly)
            {
                if (ntxtChargamt.Value > 0)
                {
                    ctxtPostingAcc.IsReadOnly = false;
                }
                else
                {
                    ctxtPostingAcc.IsReadOnly = true;
                }
            }
        }

        /// <summary>
        /// The combo index is used directly as the list index.
        /// </summary>
        private void ccboNarationCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboNarationCode.SelectedIndex != 0)
            {
                int lnSelIndex = ccboNarationCode.SelectedIndex;
                // ln_RecNo is zero-based here, and the pager box shows one more than it. For
                // example, index 4 shows "5".
                ln_RecNo = lnSelIndex;
                FetchingRecord(lnSelIndex);

                myPager._CurrRec = ln_RecNo;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);

            }
            // The text box returns whether or not a record was loaded.
            layoutComboCode.Visibility = System.Windows.Visibility.Collapsed;
            layoutTextCode.Visibility = System.Windows.Visibility.Visible;
        }

        private void ccboNarationCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // A SelectedIndex of -1 means nothing was picked. In that case the fields keep the
            // record already shown.
            if (ccboNarationCode.SelectedIndex != -1)
            {
                int lnSelIndex = ccboNarationCode.SelectedIndex;
                ln_RecNo = lnSelIndex;
                FetchingRecord(lnSelIndex);

                myPager._CurrRec = ln_RecNo;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);

            }
            layoutComboCode.Visibility = System.Windows.Visibility.Collapsed;
            layoutTextCode.Visibility = System.Windows.Visibility.Visible;
        }
        private void mSearchBox_GridEnterClicked(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The Enter key and a double click share one handler, which reads the focused row and
            // not the event arguments.
            mSearchBox_GridDoubleClickHandler(mSearchBox.GridControl.View.FocusedRowHandle);
        }

        private void mSearchBox_GridRowDoubleClicked(object sender, RowDoubleClickEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(mSearchBox.GridControl.View.FocusedRowHandle);
        }

        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // While a record is being added or edited, choosing a row is refused, so the fields
            // are not overwritten.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                AppControls.MessageHelper.Show("Add Or Edit Mode On", "Mode On");
                return;
            }
            // The switch to the first tab is queued on the dispatcher, so it runs after this
            // handler has finished.
            this.Dispatcher.BeginInvoke(new Action(delegate()
            {
                TabControl.SelectedIndex = 0;
            }));

            if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
            {
                // The row handle is mapped to the index in the bound list. The grid may be sorted
                // or filtered, so the row's position on screen can differ from its list index, and
                // FetchingRecord needs the list index.
                int SelectedRowIndex = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                //Fetching the Record from the Grid
                FetchingRecord(SelectedRowIndex);
                ln_RecNo = SelectedRowIndex;
                myPager._CurrRec = ln_RecNo;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
            }
        }
        private void ccboNarationCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboNarationCode.IsPopupOpen)
                {
                    ccboNarationCode.ClosePopup();
                }
                else
                {
                    ccboNarationCode.ShowPopup();
                }
            }
        }


        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            // Pager values start at 1 and list indexes at 0. For example, page 3 loads index 2.
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        private void mWinRep_getDosNarrMastCompleted(object sender, FenraTo.ReportDataProxy.getDosNarrMastCompletedEventArgs e)
        {
            try
            {
                // The handler removes itself first, so a later preview request does not fire it
                // twice.
                mWinRep.getDosNarrMastCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosNarrMastCompletedEventArgs>(mWinRep_getDosNarrMastCompleted);
                IsLoading = false;
                if (e.Result != null)
                {
                    // Nothing happens unless ErrorHandle reports no error. A null result shows the
                    // "no data" message instead.
                    if (DeCompressor.ErrorHandle(e.Error, ""))
                    {
                        // Unzips the returned file and extracts its XML.
                        DeCompressor.UnZipFile(e.Result, ".xml",false);
                        NarrationMastReport oNarrationMastReport = new NarrationMastReport();
                        // The report is told the file name without ".zip". For example,
                        // "narr123.zip" becomes "narr123".
                        oNarrationMastReport.Parameters["NarrXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        // Each parameter is filled in and then hidden, so the report does not ask
                        // the user for it.
                        oNarrationMastReport.Parameters["NarrXMLFile"].Visible = false;
                        oNarrationMastReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        oNarrationMastReport.Parameters["pcTelnoFen"].Visible = false;
                        oNarrationMastReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        oNarrationMastReport.Parameters["lcFinancialYear"].Visible = false;
                        oNarrationMastReport.Parameters["pcAddress"].Value = CurrentCompany.address1;
                        oNarrationMastReport.Parameters["pcAddress"].Visible = false;
                        // The report is handed to ReportModel together with this control.
                        new ReportModel(oNarrationMastReport, this, null);
                    }
                }
                else
                {
                    IsLoading = false;
                    // The loading flag is cleared before the message is shown.
                    AppControls.MessageHelper.Show("No Data Exsit for the Code Selected by You", "Incorrect Data Input", ccboOutputdevice);
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Any exception is logged with the method name, and the loading flag is cleared.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mdosPrint_getDosNarrMastCompleted(object sender, FenraTo.MasterProxy.getDosNarrMastCompletedEventArgs e)
        {
            try
            {
                // The handler is removed from the current mClient. This works only if no other
                // call has replaced mClient since the request was sent.
                mClient.getDosNarrMastCompleted -= new EventHandler<FenraTo.MasterProxy.getDosNarrMastCompletedEventArgs>(mdosPrint_getDosNarrMastCompleted);
                IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error, ""))
                    {
                        // The device index is read again from the combo, which still holds the
                        // value it had when OK was clicked. Each device maps to its own print
                        // factory mode: 0 prints directly, 1 writes a DOS file and 3 shows a DOS
                        // preview.
                        if (ccboOutputdevice.SelectedIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)PrintFactory.ePrintMode.PrintDirect, ccboOutputdevice,true);
                        }
                        else if (ccboOutputdevice.SelectedIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)PrintFactory.ePrintMode.DosFile, ccboOutputdevice,true);
                        }
                        else if (ccboOutputdevice.SelectedIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, (int)PrintFactory.ePrintMode.DosPreview, ccboOutputdevice,true);
                        }
                    }
                }
                else
                {
                    IsLoading = false;
                    AppControls.MessageHelper.Show("No Data Exsit for the Code Selected by You", "Incorrect Data Input", ccboOutputdevice);
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            //Just to set the service to null,so that we can call again
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Handles the loaded cheque bounce list. It enables the pager, fills the list and the
        /// first record, makes the fields read-only again, and returns to add mode after an insert.
        /// </summary>
        private void mClient_getChqbouncemasterCompleted(object sender, getChqbouncemasterCompletedEventArgs e)
        {
            try
            {
                myPager.IsEnabled = true;
                IsLoading = false;
                mContainer = null;
                //Remove the event after completion of call
                mClient.getNarrtionMasterDetailsCompleted -= new EventHandler<getNarrtionMasterDetailsCompletedEventArgs>(mClient_getNarrtionMasterDetailsCompleted);
                // The list is read only if ErrorHandle passes and the result unpacks into
                // mContainer. The first container item holds the serialized list.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out mContainer))
                {
                    // Passes the role value returned with the data to the button bar.
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _Chqbouncemaster = DeCompressor.Execute<List<ChqbouncemasterSC>>(mContainer[0].ListItem);
                    ln_MaxRecNo = _Chqbouncemaster.Count;
                    // The pager is sized to the number of records.
                    myPager.InitializePager(ln_MaxRecNo);
                    ln_RecNo = 1;
                    // A reload always ends with the fields read-only and the purpose combo
                    // disabled, which is the view state before any click.
                    ReadOnlyProp(true);
                    cboPurpose.IsEnabled = false;
                    if (_Chqbouncemaster != null && _Chqbouncemaster.Count > 0)
                    {
                        // The first record is shown after each load. An empty list clears all
                        // fields, sets the amount to 0 and clears the checkbox.
                        this.ctxtNarrationCode.Text = _Chqbouncemaster.FirstOrDefault().CNARRATCODE;
                        this.ctxtResonName.Text = _Chqbouncemaster.FirstOrDefault().CREASONNAME;
                        this.ctxtResonShortName.Text = _Chqbouncemaster.FirstOrDefault().CREASONSHORTNAME;
                        this.ctxtNarration1.Text = _Chqbouncemaster.FirstOrDefault().CNARRATION1;
                        this.ctxtNarration2.Text = _Chqbouncemaster.FirstOrDefault().CNARRATION2;
                        this.ctxtNarration3.Text = _Chqbouncemaster.FirstOrDefault().CNARRATION3;
                        this.ctxtNarration4.Text = _Chqbouncemaster.FirstOrDefault().CNARRATION4;
                        this.ntxtChargamt.EditValue = _Chqbouncemaster.FirstOrDefault().NCHARGEAMOUNT;
                        this.ctxtPostingAcc.Text = _Chqbouncemaster.FirstOrDefault().CPOSTINGACCOUNT;
                        this.chkDefaultMark.EditValue = _Chqbouncemaster.FirstOrDefault().NDEFAULTERMARKING;
                    }
                    else
                    {
                        ctxtNarrationCode.Text = ctxtResonName.Text = ctxtResonShortName.Text = ctxtNarration1.Text = ctxtNarration2.Text = ctxtNarration3.Text = ctxtNarration4.Text = ctxtPostingAcc.Text = String.Empty;
                        ntxtChargamt.EditValue = 0; chkDefaultMark.EditValue = false;
                    }
                    // CurrCRUDState is still "Inserted" after a successful insert, so the form
                    // goes back to a blank entry once the reload finishes.
                    if (Convert.ToString(CurrCRUDState) == "Inserted")
                        AddFunction();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void mProcMaster_ExProcNarrtionMastCompleted(object sender, ExProcNarrtionMastCompletedEventArgs e)
        {
            try
            {
                // The loading flag is cleared before the result is checked.
                IsLoading = false;
                this.mClient.ExProcNarrtionMastCompleted -= new EventHandler<ExProcNarrtionMastCompletedEventArgs>(mProcMaster_ExProcNarrtionMastCompleted);
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // The message uses the state string. For example, an update shows "Record
                    // Updated Successfully.".
                    AppControls.MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", OptionName == "brGeneralMas58" ? "Narration Master" : "Cheque Bonuce Master", ctxtNarrationCode);
                    // Inserting keeps the form in add mode with cleared fields for the next entry,
                    // and the transaction is cancelled rather than committed. Update and delete
                    // commit. Every successful save reloads the local list, and after an insert
                    // the reload returns the form to add mode.
                    FillViewData();
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {

                        btnBasic.CommitTransaction();//Added for Transaction

                        // The state is cleared only after an update or a delete. After an insert
                        // it stays "Inserted".
                        CurrCRUDState = string.Empty;
                    }

                    else
                    {
                        AddFunction();
                        btnBasic.CancelTransaction();//Added for Transaction
                    }
                }
                else
                {
                    // A failed call cancels the transaction and puts the focus back on the code
                    // field. CurrCRUDState stays as it was, so the user can correct the entry and
                    // save again.
                    btnBasic.CancelTransaction();//Added for Transaction
                    ctxtNarrationCode.Focus();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }



        #region MaterServiceMethod
        /// <summary>
        /// Handles the loaded narration list. It follows the same steps as the cheque bounce
        /// handler: fill the list and pager, make the fields read-only, show the first record, and
        /// return to add mode after an insert.
        /// </summary>
        private void mClient_getNarrtionMasterDetailsCompleted(object sender, getNarrtionMasterDetailsCompletedEventArgs e)
        {
            try
            {
                myPager.IsEnabled = true;
                IsLoading = false;
                mContainer = null;
                //Remove the event after completion of call
                mClient.getNarrtionMasterDetailsCompleted -= new EventHandler<getNarrtionMasterDetailsCompletedEventArgs>(mClient_getNarrtionMasterDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out mContainer))
                {
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    // The list is replaced as a whole, so indexes held by the pager, search combo
                    // or browse grid refer to the new list.
                    _Narration = DeCompressor.Execute<List<getNarrationmaster>>(mContainer[0].ListItem);

                    ln_MaxRecNo = _Narration.Count;
                    myPager.InitializePager(ln_MaxRecNo);
                    ln_RecNo = 1;
                    ReadOnlyProp(true);
                    cboPurpose.IsEnabled = false;
                    if (_Narration != null && _Narration.Count > 0)
                    {
                        this.ctxtNarrationCode.Text = _Narration.FirstOrDefault().CODE;
                        // The combo is cleared before its text is set to the first record's
                        // purpose.
                        this.cboPurpose.Clear();
                        this.cboPurpose.Text = _Narration.FirstOrDefault().PURPOSE;
                        this.ctxtNarration1.Text = _Narration.FirstOrDefault().NARRATION1;
                        this.ctxtNarration2.Text = _Narration.FirstOrDefault().NARRATION2;
                        this.ctxtNarration3.Text = _Narration.FirstOrDefault().NARRATION3;
                        this.ctxtNarration4.Text = _Narration.FirstOrDefault().NARRATION4;

                    }
                    else
                    {
                        // An empty list clears the code, purpose and narration fields.
                        ctxtNarrationCode.Text = cboPurpose.Text = ctxtNarration1.Text = ctxtNarration2.Text = ctxtNarration3.Text = ctxtNarration4.Text = string.Empty;
                    }
                    if (Convert.ToString(CurrCRUDState) == "Inserted")
                        AddFunction();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Browse Grid Right Button Menu
        /// <summary>
        /// Returns the screen's display title for the current mode, or an empty string for any
        /// other option code.
        /// </summary>
        public string GetTitle()
        {
            string lcTitle = string.Empty;
            if (OptionName == "brGeneralMas58")
                lcTitle ="Narration Master";
            else if (OptionName == "brGeneralMas2288")
                lcTitle = "Cheque Bounce Master";
            return lcTitle;
        }

        #endregion

        #region BaseControl Members

        /// <summary>
        /// Sets the tab header from the option code it is given. Any other code leaves the header
        /// unset.
        /// </summary>
        private void GetTabHeader(string OptionName)
        {
            if (OptionName == "brGeneralMas58")
                this.TabHeader = "Narration Master";
            else if (OptionName == "brGeneralMas2288")
                this.TabHeader = "Cheque Bounce master";
        }

        /// <summary>
        /// Gets the Default focusable control.
        /// </summary>
        public Control DefaultFocusableControl
        {
            // The button bar is the control that gets focus by default.
            get { return this.btnBasic; }
        }

        /// <summary>
        /// Clears and Dispose the Resources.
        /// </summary>
        public void Dispose()
        {
            // Dispose removes every handler this class attaches and aborts each service client
            // that is not null, then sets the fields to null. The control should not be used after
            // this, since myPager and the lists are null.
            if (mClient != null)
            {
                mClient.getNarrtionMasterDetailsCompleted -= new EventHandler<getNarrtionMasterDetailsCompletedEventArgs>(mClient_getNarrtionMasterDetailsCompleted);
                mClient.getChqbouncemasterCompleted -= new EventHandler<getChqbouncemasterCompletedEventArgs>(mClient_getChqbouncemasterCompleted);
                mClient.getDosNarrMastCompleted -= new EventHandler<FenraTo.MasterProxy.getDosNarrMastCompletedEventArgs>(mdosPrint_getDosNarrMastCompleted);
                mClient.ExProcNarrtionMastCompleted -= new EventHandler<ExProcNarrtionMastCompletedEventArgs>(mProcMaster_ExProcNarrtionMastCompleted);
                // Aborts the client after its handlers are removed, so no completion reaches this
                // control afterwards.
                mClient.Abort();mClient = null;
            }
            if (mWinRep != null)
            {
                mWinRep.getDosNarrMastCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosNarrMastCompletedEventArgs>(mWinRep_getDosNarrMastCompleted);
                mWinRep.Abort(); mWinRep = null;
            }
            if (mOptionHistory != null)
            {
                // This client is aborted before its handler is removed.
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);
            if (mSearchBox != null)
            {
                // Only the window held in mSearchBox is unhooked.
                mSearchBox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridRowDoubleClicked);
                mSearchBox.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                mSearchBox = null;
            }
            ccboNarationCode.KeyDown -= ccboNarationCode_KeyDown;
            ccboNarationCode.PopupClosed -= new ClosePopupEventHandler(ccboNarationCode_PopupClosed);
            ccboNarationCode.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ccboNarationCode_SelectedIndexChanged);
            ntxtChargamt.EditValueChanged -= new EditValueChangedEventHandler(ntxtChargamt_EditValueChanged);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            // Clearing OptionName means every mode check afterwards matches neither code.
            CurrCRUDState = null;
            OptionName = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            _Narration = null;
            _Chqbouncemaster = null;
            _Purpusetyp = null;
            OutTypes = null;
            lstShortcutInfo = null;
            mContainer = null;
            NarrParam = null;
            myPager = null;
            loNarrationPrint = null;
        }

        #endregion

        #region Helper Classes

        /// <summary>
        /// Purpose of a narration
        /// </summary>
        public class PurpuseType
        {
            /// <summary>
            /// The purpose combo uses this property as both its display member and its value
            /// member.
            /// </summary>
            public string PURPOSE { get; set; }
        }

        /// <summary>
        /// Output device of the printout
        /// </summary>
        public class Outputype
        {
            /// <summary>
            /// The output device combo uses this property as its display member.
            /// </summary>
            public string oTypes { get; set; }
        }

        #endregion
    }
}
#pragma warning restore 1591 // Missing XML comment for publicly visible type or member
