/*
 * Drives one editing screen for one of three flat master tables, chosen by the option string
 * passed to the constructor: instruments with an expiry day ("brGeneralMas51"), cheque bounce
 * boxes ("brGeneralMas2312") or HSN rows with four percentages ("brGeneralMas2661"). FillViewData
 * asks the master service for the chosen list, and its completion handler caches the rows, sizes
 * the pager and shows the first record; the pager and the browse grid then call FetchingRecord to
 * copy a cached row into the editors. Add, edit and delete go through delegates wired into the
 * btnBasic toolbar and set CurrCRUDState, whose first letter is sent to the service as the action
 * code. Service completions commit or cancel the toolbar transaction and reload or reset the
 * editors. A print dialog sends output to a printer, a file or a report preview.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using AppControls;
using FenraTo;
using FenraTo.CustomControl;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using TalteTra;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using System.IO;
using DevExpress.XtraPrinting;
using DevExpress.Services.Implementation;
using System.Drawing.Printing;
using System.Windows.Controls.Primitives;
using System.Data;
using System.Windows.Media.Animation;
using System.ComponentModel;
using DevExpress.XtraRichEdit;
using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.Parameters;
using System.Xml.Serialization;
using DevExpress.Xpf.Layout.Core;
using DevExpress.XtraRichEdit.Layout;
using FenraTo.Web.Reports;

namespace FenraTo.Master.GeneralMaster {
    public partial class InstrumentMaster : BaseControl {
        /// <summary>
        /// Instrument rows from the last successful load. Pager positions and browse-grid indexes
        /// are zero-based positions in this list, and the insert duplicate check scans it.
        /// </summary>
        List<getInstrumentMaster> _InstrumentMast = new List<getInstrumentMaster>();
        /// <summary>
        /// Cheque bounce box rows from the last load. Only filled and read when the option is
        /// "brGeneralMas2312".
        /// </summary>
        List<getCheqBounceBoxMaster> _ChqMast = new List<getCheqBounceBoxMaster>();
        /// <summary>
        /// HSN rows from the last load. Only filled and read when the option is "brGeneralMas2661".
        /// </summary>
        List<getHSNMaster> _HSNMast = new List<getHSNMaster>();
        /// <summary>
        /// Weekday names for the expiry-day combo. Filled only on the instrument branch of
        /// FillViewData. AddFunction and the edit handler bind it with oDayes as both display and
        /// value member.
        /// </summary>
        List<ExpiryDay> OutExpDay = new List<ExpiryDay>();
        /// <summary>
        /// Output device choices for the print dialog. Their order matters: index 0 Print, 1 File,
        /// 2 Window Preview, 3 Dos Preview, and every print handler tests SelectedIndex against
        /// these positions.
        /// </summary>
        List<Outputype> OutTypes = new List<Outputype>();
        /// <summary>
        /// Rows for the shortcut-key help grid, rebuilt by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Decompressed envelope from a load completion. Element 0 carries the serialized row list
        /// that is deserialized into the cached list.
        /// </summary>
        List<ListContainer> mContainer = null;

        /// <summary>
        /// Browse grid. Browse replaces it with a fresh instance each time, while Excel export
        /// configures and reuses whichever instance is current.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Print dialog window while it is open. The Closed delegate and Dispose clear it.
        /// </summary>
        BaseDXWindow dxWnd = null;
        /// <summary>
        /// Set to 1 after each load. Pager changes and grid double-clicks store a zero-based index
        /// here.
        /// </summary>
        int ln_RecNo = 1;
        /// <summary>
        /// Row count of the current list, passed to the pager so it knows how many records to page
        /// through.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Its first letter is the action code
        /// sent to the service, and the whole word appears in success messages such as "Record
        /// Updated Successfully.". It must be non-empty before Assign or a save call, because
        /// Substring(0, 1) throws on an empty string.
        /// </summary>
        String CurrCRUDState = String.Empty;
        /// <summary>
        /// OptionTyp picks the branch in nearly every method. The three role names are only placed
        /// in the shortcut help grid.
        /// </summary>
        String OptionTyp = String.Empty, AddRole = String.Empty, EditRole = String.Empty, DelRole = String.Empty;

        /// <summary>
        /// Excel export header, key field, colour style and result message. They are kept as fields
        /// only between the steps of btnBasic_ExcelClick, and Dispose nulls them.
        /// </summary>
        String sRepHdr = String.Empty;
        String lcFieldname = string.Empty;
        String lcColorStyle = string.Empty;
        String lcStr = string.Empty;

        #region Proxy

        /// <summary>
        /// Master service client. Most operations create a new one, subscribe a completion handler
        /// and start an async call. The load and ExProc handlers unsubscribe themselves when they
        /// run.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mInstDet = null;
        /// <summary>
        /// Report service client, used only for the Window Preview output device.
        /// </summary>
        FenraTo.ReportDataProxy.MyServiceClient mWindow = null;
        /// <summary>
        /// Client that logs browse and Excel actions. Its completion handler only unsubscribes
        /// itself.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        #endregion

        /// <summary>
        /// Sets up the screen for one option. InitializeComponent must run first, because every
        /// later step touches XAML controls. For the HSN option, the HSN layout replaces
        /// layoutGroup2. FillViewData then starts the async load, btnBasic becomes the current CRUD
        /// control, its delegates are wired, and the shortcut grid is built. Editors stay empty
        /// until the load completion arrives.
        /// </summary>
        public InstrumentMaster(string Option) {
            AllowMultipleInstance = false;
            InitializeComponent();

            OptionTyp = Option;

            // Only the HSN option uses lytHSNMaster. Every other option collapses it and keeps
            // layoutGroup2 visible.
            if (OptionTyp == "brGeneralMas2661") {
                lytHSNMaster.Visibility = System.Windows.Visibility.Visible;
                layoutGroup2.Visibility = System.Windows.Visibility.Collapsed;
            }
            else
                lytHSNMaster.Visibility = System.Windows.Visibility.Collapsed;

            FillViewData();
            _CurrCRUDControl = btnBasic;
            #region btnBasic

            CrudNavigation();
            #endregion

            #region  Shortcut Key Binding
            ShortCutBind();
            #endregion
        }

        /// <summary>
        /// Hooks each toolbar action to its handler. Every delegate returns true whatever happens,
        /// because the outcome of server work is reported later, when the service callbacks call
        /// CommitTransaction or CancelTransaction on btnBasic. Add, Edit and Delete record the mode
        /// in CurrCRUDState before their handler runs, so Save and the callbacks know which action
        /// is pending.
        /// </summary>
        private void CrudNavigation() {
            btnBasic.AddFunc = delegate
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick();
                return true;
            };
            btnBasic.EditFunc = delegate
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick();
                return true;
            };
            btnBasic.DeleteFunc = delegate
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick();
                return true;
            };
            // Save does not touch CurrCRUDState. It relies on the mode set earlier by Add, Edit or
            // Delete.
            btnBasic.SaveFunc = delegate
            {
                btnBasic_SaveClick();
                return true;
            };
            btnBasic.BrowseFunc = delegate
            {
                btnBasic_BrowseClick();
                return true;
            };
            btnBasic.ExcelFunc = delegate
            {
                btnBasic_ExcelClick();
                return true;
            };
            btnBasic.PrintFunc = delegate
            {
                btnBasic_PrintClick();
                return true;
            };
            // Cancel throws away unsaved edits by reloading from the server. FillViewData also
            // clears CurrCRUDState.
            btnBasic.CancelFunc = delegate
            {
                FillViewData();
                return true;
            };
            btnBasic.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };
            // The toolbar calls Validate as its validation step.
            btnBasic.ValidateFunc = Validate;
        }

        /// <summary>
        /// Runs MyValidationHelper over this control. The required flags that FillViewData clears
        /// decide which editors are exempt for the current option. On failure the validation error
        /// is shown and false is returned.
        /// </summary>
        private bool Validate() {
            if (!MyValidationHelper.IsValid(this, this)) {
                ShowValidationError();
                return false;
            }
            return true;
        }

        /// <summary>
        /// Setting the flag shows the shortcut grid built by ShortCutBind.
        /// </summary>
        private void InfoClick() {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the help rows for the shortcut grid. STr1 to STr3 hold the action, key and
        /// description, and STr4 the role name for Add, Edit and Delete. The HSN option uses one
        /// role name for all three and gets no Print row. The instrument and cheque options both
        /// get one.
        /// </summary>
        private void ShortCutBind() {
            lstShortcutInfo = new List<tbllds>(); AddRole = String.Empty; EditRole = String.Empty; DelRole = String.Empty;
            if (OptionTyp.Equals("brGeneralMas51")) {
                AddRole = "INSTRUMENTADD"; EditRole = "INSTRUMENTEDIT"; DelRole = "INSTRUMENTDEL";
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                AddRole = "CHEQUERETURNBOXMASTADD"; EditRole = "CHEQUERETURNBOXMASTEDIT"; DelRole = "CHEQUERETURNBOXMASTDEL";
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                AddRole = "HSNGSTMASTER"; EditRole = "HSNGSTMASTER"; DelRole = "HSNGSTMASTER";
            }
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = AddRole });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = EditRole });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = DelRole });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            // The HSN option omits the Print row. That option has its own print path in
            // btnBasic_PrintClick that skips the row-count check.
            if (!OptionTyp.Equals("brGeneralMas2661"))
                lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Starts an async reload for the current option. A new master client is created on every
        /// call. Editors that the option does not use lose their required flag so Validate ignores
        /// them, and their layout items are hidden. The matching completion handler is subscribed
        /// before the call. IsLoading stays true until that handler clears it.
        /// </summary>
        private void FillViewData() {
            mInstDet = ServiceFactory.CreateMasterClient();
            if (OptionTyp.Equals("brGeneralMas51")) {
                MyControlManager.SetIsRequired(ntxtHSNCode, false);
                MyControlManager.SetIsRequired(ntxtSACCode, false);
                MyControlManager.SetIsRequired(ctxtboxseries, false);
                layoutItem4.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem5.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem6.Visibility = System.Windows.Visibility.Collapsed;

                // Rebuilt on every reload, so the combo source always holds the seven days from
                // MONDAY to SUNDAY in that order.
                OutExpDay = new List<ExpiryDay>();
                OutExpDay.Add(new ExpiryDay() { oDayes = "MONDAY" }); OutExpDay.Add(new ExpiryDay() { oDayes = "TUESDAY" }); OutExpDay.Add(new ExpiryDay() { oDayes = "WEDNESDAY" });
                OutExpDay.Add(new ExpiryDay() { oDayes = "THURSDAY" }); OutExpDay.Add(new ExpiryDay() { oDayes = "FRIDAY" }); OutExpDay.Add(new ExpiryDay() { oDayes = "SATURDAY" }); OutExpDay.Add(new ExpiryDay() { oDayes = "SUNDAY" });

                // Clearing the mode here means commit paths that reload need no separate reset.
                CurrCRUDState = string.Empty;
                mInstDet.getInstrumentDetailsCompleted += mInstDet_getInstrumentDetailsCompleted;
                mInstDet.getInstrumentDetailsAsync();

            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                MyControlManager.SetIsRequired(ntxtHSNCode, false);
                MyControlManager.SetIsRequired(ntxtSACCode, false);
                MyControlManager.SetIsRequired(ctxtInsttyp, false);
                MyControlManager.SetIsRequired(ccboInstexpday, false);
                // The cheque option reuses the instrument layout with new headers. Printing is
                // turned off and the instrument and expiry-day items are hidden.
                layoutGroup1.Header = "Cheque Bounce Box";
                layoutGroup2.Header = "Cheque Bounce Box Master";
                btnBasic.ShowPrint = false;
                layoutItem2.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem3.Visibility = System.Windows.Visibility.Collapsed;

                CurrCRUDState = string.Empty;
                mInstDet.getChequeBounceBoxMasterCompleted += mInstDet_getChequeBounceBoxMasterCompleted;
                mInstDet.getChequeBounceBoxMasterAsync();
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                // The HSN option clears every non-HSN editor's required flag, including the
                // instrument and cheque fields.
                MyControlManager.SetIsRequired(ntxtHSNCode, false);
                MyControlManager.SetIsRequired(ntxtSACCode, false);
                MyControlManager.SetIsRequired(ctxtboxseries, false);
                MyControlManager.SetIsRequired(ctxtInsttyp, false);
                MyControlManager.SetIsRequired(ccboInstexpday, false);

                layoutGroup1.Header = "HSN Master Details";
                layoutGroup2.Header = "HSN Master Details";
                CurrCRUDState = string.Empty;

                // The completion handler unsubscribes itself, so repeated reloads do not stack
                // handlers.
                mInstDet.getHSNDetailsCompleted += mInstDet_getHSNDetailsCompleted;
                mInstDet.getHSNDetailsAsync();
            }
            IsLoading = true;
        }

        /// <summary>
        /// Packs the instrument editors into the service parameter. An empty instrument box becomes
        /// a single space, and other text is trimmed. The expiry day is sent exactly as shown in
        /// the combo. icuact is the first letter of the mode: "Updated" gives "U", "Deleted" gives
        /// "D".
        /// </summary>
        InstrumentMaterParam Assign() {
            return new InstrumentMaterParam {
                icFirmnumber = CurrentCompany.Firmnumber,
                icInstrument = ctxtInsttyp.Text == string.Empty ? " " : ctxtInsttyp.Text.Trim(),
                icExpiryday = ccboInstexpday.Text,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
            };
        }

        /// <summary>
        /// Puts the editors into entry state for a new record. The pager is disabled so paging
        /// cannot overwrite the input. Key fields are enabled and cleared, and defaults are set.
        /// The instrument option starts on index 0 (MONDAY). The cheque option starts with box-full
        /// 0 and one allowed entry. The HSN option starts with zero percentages. The insert
        /// callbacks call this again after each insert, so the screen is ready for the next entry.
        /// </summary>
        public void AddFunction() {
            myPager.IsEnabled = false;
            if (OptionTyp.Equals("brGeneralMas51")) {
                ctxtInsttyp.IsEnabled = true;
                ccboInstexpday.IsEnabled = true;
                ctxtInsttyp.Text = string.Empty;
                ccboInstexpday.Clear();
                // The combo is rebound on every add, because the load completion only sets its
                // text and never its source.
                ccboInstexpday.ItemsSource = OutExpDay;
                ccboInstexpday.DisplayMember = "oDayes";
                ccboInstexpday.ValueMember = "oDayes";
                ccboInstexpday.SelectedIndex = 0;

                // Focus is queued on the dispatcher so it runs after the editor becomes enabled
                // and laid out.
                Dispatcher.BeginInvoke(() => { ctxtInsttyp.Focus(); });
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                ctxtboxseries.IsEnabled = true;
                ctxtboxseries.Text = string.Empty;
                ChkBoxfull.IsEnabled = true;
                ChkBoxfull.EditValue = 0;
                spnTotalentrie.IsEnabled = true;
                spnTotalentrie.Value = 1;
                ctxtboxseries.Focus();
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                ntxtHSNCode.IsEnabled = true;
                ntxtSACCode.IsEnabled = true;
                spnCGSTPercentage.IsEnabled = true;
                spnSGSTPercentage.IsEnabled = true;
                spnIGSTPercentage.IsEnabled = true;
                spnUGSTPercentage.IsEnabled = true;

                // Chained assignment: both codes become empty and all four spin editors become
                // zero in one statement.
                ntxtHSNCode.Text = ntxtSACCode.Text = "";
                spnUGSTPercentage.Value = spnIGSTPercentage.Value = spnSGSTPercentage.Value = spnCGSTPercentage.Value = decimal.Zero;

                ntxtHSNCode.Focus();
            }
        }

        private void btnBasic_AddClick() {
            AddFunction();
        }

        /// <summary>
        /// Unlocks a loaded record for change. The key field (instrument name, box series, or the
        /// HSN and SAC codes) stays disabled, so only the dependent values can be edited. An empty
        /// cached list shows "No data for edit" anchored at the instrument box for every option.
        /// Unlike the other two options, the HSN branch does not disable the pager.
        /// </summary>
        private void btnBasic_EditClick() {
            if (OptionTyp.Equals("brGeneralMas51")) {
                if (_InstrumentMast != null && _InstrumentMast.Count > 0) {
                    myPager.IsEnabled = false;
                    ctxtInsttyp.IsEnabled = false;
                    ctxtInsttyp.IsEnabled = false;
                    ccboInstexpday.IsEnabled = true;

                    // The focus request is queued before the combo source is rebound. It runs
                    // after this handler returns, when the binding is already in place.
                    Dispatcher.BeginInvoke(() => { ccboInstexpday.Focus(); });
                    ccboInstexpday.ItemsSource = OutExpDay;
                    ccboInstexpday.DisplayMember = "oDayes";
                    ccboInstexpday.ValueMember = "oDayes";
                }
                else {
                    MessageHelper.Show("No data for edit", "No Record", ctxtInsttyp);
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                if (_HSNMast != null && _HSNMast.Count > 0) {
                    ntxtHSNCode.IsEnabled = false;
                    ntxtSACCode.IsEnabled = false;
                    spnCGSTPercentage.IsEnabled = true;
                    spnSGSTPercentage.IsEnabled = true;
                    spnIGSTPercentage.IsEnabled = true;
                    spnUGSTPercentage.IsEnabled = true;

                    spnCGSTPercentage.Focus();
                }
                else {
                    MessageHelper.Show("No data for edit", "No Record", ctxtInsttyp);
                }
            }

            else if (OptionTyp.Equals("brGeneralMas2312")) {
                if (_ChqMast != null && _ChqMast.Count > 0) {
                    myPager.IsEnabled = false;
                    ctxtboxseries.IsEnabled = false;
                    ChkBoxfull.IsEnabled = true;
                    spnTotalentrie.IsEnabled = true;
                    ChkBoxfull.Focus();
                }
                else {
                    MessageHelper.Show("No data for edit", "No Record", ctxtInsttyp);
                }
            }
            else {
            }
        }

        /// <summary>
        /// Copies one cached row into the editors, using a zero-based index. A negative index is
        /// clamped to 0. An index at or beyond the list count leaves the editors unchanged. For
        /// example, pager page 3 arrives as index 2 and shows the third row.
        /// </summary>
        public void FetchingRecord(Int32 nRecordNo) {
            if (nRecordNo < 0)
                nRecordNo = 0;
            if (OptionTyp.Equals("brGeneralMas51")) {
                if (nRecordNo < _InstrumentMast.Count) {
                    ctxtInsttyp.Text = _InstrumentMast[nRecordNo].INSTRUMENT;
                    ccboInstexpday.Text = _InstrumentMast[nRecordNo].EXPIRYDAY;
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                if (nRecordNo < _ChqMast.Count) {
                    ctxtboxseries.Text = _ChqMast[nRecordNo].CBOXSERIES;
                    ChkBoxfull.EditValue = _ChqMast[nRecordNo].NBOXFULL;
                    spnTotalentrie.Value = _ChqMast[nRecordNo].NTOTALENTRIESALLOWED;
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                if (nRecordNo < _HSNMast.Count) {
                    ntxtHSNCode.Text = Convert.ToString(_HSNMast[nRecordNo].NHSNCODE);
                    ntxtSACCode.Text = Convert.ToString(_HSNMast[nRecordNo].NSACCODE);
                    spnCGSTPercentage.Text = Convert.ToString(_HSNMast[nRecordNo].NCGSTPERCENT);
                    spnSGSTPercentage.Text = Convert.ToString(_HSNMast[nRecordNo].NSGSTPERCENT);
                    spnIGSTPercentage.Text = Convert.ToString(_HSNMast[nRecordNo].NIGSTPERCENT);
                    spnUGSTPercentage.Text = Convert.ToString(_HSNMast[nRecordNo].NUGSTPERCENT);
                }
            }


        }

        /// <summary>
        /// Configures the columns of the current mSearchBox for the active option. Each setter
        /// takes one positional value per column, so the nth header, width, type, field name,
        /// visibility and summary flag all describe the nth column. Call it after mSearchBox holds
        /// the instance to be shown and before Open.
        /// </summary>
        private void GenerateBrowseWindow() {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.Width = 350;
            mSearchBox.KeepPosition = false;
            if (OptionTyp.Equals("brGeneralMas51")) {
                mSearchBox.SetTitle("Browse Instrument Master");
                // Two columns, Instrument and Expiry Day, bound to the INSTRUMENT and EXPIRYDAY
                // properties of the cached rows.
                mSearchBox.SetFieldHeader("Instrument", "Expiry Day");
                mSearchBox.SetColumnWidth("120", "140");
                mSearchBox.SetDataType("C", "C");
                mSearchBox.SetFieldName("INSTRUMENT", "EXPIRYDAY");
                mSearchBox.SetColumnVisible("Y", "Y");
                mSearchBox.SetColumnSummary("N", "N");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                mSearchBox.SetTitle("Browse Cheque Bounce Box Master");
                mSearchBox.SetFieldHeader("Box Series", "Box Full", "Total Entries Allowed");
                mSearchBox.SetColumnWidth("140", "100", "100");
                mSearchBox.SetDataType("C", "N", "N");
                mSearchBox.SetFieldName("CBOXSERIES", "NBOXFULL", "NTOTALENTRIESALLOWED");
                mSearchBox.SetColumnVisible("Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }

            else if (OptionTyp.Equals("brGeneralMas2661")) {
                mSearchBox.SetTitle("Browse HSN Master Details");
                mSearchBox.SetFieldHeader("HSN Code", "SAC Code", "CGST Percentage", "SGST Percentage", "IGST Percentage", "UGST Percentage");
                mSearchBox.SetColumnWidth("100", "100", "100", "100", "100", "100");
                mSearchBox.SetDataType("N", "N", "N7", "N7", "N7", "N7", "N7", "N7");
                mSearchBox.SetFieldName("NHSNCODE", "NSACCODE", "NCGSTPERCENT", "NSGSTPERCENT", "NIGSTPERCENT", "NUGSTPERCENT");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }

        /// <summary>
        /// Opens a browse tab over the cached list without asking the server again. It logs the
        /// action through the option-history client, creates a fresh SearchBox, hooks its
        /// double-click to load the chosen row, adds it as a tab, configures the columns and binds
        /// the list. An empty or null list only shows "No Data For Browse".
        /// </summary>
        private void btnBasic_BrowseClick() {
            if (OptionTyp.Equals("brGeneralMas51")) {
                if (_InstrumentMast != null && _InstrumentMast.Count > 0) {
                    //Option History Info
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // The history call runs in the background. Its callback only unsubscribes the
                    // handler, so the browse does not wait for it.
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "Instument Master - Browser Click", 51);
                    //END
                    mSearchBox = new SearchBox();
                    mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                    AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    GenerateBrowseWindow();
                    mSearchBox.Open(true);
                    mSearchBox.GridControl.ItemsSource = _InstrumentMast;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                }
                else {
                    MessageHelper.Show("No Data For Browse", "No Data");
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                if (_ChqMast != null && _ChqMast.Count > 0) {
                    //Option History Info
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Master - General Master II", "ChequeBounceBoxMaster - Browser Click", 2312);
                    //END
                    mSearchBox = new SearchBox();
                    mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                    AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    GenerateBrowseWindow();
                    mSearchBox.Open(true);
                    mSearchBox.GridControl.ItemsSource = _ChqMast;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                }
                else {
                    MessageHelper.Show("No Data For Browse", "No Data");
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                if (_HSNMast != null && _HSNMast.Count > 0) {
                    //Option History Info
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    // The history call starts before its handler is attached. The handler only
                    // unsubscribes, so the browse does not depend on it.
                    mOptionHistory.OptionHistoryAsync("Master - General Master I", "HSN Master Details Click", 2312);
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    //END
                    mSearchBox = new SearchBox();
                    mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                    AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    GenerateBrowseWindow();
                    mSearchBox.Open(true);
                    mSearchBox.GridControl.ItemsSource = _HSNMast;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                }
                else {
                    MessageHelper.Show("No Data For Browse", "No Data");
                }
            }
        }

        /// <summary>
        /// Exports the cached list to Excel through the current search box. It configures and opens
        /// the box, binds the list for the active option, and exports when the grid shows rows. The
        /// box is closed afterwards either way. Unlike Browse, this does not create a new SearchBox
        /// and does not check the list for null first.
        /// </summary>
        private void btnBasic_ExcelClick() {
            GenerateBrowseWindow();
            mSearchBox.Open(true);
            if (OptionTyp.Equals("brGeneralMas51")) {
                //Option History Info
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "Instrument Master - Excel Click", 51);
                //END
                mSearchBox.GridControl.ItemsSource = _InstrumentMast;
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master II", "Cheque Bounce Box Master - Excel Click", 2312);
                mSearchBox.GridControl.ItemsSource = _ChqMast;
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "HSN Master Details - Excel Click", 2312);
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mSearchBox.GridControl.ItemsSource = _HSNMast;
            }
            // VisibleRowCount is read after binding, so an empty list shows the "No records found"
            // message and exports nothing.
            if (mSearchBox.GridControl.VisibleRowCount > 0) {
                this.Cursor = Cursors.Wait;
                // The ternaries test only for the instrument option. Every other option takes the
                // cheque-box header, key field and sheet names. For example, the instrument option
                // yields "Instrument Master Details For F.Y." followed by
                // CurrentCompany.FinancialYear.
                sRepHdr = OptionTyp.Equals("brGeneralMas51") ? "Instrument Master Details For F.Y." + CurrentCompany.FinancialYear : "Cheque Bounce Box Master Details For F.Y." + CurrentCompany.FinancialYear;
                lcFieldname = OptionTyp.Equals("brGeneralMas51") ? "INSTRUMENT" : "CBOXSERIES";
                lcColorStyle = "Cyan";
                // The export returns a message string. A non-blank result is shown to the user.
                // The wait cursor is reset afterwards.
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, OptionTyp.Equals("brGeneralMas51") ? "InstrumentMaster" : "GeneralMas2312", OptionTyp.Equals("brGeneralMas51") ? "InstrumentMaster" : "GeneralMas2312", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else {
                MessageHelper.Show("No records found for Export to Excel", "Message", btnBasic);
            }
            // The search box closes whether or not anything was exported.
            mSearchBox.Close();
        }

        /// <summary>
        /// Sends the pending insert, update or delete for the active option. The instrument option
        /// first re-enables the name box, then on insert rejects a name already in the cached list
        /// before calling ExProcInstrumentMast. The cheque and HSN options go straight to their
        /// service calls with the action letter. Each path sets IsLoading, and the completion
        /// handler settles the toolbar transaction.
        /// </summary>
        private void btnBasic_SaveClick() {
            if (OptionTyp.Equals("brGeneralMas51")) {
                ctxtInsttyp.IsEnabled = true;
                if (Convert.ToString(CurrCRUDState) == "Inserted") {
                    // With an empty cached list there is nothing to compare, so the insert is sent
                    // directly.
                    if (_InstrumentMast.Count > 0 && _InstrumentMast != null) {
                        // Both sides are trimmed and compared ordinally, so " Cash " matches
                        // "Cash" but "CASH" does not.
                        List<getInstrumentMaster> objmatch = _InstrumentMast.Where(InstruMatch => InstruMatch.INSTRUMENT.Trim() == ctxtInsttyp.Text.Trim()).ToList();
                        if (objmatch.Count > 0) {
                            // The transaction is cancelled before the message, so the toolbar
                            // leaves edit mode and the duplicate is never sent.
                            btnBasic.CancelTransaction();
                            MessageHelper.Show("Instrument Type already exist", "Instrument Type", ctxtInsttyp);
                            return;
                        }
                        else {
                            mInstDet = ServiceFactory.CreateMasterClient();
                            mInstDet.ExProcInstrumentMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs>(mProcMaster_ExProcInstrumentMastCompleted);
                            // Assign already carries the action letter. The second argument passes
                            // the full mode word as well.
                            mInstDet.ExProcInstrumentMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                            IsLoading = true;
                        }
                    }
                    else {
                        mInstDet = ServiceFactory.CreateMasterClient();
                        mInstDet.ExProcInstrumentMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs>(mProcMaster_ExProcInstrumentMastCompleted);
                        mInstDet.ExProcInstrumentMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                        IsLoading = true;
                    }
                }
                else {
                    mInstDet = ServiceFactory.CreateMasterClient();
                    mInstDet.ExProcInstrumentMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs>(mProcMaster_ExProcInstrumentMastCompleted);
                    mInstDet.ExProcInstrumentMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                    IsLoading = true;
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                mInstDet = ServiceFactory.CreateMasterClient();
                mInstDet.InsertUpdateChqBoxCompleted += new EventHandler<FenraTo.MasterProxy.InsertUpdateChqBoxCompletedEventArgs>(mInstDet_InsertUpdateChqBoxCompleted);
                // Box-full and total entries are sent as Int16. Convert.ToInt16 throws
                // OverflowException for values above 32767.
                mInstDet.InsertUpdateChqBoxAsync(ctxtboxseries.Text, Convert.ToInt16(ChkBoxfull.EditValue), Convert.ToInt16(spnTotalentrie.Value), CurrCRUDState.Substring(0, 1));
                IsLoading = true;
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                mInstDet = ServiceFactory.CreateMasterClient();
                mInstDet.InsertHSNDetailsCompleted += new EventHandler<MasterProxy.InsertHSNDetailsCompletedEventArgs>(mInstDet_InsertHSNDetailsCompleted);
                mInstDet.InsertHSNDetailsAsync(Convert.ToDouble(ntxtHSNCode.Text), Convert.ToDouble(ntxtSACCode.Text), Convert.ToDouble(spnCGSTPercentage.Text),
                                                Convert.ToDouble(spnSGSTPercentage.Text), Convert.ToDouble(spnIGSTPercentage.Text), Convert.ToDouble(spnUGSTPercentage.Text), CurrCRUDState.Substring(0, 1));
                IsLoading = true;
            }
        }

        /// <summary>
        /// Deletes the record currently shown, using the same service calls as save with action
        /// letter "D". The editor contents identify the row. With an empty list, every option shows
        /// a message, and only the HSN option also cancels the toolbar transaction.
        /// </summary>
        private void btnBasic_DeleteClick() {
            if (OptionTyp.Equals("brGeneralMas51")) {
                if (_InstrumentMast.Count > 0 && _InstrumentMast != null) {
                    mInstDet = ServiceFactory.CreateMasterClient();
                    mInstDet.ExProcInstrumentMastCompleted += new EventHandler<FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs>(mProcMaster_ExProcInstrumentMastCompleted);
                    mInstDet.ExProcInstrumentMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                    IsLoading = true;
                }
                else {
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                if (_ChqMast.Count > 0 && _ChqMast != null) {
                    mInstDet = ServiceFactory.CreateMasterClient();
                    mInstDet.InsertUpdateChqBoxCompleted += new EventHandler<FenraTo.MasterProxy.InsertUpdateChqBoxCompletedEventArgs>(mInstDet_InsertUpdateChqBoxCompleted);
                    mInstDet.InsertUpdateChqBoxAsync(ctxtboxseries.Text, Convert.ToInt16(ChkBoxfull.EditValue), Convert.ToInt16(spnTotalentrie.Value), CurrCRUDState.Substring(0, 1));
                    IsLoading = true;
                }
                else {
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                }
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                if (_HSNMast.Count > 0 && _HSNMast != null) {
                    // The pager is disabled so the shown row cannot change while the delete is in
                    // flight.
                    myPager.IsEnabled = false;
                    mInstDet = ServiceFactory.CreateMasterClient();
                    mInstDet.InsertHSNDetailsCompleted += new EventHandler<MasterProxy.InsertHSNDetailsCompletedEventArgs>(mInstDet_InsertHSNDetailsCompleted);
                    mInstDet.InsertHSNDetailsAsync(Convert.ToDouble(ntxtHSNCode.Text), Convert.ToDouble(ntxtSACCode.Text), Convert.ToDouble(spnCGSTPercentage.Text),
                                                    Convert.ToDouble(spnSGSTPercentage.Text), Convert.ToDouble(spnIGSTPercentage.Text), Convert.ToDouble(spnUGSTPercentage.Text), CurrCRUDState.Substring(0, 1));
                    IsLoading = true;
                }
                else {
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                    btnBasic.CancelTransaction();
                }
            }
        }

        #region Method Call Back
        /// <summary>
        /// Handles the reply to an HSN insert, update or delete. On the ErrorHandle success path it
        /// reports the mode. For update or delete it reloads, commits and clears the mode. For
        /// insert it cancels the transaction and calls AddFunction, so the editors clear while
        /// CurrCRUDState stays "Inserted" and the next save inserts again. An error with a message
        /// also cancels, and any exception cancels and is logged.
        /// </summary>
        private void mInstDet_InsertHSNDetailsCompleted(object sender, MasterProxy.InsertHSNDetailsCompletedEventArgs e) {
            try {
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "")) {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "HSN Master Details", ctxtboxseries);
                    if (Convert.ToString(CurrCRUDState) != "Inserted") {
                        FillViewData();
                        btnBasic.CommitTransaction();
                        CurrCRUDState = string.Empty;
                    }
                    else {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
                // This second check cancels the transaction when the reply carries an error
                // message, which the success branch above does not handle.
                if (e.Error != null && !String.IsNullOrWhiteSpace(e.Error.Message))
                    btnBasic.CancelTransaction();
                Dispatcher.BeginInvoke(() => { ntxtHSNCode.Focus(); });
            }
            catch (Exception ex) {
                btnBasic.CancelTransaction();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The history result is not used. The handler only detaches itself so the client does not
        /// keep the subscription.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e) {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Finishes an HSN load. It re-enables the pager, detaches itself and locks all HSN editors
        /// in view mode. It then unpacks the envelope, applies the role buttons, caches the rows
        /// and sizes the pager. For example, 12 rows give InitializePager(12) and the first row in
        /// the editors. With no rows, every editor shows "0" and "No Data Found" appears.
        /// </summary>
        private void mInstDet_getHSNDetailsCompleted(object sender, MasterProxy.getHSNDetailsCompletedEventArgs e) {
            try {
                myPager.IsEnabled = true;
                mInstDet.getHSNDetailsCompleted -= new EventHandler<MasterProxy.getHSNDetailsCompletedEventArgs>(mInstDet_getHSNDetailsCompleted);
                IsLoading = false;

                ntxtHSNCode.IsEnabled = false;
                ntxtSACCode.IsEnabled = false;
                spnCGSTPercentage.IsEnabled = false;
                spnSGSTPercentage.IsEnabled = false;
                spnIGSTPercentage.IsEnabled = false;
                spnUGSTPercentage.IsEnabled = false;

                mContainer = null;
                // When Execute reports failure, the cached list, pager and editors keep their
                // previous values. The editors are already locked.
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer)) {
                    // The reply's RoleButton value decides which toolbar buttons this user may
                    // use.
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _HSNMast = DeCompressor.Execute<List<getHSNMaster>>(mContainer[0].ListItem, "");
                    ln_MaxRecNo = _HSNMast.Count; myPager.InitializePager(ln_MaxRecNo); ln_RecNo = 1;
                    if (_HSNMast != null && _HSNMast.Count > 0) {
                        ntxtHSNCode.Text = Convert.ToString(_HSNMast.FirstOrDefault().NHSNCODE);
                        ntxtSACCode.Text = Convert.ToString(_HSNMast.FirstOrDefault().NSACCODE);
                        spnCGSTPercentage.Text = Convert.ToString(_HSNMast.FirstOrDefault().NCGSTPERCENT);
                        spnSGSTPercentage.Text = Convert.ToString(_HSNMast.FirstOrDefault().NSGSTPERCENT);
                        spnIGSTPercentage.Text = Convert.ToString(_HSNMast.FirstOrDefault().NIGSTPERCENT);
                        spnUGSTPercentage.Text = Convert.ToString(_HSNMast.FirstOrDefault().NUGSTPERCENT);
                    }
                    else {
                        ntxtHSNCode.Text = "0";
                        ntxtSACCode.Text = "0";
                        spnCGSTPercentage.Text = "0";
                        spnSGSTPercentage.Text = "0";
                        spnIGSTPercentage.Text = "0";
                        spnUGSTPercentage.Text = "0";
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the Window Preview report. It detaches itself, unzips the returned archive to an
        /// XML file, and builds InstrumentMatReport with that file name, the company phone,
        /// financial year and two-line address as hidden parameters. A null result or an error
        /// leaves nothing shown.
        /// </summary>
        void mWindow_getDosInstMastCompleted(object sender, FenraTo.ReportDataProxy.getDosInstMastCompletedEventArgs e) {

            try {
                mWindow.getDosInstMastCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosInstMastCompletedEventArgs>(mWindow_getDosInstMastCompleted);
                IsLoading = false;
                if (e.Result != null) {
                    if (DeCompressor.ErrorHandle(e.Error, "")) {
                        // Extracting File name from result of operation.
                        String xmlFilename = e.p_OutputType;
                        // The report reads its data from the XML file unzipped here, so this must
                        // happen before the report is built.
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        // instantiate the report object and set up values 
                        var report = new InstrumentMatReport();
                        report.Parameters["IMXMLFile"].Value = xmlFilename;
                        report.Parameters["IMXMLFile"].Visible = false;
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["pcTelnoFen"].Visible = false;
                        report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["lcFinancialYear"].Visible = false;
                        report.Parameters["pcAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        report.Parameters["pcAddress"].Visible = false;

                        // Creating the ReportModel is enough to present the report. The instance
                        // is not kept.
                        new ReportModel(report, this);

                        Dispatcher.BeginInvoke(() => { ccboOutputdevice.Focus(); });
                        return;
                    }
                }
            }
            catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends a print or file job built by the master service. Device index 0 passes mode 1,
        /// index 1 passes mode 2 and index 3 passes mode 4. Index 2 (Window Preview) never reaches
        /// this handler, because BasicButtons_OkClick routes it to the report client. A null result
        /// shows "No Data Exsit".
        /// </summary>
        void mdosPrint_getDosInstMastCompleted(object sender, FenraTo.MasterProxy.getDosInstMastCompletedEventArgs e) {
            try {
                mInstDet.getDosInstMastCompleted -= new EventHandler<FenraTo.MasterProxy.getDosInstMastCompletedEventArgs>(mdosPrint_getDosInstMastCompleted);
                IsLoading = false;
                if (e.Result != null) {
                    if (DeCompressor.ErrorHandle(e.Error, "")) {
                        if (ccboOutputdevice.SelectedIndex == 0) {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, ccboOutputdevice, true);
                            return;
                        }
                        else if (ccboOutputdevice.SelectedIndex == 1) {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, ccboOutputdevice, true);
                            return;
                        }
                        else if (ccboOutputdevice.SelectedIndex == 3) {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, ccboOutputdevice, true);
                            return;
                        }
                    }
                }
                else {
                    IsLoading = false;
                    MessageHelper.Show("No Data Exsit", "No Data", ccboOutputdevice);
                    return;
                }
            }
            catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the reply to a cheque-box insert, update or delete, the same way as the HSN
        /// handler: update or delete reloads, commits and clears the mode, and insert cancels and
        /// calls AddFunction for the next entry. Focus returns to the box series afterwards. This
        /// handler does not unsubscribe itself.
        /// </summary>
        void mInstDet_InsertUpdateChqBoxCompleted(object sender, FenraTo.MasterProxy.InsertUpdateChqBoxCompletedEventArgs e) {
            try {
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "")) {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Cheque Bounce Box Master", ctxtboxseries);
                    if (Convert.ToString(CurrCRUDState) != "Inserted") {
                        FillViewData();
                        btnBasic.CommitTransaction();
                        CurrCRUDState = string.Empty;
                    }
                    else {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
                Dispatcher.BeginInvoke(() => { ctxtboxseries.Focus(); });
            }
            catch (Exception ex) {
                btnBasic.CancelTransaction();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finishes a cheque-box load. It re-enables the pager, detaches itself, locks the three
        /// editors, caches the rows and shows the first one. With no rows, the series is blank,
        /// box-full is 0, total entries is 0 and "No Data Found" appears.
        /// </summary>
        private void mInstDet_getChequeBounceBoxMasterCompleted(object sender, FenraTo.MasterProxy.getChequeBounceBoxMasterCompletedEventArgs e) {
            try {
                myPager.IsEnabled = true;
                mInstDet.getChequeBounceBoxMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getChequeBounceBoxMasterCompletedEventArgs>(mInstDet_getChequeBounceBoxMasterCompleted);
                IsLoading = false;

                ctxtboxseries.IsEnabled = false;
                ChkBoxfull.IsEnabled = false;
                spnTotalentrie.IsEnabled = false;

                mContainer = null;
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer)) {
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _ChqMast = DeCompressor.Execute<List<getCheqBounceBoxMaster>>(mContainer[0].ListItem, "");
                    ln_MaxRecNo = _ChqMast.Count; myPager.InitializePager(ln_MaxRecNo); ln_RecNo = 1;
                    if (_ChqMast != null && _ChqMast.Count > 0) {
                        ctxtboxseries.Text = _ChqMast.FirstOrDefault().CBOXSERIES;
                        ChkBoxfull.EditValue = _ChqMast.FirstOrDefault().NBOXFULL;
                        spnTotalentrie.Value = _ChqMast.FirstOrDefault().NTOTALENTRIESALLOWED;
                    }
                    else {
                        ctxtboxseries.Text = string.Empty;
                        ChkBoxfull.EditValue = 0;
                        spnTotalentrie.Value = 0;
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finishes an instrument load. It re-enables the pager, detaches itself, locks both
        /// editors, caches the rows, sizes the pager and shows the first instrument and expiry day.
        /// With no rows, both boxes are blank and "No Data Found" appears.
        /// </summary>
        private void mInstDet_getInstrumentDetailsCompleted(object sender, FenraTo.MasterProxy.getInstrumentDetailsCompletedEventArgs e) {
            try {
                myPager.IsEnabled = true;
                mInstDet.getInstrumentDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getInstrumentDetailsCompletedEventArgs>(mInstDet_getInstrumentDetailsCompleted);
                IsLoading = false;

                ctxtInsttyp.IsEnabled = false;
                ccboInstexpday.IsEnabled = false;

                mContainer = null;
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer)) {
                    Helper.RoleButton(btnBasic, e.RoleButton);
                    _InstrumentMast = DeCompressor.Execute<List<getInstrumentMaster>>(mContainer[0].ListItem, "");
                    ln_MaxRecNo = _InstrumentMast.Count; myPager.InitializePager(ln_MaxRecNo); ln_RecNo = 1;
                    if (_InstrumentMast != null && _InstrumentMast.Count > 0) {
                        ctxtInsttyp.Text = _InstrumentMast.FirstOrDefault().INSTRUMENT;
                        ccboInstexpday.Text = _InstrumentMast.FirstOrDefault().EXPIRYDAY;
                    }
                    else {
                        ctxtInsttyp.Text = string.Empty;
                        ccboInstexpday.Text = string.Empty;
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                }
            }
            catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the reply to an instrument insert, update or delete. On success, update or
        /// delete reloads and commits, and FillViewData resets CurrCRUDState, so no explicit clear
        /// is needed. Insert cancels the transaction and calls AddFunction so another instrument
        /// can be typed. On error the transaction is cancelled and focus returns to the name box.
        /// </summary>
        private void mProcMaster_ExProcInstrumentMastCompleted(object sender, FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs e) {
            try {
                mInstDet.ExProcInstrumentMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs>(mProcMaster_ExProcInstrumentMastCompleted);
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "")) {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Instrument Master", ctxtInsttyp);
                    if (Convert.ToString(CurrCRUDState) != "Inserted") {
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
                else {
                    btnBasic.CancelTransaction();
                    Dispatcher.BeginInvoke(() => { ctxtInsttyp.Focus(); });
                }
            }
            catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region DataPager
        /// <summary>
        /// The pager reports one-based page numbers, and the cached lists are zero-based. Page 1
        /// becomes index 0.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e) {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }
        #endregion

        #region Gridview
        /// <summary>
        /// Loads the double-clicked browse row into the main tab. It is refused while in Inserted
        /// or Updated mode, so a pending edit is not overwritten. The focused row handle is mapped
        /// back to its index in the source list, so sorting or filtering the grid still selects the
        /// right row. The pager fields are then synced: the fifth source row gives index 4 and "5"
        /// in TxtTop.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo) {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated") {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else {
                // The tab switch is queued on the dispatcher, so it happens after the double-click
                // event finishes.
                Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; }));
                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle)) {
                    Int32 nFocus = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(nFocus); ln_RecNo = nFocus; myPager._CurrRec = ln_RecNo; myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        #endregion

        #region Print Events


        /// <summary>
        /// Opens the print options dialog as a modal window, reusing layoutGroupp1 as its content
        /// and btnBasicp as its action bar. The HSN option opens it without checking for rows.
        /// Other options require instrument rows, even though the cheque option has printing turned
        /// off in FillViewData.
        /// </summary>
        private void btnBasic_PrintClick() {
            if (OptionTyp == "brGeneralMas2661") {
                dxWnd = new BaseDXWindow();
                dxWnd.Title = Title + " Print Window";
                dxWnd.Content = layoutGroupp1;
                dxWnd._CurrActionControl = btnBasicp;
                dxWnd.ShowDialog();
                dxWnd.Closed += delegate
                {
                    dxWnd = null;
                };
            }
            else {
                if (_InstrumentMast != null && _InstrumentMast.Count > 0) {
                    dxWnd = new BaseDXWindow();
                    dxWnd.Title = Title + " Print Window";
                    dxWnd.Content = layoutGroupp1;
                    dxWnd._CurrActionControl = btnBasicp;
                    dxWnd.ShowDialog();
                    dxWnd.Closed += delegate
                    {
                        dxWnd = null;
                    };
                }
                else
                    MessageHelper.Show("No Records found for Print.");
            }
        }

        /// <summary>
        /// Prepares the print dialog when it loads. It fills the four device choices and preselects
        /// index 2 (Window Preview), which disables both the file name and copies inputs. It then
        /// wires the OK action.
        /// </summary>
        private void PrintWindow_Loaded(object sender, RoutedEventArgs e) {
            ccboOutputdevice.Focus();
            OutTypes = new List<Outputype>();
            OutTypes.Add(new Outputype() { oTypes = "Print" });
            OutTypes.Add(new Outputype() { oTypes = "File" });
            OutTypes.Add(new Outputype() { oTypes = "Window Preview" });
            OutTypes.Add(new Outputype() { oTypes = "Dos Preview" });
            ccboOutputdevice.ItemsSource = OutTypes;
            ccboOutputdevice.DisplayMember = "oTypes";
            ccboOutputdevice.SelectedIndex = 2;
            ccboOutputdevice.Items.Clear();
            Dispatcher.BeginInvoke(() => { ccboOutputdevice.Focus(); });
            CrudBtn();
        }

        /// <summary>
        /// Only File (1) takes a file name. Print (0) and File (1) take a copy count. Both previews
        /// (2 and 3) disable both inputs.
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e) {
            if (ccboOutputdevice.SelectedIndex == 0) {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 1) {
                ctxtFilename.IsEnabled = true;
                nspnTotcopies.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 2) {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }
            if (ccboOutputdevice.SelectedIndex == 3) {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }
        }

        /// <summary>
        /// The OK delegate always returns true. Problems with the input are reported inside
        /// BasicButtons_OkClick.
        /// </summary>
        private void CrudBtn() {
            btnBasicp.OkFunc = delegate
            {
                BasicButtons_OkClick();
                return true;
            };
        }

        /// <summary>
        /// File needs a file name without an extension. A lone "." is rejected.
        /// </summary>
        private void BasicButtons_OkClick() {
            // For File, a blank name is rejected. For Print or File, a name that is exactly "." is
            // rejected. In either case the dialog stays open.
            if ((ccboOutputdevice.SelectedIndex == 1)
               && string.IsNullOrWhiteSpace(ctxtFilename.Text)) {
                MessageHelper.Show("Insert file name", "Empty File Name", ctxtFilename);
                return;
            }
            else if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && (ctxtFilename.Text == ".")) {
                MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
                return;
            }
            // The copy count applies only to Print and File. The other devices always send 1. For
            // example, File with 3 copies sends tot = 3, and Dos Preview sends 1.
            Int32 tot = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : 1;
            // Every device except Window Preview goes to the master service, with the device index
            // as its output mode. The dialog closes as soon as the request starts.
            if (!(ccboOutputdevice.SelectedIndex == 2)) {
                mInstDet = ServiceFactory.CreateMasterClient();
                mInstDet.getDosInstMastCompleted += new EventHandler<FenraTo.MasterProxy.getDosInstMastCompletedEventArgs>(mdosPrint_getDosInstMastCompleted);
                mInstDet.getDosInstMastAsync(ctxtFilename.Text, tot, ccboOutputdevice.SelectedIndex, CurrentCompany.Telnofen);
                IsLoading = true;
                dxWnd.Close();
            }
            else {//Window Preview
                // Window Preview goes to the report service instead. Its completion builds an
                // on-screen report rather than sending a print job.
                mWindow = ServiceFactory.CreateMyReportsClient();
                mWindow.getDosInstMastCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosInstMastCompletedEventArgs>(mWindow_getDosInstMastCompleted);
                mWindow.getDosInstMastAsync(ctxtFilename.Text, tot, ccboOutputdevice.SelectedIndex, CurrentCompany.Telnofen);
                IsLoading = true;
                dxWnd.Close();
            }
        }
        #endregion
        /// <summary>
        /// Returns the title for the active option and also writes it into the first tab's header,
        /// for example "Instrument Master - Main Window". An unknown option returns an empty string
        /// and leaves the header unchanged.
        /// </summary>
        public String GetTitle() {
            String lcTitle = string.Empty;
            if (OptionTyp.Equals("brGeneralMas51")) {
                lcTitle = "Instrument Master";
                (TabControl.Items[0] as DXTabItem).Header = string.Format("{0} - Main Window", lcTitle);
            }
            else if (OptionTyp.Equals("brGeneralMas2312")) {
                lcTitle = "Cheque Bounce Box Master";
                (TabControl.Items[0] as DXTabItem).Header = string.Format("{0} - Main Window", lcTitle);
            }
            else if (OptionTyp.Equals("brGeneralMas2661")) {
                lcTitle = "HSN Master Details";
                (TabControl.Items[0] as DXTabItem).Header = string.Format("{0} - Main Window", lcTitle);
            }
            return lcTitle;
        }

        public Control DefaultFocusableControl {
            get
            {
                // There is no default focus target, so callers receive null.
                return null;
            }
        }

        /// <summary>
        /// Tears down the screen. Each service client is aborted first, so in-flight calls stop,
        /// and then every handler this class may have attached is detached. Strings, lists, the
        /// search box, pager and print window references are nulled. The pager's PagerIndexChanged
        /// handler is also removed here.
        /// </summary>
        public void Dispose() {

            if (mInstDet != null) {
                mInstDet.Abort();
                mInstDet.InsertHSNDetailsCompleted -= new EventHandler<MasterProxy.InsertHSNDetailsCompletedEventArgs>(mInstDet_InsertHSNDetailsCompleted);
                mInstDet.getHSNDetailsCompleted -= new EventHandler<MasterProxy.getHSNDetailsCompletedEventArgs>(mInstDet_getHSNDetailsCompleted);
                mInstDet.getInstrumentDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getInstrumentDetailsCompletedEventArgs>(mInstDet_getInstrumentDetailsCompleted);
                mInstDet.getChequeBounceBoxMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getChequeBounceBoxMasterCompletedEventArgs>(mInstDet_getChequeBounceBoxMasterCompleted);
                mInstDet.InsertUpdateChqBoxCompleted -= new EventHandler<FenraTo.MasterProxy.InsertUpdateChqBoxCompletedEventArgs>(mInstDet_InsertUpdateChqBoxCompleted);
                mInstDet.ExProcInstrumentMastCompleted -= new EventHandler<FenraTo.MasterProxy.ExProcInstrumentMastCompletedEventArgs>(mProcMaster_ExProcInstrumentMastCompleted);
                mInstDet.getDosInstMastCompleted -= new EventHandler<FenraTo.MasterProxy.getDosInstMastCompletedEventArgs>(mdosPrint_getDosInstMastCompleted);
                mInstDet = null;
            }

            if (mWindow != null) {
                mWindow.Abort();
                mWindow.getDosInstMastCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosInstMastCompletedEventArgs>(mWindow_getDosInstMastCompleted);
                mWindow = null;
            }

            if (mOptionHistory != null) {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // After this point OptionTyp is null, so any later call to a method that tests it with
            // Equals throws NullReferenceException.
            CurrCRUDState = null;
            OptionTyp = null;
            AddRole = null;
            EditRole = null;
            DelRole = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;

            if (mSearchBox != null) mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            _InstrumentMast = null;
            _ChqMast = null;
            _HSNMast = null;
            OutExpDay = null;
            OutTypes = null;
            lstShortcutInfo = null;
            mContainer = null;

            mSearchBox = null;
            myPager = null;
            PrintWindow = null;
            dxWnd = null;
        }

        //Array Class
        public class ExpiryDay {
            /// <summary>
            /// Backing field for oDayes, the weekday name used as both display and value in the
            /// expiry combo.
            /// </summary>
            string typ;
            public string oDayes { get { return typ; } set { typ = value; } }
        }
        /// <summary>
        /// One output device name. oTypes is the display member of the print device combo, and the
        /// list order gives the indexes the print code tests.
        /// </summary>
        public class Outputype {
            string tyq;
            public string oTypes { get { return tyq; } set { tyq = value; } }
        }
    }
}
