/*
 * Shows holiday records one at a time and lets the user page through, add, edit, delete, browse,
 * export and print them, in one of two variants picked by the option name given to the
 * constructor: bank holidays without a market selector, or holidays with a market. LoadData wires
 * the CRUD toolbar delegates, and each one sets CurrCRUDState before calling its click method. The
 * asynchronous service callbacks later read that state to decide whether the fetched list fills
 * the form, a browse tab or an Excel export, and how a save result changes the controls. Records
 * are cached in _listfinal, and the pager moves between them by NROWNUMBER without another service
 * call. Printing goes through a report service whose callback either builds a preview report or
 * hands a zipped file to PrintFactory, and Ctrl+PrintScreen and Ctrl+End start and stop a timer
 * that repeats a window preview every 30 minutes.
 */
#region Namespaces
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ComponentModel;

using System.Reflection;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Editors;

using DevExpress.XtraReports.UI;
using System.IO;
using FenraTo;
using FenraTo.MasterProxy;
using Model;
using AppControls;
using DevExpress.XtraPrinting.Native;
using System.Windows.Controls.Primitives;
using FenraTo.CustomControl;
using DevExpress.Xpf.RichEdit;
using DevExpress.XtraExport.Helpers;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Controls;
using FenraTo.ReportDataProxy;
using System.Windows.Interactivity;
using TalteTra;
#endregion

namespace FenraTo.Master.GeneralMaster
{
    public partial class HolidayMaster : BaseControl, IBaseControl
    {
        #region Declarations
        /// <summary>
        /// Browse grid window. BrowseClick creates it only when it is null and hooks the row
        /// handlers there, while ExcelClick always replaces it with a fresh instance that has no
        /// handlers.
        /// </summary>
        private MyBrowseWindow browsebox = null;
        /// <summary>
        /// Print options dialog, rebuilt on each PrintClick and closed by the report callback once
        /// the print request returns.
        /// </summary>
        public BaseDXWindow HolidayMasterPrint = null;

        /// <summary>
        /// A new master client is created for every fetch, save or delete and stored here, so the
        /// completed handlers unsubscribe from whichever client this field holds at that moment.
        /// </summary>
        MasterServiceClient mclient = null;
        /// <summary>
        /// Report client created anew by each getHoliday call; its completion handler removes
        /// itself from this field's client.
        /// </summary>
        MyServiceClient objService = null;

        /// <summary>
        /// One-based row number of the record on screen. It is kept in step with myPager._CurrRec
        /// and reset to 1 after Cancel and after a delete.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total row count reported by the service (e.count), used to size the pager.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Excel", "Print", "Browse" or an empty string.
        /// Save and Cancel leave it unchanged, so Save sends the state of the Add or Edit that came
        /// before it, and callbacks after Cancel see the last action's state.
        /// </summary>
        string CurrCRUDState = null;
        string OptionName = string.Empty;
        /// <summary>
        /// Export file name and report header, both switched to the bank names in the bank variant
        /// just before export.
        /// </summary>
        string ExcelFileName = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;

        /// <summary>
        /// Records from the latest GetHoliday result. It stays null until the first callback
        /// arrives, and FetchRecords searches it by row number.
        /// </summary>
        List<getHolidayMaster> _listfinal = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Decompressed container list; only its first element's ListItem is read, as the
        /// compressed record list.
        /// </summary>
        List<ListContainer> _listHoliday = new List<ListContainer>();
        /// <summary>
        /// Output choices left after "Screen" is removed from the print dialog's combo.
        /// </summary>
        List<Model.tblld> _MainList = new List<Model.tblld>();
        List<getHolidayMaster> _listtemp = new List<getHolidayMaster>();

        /// <summary>
        /// Scheduled print timer. It stays null until the user confirms Ctrl+PrintScreen, and
        /// Dispose stops it.
        /// </summary>
        DispatcherTimer _Timer = null;
        #endregion
        #region Constructor
        public HolidayMaster(string OptName)
        {
            AllowMultipleInstance = false;
            InitializeComponent();

            // Also set again in LoadData; both point the base control at the same crud toolbar.
            _CurrCRUDControl = crud;
            OptionName = OptName;
            // The bank variant hides the market combo and its layout item. Hidden keeps their
            // space in the layout, unlike Collapsed.
            if (OptionName == "brGeneralMas2287")
            {
                ccboHolidayMarket.Visibility = layMarket.Visibility = Visibility.Hidden;
                TabHeader = "Bank Holiday Master";
            }
            else
            {
                ccboHolidayMarket.Visibility = layMarket.Visibility = Visibility.Visible;
                TabHeader = "Holiday Master";
            }

            // LoadData only starts an asynchronous fetch, so the form shows no record until
            // mclient_GetHolidayCompleted runs.
            LoadData();
            ShortCutBind();

            this.KeyUp += new System.Windows.Input.KeyEventHandler(HolidayMaster_KeyUp);
        }

        /// <summary>
        /// Acts only when Ctrl is the sole modifier, because Modifiers is compared with equality,
        /// so Ctrl+Shift+PrintScreen does nothing. PrintScreen starts the scheduled printing and
        /// End stops it.
        /// </summary>
        void HolidayMaster_KeyUp(object sender, KeyEventArgs e)
        {
            #region Assisted Print
            if (Keyboard.Modifiers == ModifierKeys.Control)
            {
                //starts the assisted printing 
                if (e.Key == Key.PrintScreen)
                {
                    //Show the question message that will do you want to start the assisted printing
                    ErrorWindow.Result result = MessageHelper.Show("Proceed with Holiday Master schedule printing ? ", "Schedule Priniting",MsgBoxBtnType.OkCancel);
                    //Yes to start the assisted printing                    
                    if (result == ErrorWindow.Result.Yes)
                    {
                        //Logs the assisted printing start time
                        AppErrorWriter.WriteContent("Holiday Master printing started " + DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss"), CurrentUser.Userid, false);

                        //Timer settings to start printing at 30 min interval
                        _Timer = new DispatcherTimer() { Interval = TimeSpan.FromMinutes(30) };
                        // Each tick calls getHoliday with file "HOLIDAY", 1 copy, a fixed company
                        // name and "Window Preview" as both action and user state. Every tick
                        // therefore ends in the preview branch of
                        // objService_getHolidayDosFileCompleted.
                        _Timer.Tick += new EventHandler(delegate(object s, EventArgs q) {
                            //Logs the print time
                            AppErrorWriter.WriteContent("Holiday Master printing " + DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss"), CurrentUser.Userid, false);

                            //Start printing 
                            getHoliday("HOLIDAY", 1, "SAMPLE TRADERS PVT LTD.", "Window Preview", "Window Preview");
                      });
                        // DispatcherTimer raises its first Tick one full interval after Start, 30
                        // minutes here, and ticks on the UI thread, so the handler may touch
                        // controls.
                        _Timer.Start();
                    }
                }
                //Stops the assisted printing
                if (e.Key == Key.End)
                {
                    //Confirm to stop the assisted printing
                    ErrorWindow.Result result = MessageHelper.Show("Do you want to stop Holiday Master schedule printing ? ", "Schedule Priniting", MsgBoxBtnType.OkCancel);
                    //Yes to confirm 
                    if (result == ErrorWindow.Result.Yes)
                    {
                        // The null check covers Ctrl+End pressed before any schedule was started.
                        if (_Timer != null) _Timer.Stop();
                    }
                }
            }
            #endregion
        }

        /// <summary>
        /// Each row gives the action name, its key, a description and, for Add, Edit and Delete
        /// only, a fourth code field, and the list is shown in the shortcut info grid.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "HOLIDAYMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "HOLIDAYMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "HOLIDAYMASTERDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        #endregion

        #region Properties
        public Control DefaultFocusableControl
        {
            // The date editor receives default focus, matching the focus moves after Add and
            // Cancel.
            get { return dtHolidayDate; }
        }
        #endregion

        #region Events
        private void ccboHolidayMarket_PopupOpened(object sender, RoutedEventArgs e)
        {
            // Closing the popup as soon as it opens keeps the market list unusable while the combo
            // is read-only in view mode.
            if (ccboHolidayMarket.IsReadOnly) ccboHolidayMarket.IsPopupOpen = false;
            else ccboHolidayMarket.IsPopupOpen = true;
        }

        private void ccHolidayMarket_KeyDown(object sender, KeyEventArgs e)
        {
            //On space key press combobox popup has to be opened
            if (Convert.ToString(CurrCRUDState) == "Inserted")
            {
                if (e.Key == Key.Space)
                {
                    ccboHolidayMarket.ShowPopup();
                }

                //On enter key press combobox popup has to be Closed
                else if (e.Key == Key.Return)
                {
                    ccboHolidayMarket.ClosePopup();
                }
            }
        }

        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            // Delayed execution moves focus to the output selector after the window has finished
            // opening, when focus can be set.
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                cboSlctOtput.Focus();
            });
        }

        private void ccboHolidayMarket_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // Paging reads from the cached _listfinal through FetchRecords; no service call is
            // made.
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }

        void browsebox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            // Both the Enter key and a double-click pass the grid's current row to
            // browsebox_GridClicked, which ignores a null row.
            browsebox_GridClicked((getHolidayMaster)browsebox.GridControl.CurrentItem);
        }

        void browsebox_GridRowDoubleClicked(object sender, RowDoubleClickEventArgs e)
        {
            browsebox_GridClicked((getHolidayMaster)browsebox.GridControl.CurrentItem);
        }

        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            //removes the screen option from the output type combo selection box
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<Model.tblld>();
                _MainList = (List<Model.tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
            }
        }

        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            // Printer enables the copy count and locks the file name. Both previews fix the copies
            // at 1. File makes the file name editable. Any other selection leaves the previous
            // settings.
            if (Convert.ToString(cboSlctOtput.SelectedItem) == "Printer")
            {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
            }
            if (Convert.ToString(cboSlctOtput.SelectedItem) == "Dos Preview" || Convert.ToString(cboSlctOtput.SelectedItem) == "Window Preview")
            {
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem) == "File")
            {
                cboSlctOtput.IsEnableFileName = true;
                spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
            }
        }
        #endregion

        #region Methods
        #region Button Clicks
        private void ExcelClick()
        {
            // Needs a current record. The export runs in mclient_GetHolidayCompleted, which
            // exports because CurrCRUDState is "Excel" by then.
            if (LayoutRoot.DataContext != null)
            {
                browsebox = new MyBrowseWindow();
                CreateBrowseWindow(OptionName);
                browsebox.GenerateGridColumns();
                FillRecords("Excel");
            }
            else
            {
                MessageHelper.Show("No record found for Export to Excel.");
            }
        }

        private void PrintClick()
        {
            // Every line after ShowDialog runs only once that call returns. It resets the dialog's
            // selection and the default "HOLIDAY" file name for the next opening.
            if (LayoutRoot.DataContext != null)
            {
                //Assign the content to the basedxwindow windows
                HolidayMasterPrint = new BaseDXWindow();
                HolidayMasterPrint._CurrActionControl = navcrud;
                HolidayMasterPrint.Content = biPrintPropertiesView;
                HolidayMasterPrint.Title = Title + " Printing";               
                HolidayMasterPrint.ShowDialog();

                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ComboSelectedIndex = 1; // default dos preivew is selected
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.TextFileName = "HOLIDAY";
            }
            else
            {
                MessageHelper.Show("No Records found for Print.");
            }
        }

        void BasicButtons_CancelClick()
        {
            wndPrintOption.Hide();
        }

        void BasicButtons_OkClick()
        {
            biPrintPropertiesView.IsBusy = true;
            // A blank file name becomes the single-space marker that getHoliday rejects. The
            // selected output is passed as both action and user state; for example, "Printer" with
            // 2 copies calls getHoliday("HOLIDAY", 2, company, "Printer", "Printer").
            getHoliday(string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName.ToString()) ? " " : cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }

        /// <summary>
        /// Rejects the single-space marker and clears the busy indicator. Otherwise it sends the
        /// file name joined to the run date and time as "name~date|time", for example
        /// "HOLIDAY~&lt;CRUNDATE&gt;|&lt;CRUNTIME&gt;". vUserState travels as the call's user state
        /// and comes back as e1.UserState, which picks the branch in the completion handler.
        /// </summary>
        public void getHoliday(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                if (cOutputFileName == " ")
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    string UserInfoCrunDateAndTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);

                    objService = ServiceFactory.CreateMyReportsClient();
                    objService.getHolidayDosFileCompleted += new EventHandler<ReportDataProxy.getHolidayDosFileCompletedEventArgs>(objService_getHolidayDosFileCompleted);
                    objService.getHolidayDosFileAsync(cOutputFileName + "~" + UserInfoCrunDateAndTime, tnNoOfCopies, tcCompnayName, tcAction, OptionName, vUserState);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void BrowseClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                // If the browse tab already exists, the code switches to tab index 1 instead of
                // building a second tab. The grid gets its data later, when the fetch callback
                // sees the "Browse" state.
                if (!(ContainsTab(string.Format("{0}-Browse Window", TitleHint))))
                {
                    if (browsebox == null) browsebox = new MyBrowseWindow();
                    //assigns the row double click event handler
                    browsebox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(browsebox_GridRowDoubleClicked);

                    //assigns the enter key event handler
                    browsebox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(browsebox_GridEnterClicked);

                    CreateBrowseWindow(OptionName);
                    browsebox.GenerateGridColumns();
                    // Turns off the group panel, loading panel and KeepPosition together through a
                    // chained assignment.
                    browsebox.GridView.ShowGroupPanel = browsebox.GridControl.ShowLoadingPanel = browsebox.KeepPosition = false;

                    FillRecords("Browse");
                }
                else
                {
                    SelectedTabIndex = 1;
                }
            }
            else
            {
                MessageHelper.Show("No data found.");
            }
        }

        private void AddClick()
        {
            //createds an new instance additon
            LayoutRoot.DataContext = new getHolidayMaster { HolidayDate = DateTime.Today };
            EnableDisable(true);
            ReadOnly(false);
            ccboHolidayMarket.SelectedIndex = 0;
            dtHolidayDate.Focus();
            myPager.IsEnabled = false;            
        }

        private void SaveClick()
        {
            // On failed validation the toolbar transaction is cancelled, so the toolbar leaves its
            // save state while the entered values stay on screen.
            if (Validations())
            {
                mclient = ServiceFactory.CreateMasterClient();
                mclient.SetHolidayCompleted += new EventHandler<SetHolidayCompletedEventArgs>(mclient_SetHolidayCompleted);
                if (Convert.ToString(CurrCRUDState) == "Inserted") EnableDisable(true);
                if (Convert.ToString(CurrCRUDState) == "Updated") ReadOnly(true);
                // The market goes as the combo's index in string form, for example the third item
                // sends "2". Because Save does not set CurrCRUDState, the service tells insert
                // from update by the state Add or Edit left.
                mclient.SetHolidayAsync(dtHolidayDate.DateTime, ctxtHolidayDesc.Text, Convert.ToString(ccboHolidayMarket.SelectedIndex), Convert.ToString(CurrCRUDState), OptionName);
            }
            else
            {
                crud.CancelTransaction();
            }
        }

        private void EditClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                // The date editor stays disabled and read-only, so an edit can change only the
                // description and market, and the save sends the original date.
                EnableDisable(false);
                ReadOnly(true);
                ccboHolidayMarket.IsEnabled = true;
                ccboHolidayMarket.IsReadOnly = false; 
                ctxtHolidayDesc.IsEnabled = true;
                ctxtHolidayDesc.IsReadOnly = false;
                ctxtHolidayDesc.Focus();
                myPager.IsEnabled = false;
            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }

        private void DeleteClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                ErrorWindow.Result result = MessageHelper.Show("Do you want to delete this Holiday? ", "Delete", MsgBoxBtnType.OkCancel);
                if (result == ErrorWindow.Result.Yes)
                {                    
                    mclient = ServiceFactory.CreateMasterClient();
                    mclient.SetHolidayCompleted += new EventHandler<SetHolidayCompletedEventArgs>(mclient_SetHolidayCompleted);
                    // A delete sends the values currently in the controls with state "Deleted".
                    // The shared SetHoliday callback then resets to row 1 and reloads.
                    mclient.SetHolidayAsync(dtHolidayDate.DateTime, ctxtHolidayDesc.Text, Convert.ToString(ccboHolidayMarket.SelectedIndex), Convert.ToString(CurrCRUDState), OptionName);
                }
                else if (result == ErrorWindow.Result.No)
                {
                    this.ReadOnly(true);
                    // Answering No puts the form back to read-only and reloads the list.
                    FillRecords("Normal");
                }
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }
        #endregion

        #region Initialize Controls
        private void LoadData()
        {
            // Starts in view mode: the controls are enabled but read-only and the state is empty,
            // so the first fetch callback shows the first record.
            CurrCRUDState = string.Empty;            
            ccboHolidayMarket.SelectedIndex = 0;

            ReadOnly(true);
            EnableDisable(true);
            FillRecords("Normal");

            // The regex mask takes one or two digits and MinValue is 1, so the copy count ranges
            // from 1 to 99. Out-of-range values are rounded to the nearest bound instead of being
            // rejected.
            spnNosCopy.spnNoCpy.Mask = @"\d{1,2}";
            spnNosCopy.spnNoCpy.MaskType = MaskType.RegEx;
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = 1;
            spnNosCopy.spnNoCpy.Text = "1";
            spnNosCopy.spnNoCpy.Increment = 1;
            cboSlctOtput.WidthComboSlctOutput = "120";
            MyControlManager.SetIsRequired(dtHolidayDate, true);

            _CurrCRUDControl = crud;
            // Each toolbar delegate sets CurrCRUDState before calling its click method, because
            // the click methods and the service callbacks branch on it. All of them return true.
            crud.AddFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Inserted";
                AddClick();
                return true;
            });

            crud.EditFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Updated";
                EditClick();
                return true;
            });

            crud.DeleteFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Deleted";
                DeleteClick();
                return true;
            });

            crud.ExcelFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Excel";
                ExcelClick();
                return true;
            });

            crud.PrintFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Print";
                PrintClick();
                return true;
            });

            crud.SaveFunc = new Func<bool>(() =>
            {
                SaveClick();
                return true;
            });

            crud.BrowseFunc = new Func<bool>(() =>
            {                
                CurrCRUDState = "Browse";
                BrowseClick();
                return true;
            });

            crud.InfoFunc = new Func<bool>(() =>
            {                
                InfoClick();
                return true;
            }
            );

            // Cancel returns to view mode and refetches, so the callback shows the first record
            // again, matching the reset of the row number to 1.
            crud.CancelFunc = new Func<bool>(() =>
            {
                EnableDisable(true);
                ReadOnly(true);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                

                // BeginInvoke defers the focus until the dispatcher has finished the current work,
                // so the reload does not steal it back.
                this.Dispatcher.BeginInvoke(() =>
                {
                    dtHolidayDate.Focus();
                });
                return true;
            });

            // The OK button of the print dialog's navcrud toolbar starts the report request.
            navcrud.OkFunc = new Func<bool>(() =>
            {
                BasicButtons_OkClick();
                return true;
            }
          );
        }
        #endregion

        public void DisplayText(getHolidayMaster obj)
        {
            // HolidayMarket must hold a numeric string, because it is converted to the combo's
            // index: "1" selects the second item.
            ccboHolidayMarket.SelectedIndex = Convert.ToInt32(obj.HolidayMarket);
            ctxtHolidayDesc.Text = obj.HolidayDescription;
            dtHolidayDate.DateTime = obj.HolidayDate;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Used together with EnableDisable to set the modes: view is enabled and read-only, add is
        /// enabled and editable, and edit disables all three before re-enabling the description and
        /// market.
        /// </summary>
        public void ReadOnly(bool status)
        {
            dtHolidayDate.IsReadOnly = ctxtHolidayDesc.IsReadOnly = ccboHolidayMarket.IsReadOnly = status;
        }

        public void EnableDisable(bool status)
        {
            dtHolidayDate.IsEnabled = ctxtHolidayDesc.IsEnabled = ccboHolidayMarket.IsEnabled = status;
        }

        private void browsebox_GridClicked(getHolidayMaster vHolidayMaster)
        {
            // Moves the pager to the chosen row, shows that record and fills the controls.
            // BeginInvoke switches back to the first tab once the grid's event has finished.
            if (vHolidayMaster != null)
            {
                myPager._CurrRec = vHolidayMaster.NROWNUMBER;
                myPager.TxtTop.Text = Convert.ToString(vHolidayMaster.NROWNUMBER);

                ln_RecNo = myPager._CurrRec;

                LayoutRoot.DataContext = vHolidayMaster;

                ccboHolidayMarket.SelectedIndex = Convert.ToInt32(vHolidayMaster.HolidayMarket);
                ctxtHolidayDesc.Text = vHolidayMaster.HolidayDescription;
                dtHolidayDate.DateTime = vHolidayMaster.HolidayDate;
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    TabControl.SelectedIndex = 0;
                }));
            }
        }

        #region Service Calls And Service Completed Callbacks
        
        #region GetHoliday
        /// <summary>
        /// Starts the fetch and sets IsLoading until the callback. cCalledFor is sent to the
        /// service, but the callback branches on CurrCRUDState, not on this argument.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                Boolean highSpeed = true;
                IsLoading = true;

                mclient = ServiceFactory.CreateMasterClient();
                mclient.GetHolidayCompleted += new EventHandler<GetHolidayCompletedEventArgs>(mclient_GetHolidayCompleted);
                mclient.GetHolidayAsync(null, highSpeed, cCalledFor, OptionName);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                // Before the first fetch callback _listfinal is null, so the exception is caught
                // and logged. A row number with no match leaves the form and ln_RecNo unchanged.
                if (_listfinal.Count > 0)
                {
                    _listtemp = new List<getHolidayMaster>();
                    // Linear search by NROWNUMBER; the first match is shown.
                    _listtemp = _listfinal.Where(p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_listtemp.Count > 0)
                    {
                        LayoutRoot.DataContext = _listtemp[0];
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = (int)ln_RecNo;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }            
        }

        #endregion
       
        /// <summary>
        /// The parameter hides the field of the same name. Returns early when no browse window
        /// exists yet.
        /// </summary>
        public void CreateBrowseWindow(string OptionName)
        {
            try
            {
                if (browsebox == null) return;

                if (browsebox != null && browsebox.GridControl != null)
                {
                    browsebox.GridControl.FilterString = string.Empty;
                    browsebox.GridView.ShowGroupPanel = false;
                }
                browsebox.ShowColumnChooser(false);
                if (OptionName == "brGeneralMas2287")
                {
                    browsebox.SetReportCode("503");
                    browsebox.SetTitle("Browse Bank Holiday Master Data");
                    // The pipe-separated lists line up by position across header, type, field
                    // name, visibility, width and summary. Here the third column, NROWNUMBER, is
                    // hidden with width 0 so selection can read it without showing it.
                    browsebox.SetFieldHeader(new string[] { "Holiday Date|Holiday Description|NROWNUMBER" });
                    browsebox.SetDataType(new string[] { "DT|C|N" });
                    browsebox.SetFieldName(new string[] { "HolidayDate|HolidayDescription|NROWNUMBER" });
                    browsebox.SetColumnVisible(new string[] { "Y|Y|N" });
                    browsebox.SetColumnWidth(new string[] { "120|220|0" });
                    browsebox.SetColumnSummary(new string[] { "N|N|N" });
                }
                else
                {
                    browsebox.SetReportCode("502");
                    browsebox.SetTitle("Browse Holiday Master Data");
                    browsebox.SetFieldHeader(new string[] { "Holiday Date|Holiday Description|Holiday Market|NROWNUMBER" });
                    browsebox.SetDataType(new string[] { "DT|C|C|N" });
                    browsebox.SetFieldName(new string[] { "HolidayDate|HolidayDescription|HolidayMarket|NROWNUMBER" });
                    browsebox.SetColumnVisible(new string[] { "Y|Y|Y|N" });
                    browsebox.SetColumnWidth(new string[] { "120|220|140|0" });
                    browsebox.SetColumnSummary(new string[] { "N|N|N|N" });

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Save/ Edit/ Insert/ Delete Validations
        /// <summary>
        /// Implements the validations for the datas that are to be saved
        /// </summary>
        /// <returns>True if there are no validation error else false</returns>
        public bool Validations()
        {
            // Rejects the text of DateTime's default value, and the editor then shows the message
            // next to the date field.
            if (dtHolidayDate.Text == "01/01/0001")
            {
                MessageHelper.Show("Holiday Date must be valid.", "Message", dtHolidayDate);
                return false;
            }

            else if (Convert.ToString(dtHolidayDate.Text) != "")
            {
                // The single | evaluates both comparisons, which gives the same result as ||. The
                // bounds are inclusive, so a date equal to the company start or end date passes.
                if (Convert.ToDateTime(dtHolidayDate.DateTime) < Convert.ToDateTime(CurrentCompany.Startdate) | Convert.ToDateTime(dtHolidayDate.DateTime) > Convert.ToDateTime(CurrentCompany.Enddate))
                {
                    MessageHelper.Show("Holiday Date should fall between the Dates Specified in Setup Parameters.", "Message", dtHolidayDate);
                    return false;
                }
                else return true;
            }
            else
            {
                // Empty date text passes validation.
                return true;
            }
        }
        #endregion

        #region ServiceCompletedCallBacks
        void mclient_GetHolidayCompleted(object sender, GetHolidayCompletedEventArgs e)
        {
            IsLoading = false;
            // Role-based toolbar buttons are applied only when the call succeeded. The handler
            // then removes itself so the next client subscription starts clean.
            if (e.Error == null) Helper.RoleButton(crud, e.RoleButton);
            mclient.GetHolidayCompleted -= mclient_GetHolidayCompleted;

            _listfinal = new List<getHolidayMaster>();
            _listHoliday = new List<ListContainer>();

            // Both lists are reset first, so a failed or undecodable result leaves _listfinal
            // empty, not stale.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listHoliday))
            {
                _listfinal = DeCompressor.Execute<List<getHolidayMaster>>(_listHoliday[0].ListItem)     ;
                if (_listfinal.Count == 0)
                {
                    //creates an empty item
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                    {
                        LayoutRoot.DataContext = new getHolidayMaster { HolidayDate = DateTime.Today };
                    }
                    // With no records DataContext ends up null, and every action that checks it
                    // then shows its "no record" message.
                    LayoutRoot.DataContext = null;

                }
                else
                {
                    LastRecordNumber = e.count;
                    // The pager is sized from the service's total count, not from
                    // _listfinal.Count.
                    myPager.InitializePager(LastRecordNumber);

                    if (CurrCRUDState.Equals("Browse"))
                    {
                        // The tab is added only now, after data arrived, under the same title
                        // BrowseClick checks to avoid duplicates.
                        AddTabItem(browsebox, string.Format("{0}-Browse Window", TitleHint));
                        browsebox.ItemsSource = _listfinal;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                    }
                    else if (CurrCRUDState.Equals("Excel"))
                    {                        
                        browsebox.ItemsSource = _listfinal;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        ExcelFileName = "HolidayMaster";
                        sRepHdr = "Holiday Master Details for Financial Year : "+ CurrentCompany.FinancialYear;
                        if (OptionName == "brGeneralMas2287")
                        {
                            ExcelFileName = "BankHolidayMaster";
                            sRepHdr = "Bank Holiday Master Details for Financial Year : " + CurrentCompany.FinancialYear; 
                        }
                        // The grid filled just above is what gets exported, and a non-empty result
                        // text is shown to the user.
                        lcStr = ExportToExcel.ExportDataGrid(browsebox.GridControl, ExcelFileName, ExcelFileName, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                        if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                    }
                    else
                    {                        
                        // Covers the empty, "Inserted", "Updated", "Deleted" and "Print" states:
                        // the first record, row 1, is shown.
                        LayoutRoot.DataContext = _listfinal[0];
                        LastRecordNumber = e.count;
                        myPager._TotalRec = LastRecordNumber;
                    }

                }
            }
        }

        void objService_getHolidayDosFileCompleted(object sender, ReportDataProxy.getHolidayDosFileCompletedEventArgs e1)
        {
            // The dialog is closed before the result is handled, so a preview or print error is
            // reported with no dialog open.
            if (HolidayMasterPrint != null) HolidayMasterPrint.Close();   
            objService.getHolidayDosFileCompleted -= objService_getHolidayDosFileCompleted;
            if (e1.UserState.Equals("Window Preview"))
            {
                biPrintPropertiesView.IsBusy = false;
                if (!DeCompressor.ErrorHandle(e1.Error)) return;
                // Preview: on error the method only clears the busy indicator. Otherwise the XML
                // is unzipped and the report is pointed at it by the zip name without ".zip", so
                // "HOLIDAY.zip" gives "HOLIDAY".
                DeCompressor.UnZipFile(e1.Result, ".xml");
                FenraTo.Web.Reports.Master.GeneralMaster.HolidayMaster report = new FenraTo.Web.Reports.Master.GeneralMaster.HolidayMaster();

                report.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                report.Parameters["OptionName"].Value = OptionName;
                report.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");

                ReportModel reportmodel = new ReportModel(report, this, null, true);
            }
            else
            {

                if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {
                        // File maps to 2, Printer to 1, and Dos Preview to 4.
                        int printerIndex = e1.UserState.Equals("File") == true ? 2 : (e1.UserState.Equals("Printer") == true ? 1 : 4); // 1 for printer and 4 for dos format                        
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, printerIndex);
                    }
                }
                // The busy indicator is cleared here even when the service returned an error.
                biPrintPropertiesView.IsBusy = false;
            }
        }
        
        void mclient_SetHolidayCompleted(object sender, SetHolidayCompletedEventArgs e)
        {
            // This handler serves save, update and delete alike. A null e.Result means success,
            // and any other value is a message from the service.
            mclient.SetHolidayCompleted -= mclient_SetHolidayCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    // The state word goes into the message, for example "Record Inserted
                    // Successfully".
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", dtHolidayDate);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the toolbar leaves its edit state and a fresh blank
                        // record dated today is shown, ready for the next entry.
                        crud.CancelTransaction();
                        LayoutRoot.DataContext = new getHolidayMaster { HolidayDate = DateTime.Today }; // creates an empty item
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        ReadOnly(true);
                        EnableDisable(true);
                        myPager.IsEnabled = true;
                    }

                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        // After a delete the view returns to row 1 and refetches, because the
                        // deleted record can no longer be shown.
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }

                }
                else
                {
                    // On Yes the focus goes back to the field being edited, the date for an insert
                    // or the description for an update, so the user can correct the entry.
                    ErrorWindow.Result MessageResult = MessageHelper.Show(e.Result);
                    if (ErrorWindow.Result.Yes == MessageResult)
                    {
                        if (Convert.ToString(CurrCRUDState) == "Inserted")
                        {
                            this.Dispatcher.BeginInvoke(() => { dtHolidayDate.Focus(); });
                        }
                        else if (Convert.ToString(CurrCRUDState) == "Updated")
                        {
                            this.Dispatcher.BeginInvoke(() => { ctxtHolidayDesc.Focus(); });
                        }
                        else
                        {
                            return;
                        }
                    }
                }
            }
            else
            {
                // On a service error the focus returns to the date field.
                this.Dispatcher.BeginInvoke(() => { dtHolidayDate.Focus(); });
            }            
        }
        #endregion
        #endregion

        public string GetTitle()
        {
            // Same variant test as the constructor, so the title matches the tab header.
            if (OptionName == "brGeneralMas2287") return "Bank Holiday Master";
            else return "Holiday Master";
        }
        #endregion
        #region IClosable.cs Members

        public void Dispose()
        {
            // The timer is stopped first so a tick cannot call getHoliday after the clients are
            // cleared.
            if (_Timer != null) _Timer.Stop();
            _Timer = null;
            if (mclient != null)
            {
                // Each client is aborted before its handlers are removed, so a call still in
                // flight ends without reaching this control.
                mclient.Abort();
                mclient.GetHolidayCompleted -= mclient_GetHolidayCompleted;
                mclient.SetHolidayCompleted -= mclient_SetHolidayCompleted;
            }
            mclient = null;

            if (objService != null)
            {
                objService.Abort();
                objService.getHolidayDosFileCompleted -= objService_getHolidayDosFileCompleted;
            }            
            objService = null;

            ccboHolidayMarket.PopupOpened -= ccboHolidayMarket_PopupOpened;
            ccboHolidayMarket.KeyDown -= ccHolidayMarket_KeyDown;
            // Removing a newly created delegate works because delegates compare equal by target
            // and method.
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            wndPrintOption.GotFocus -= new RoutedEventHandler(wndPrintOption_GotFocus);
            wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
            wndPrintOption.Opened -= new EventHandler(wndPrintOption_Opened);
            ccboHolidayMarket.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ccboHolidayMarket_PreviewLostKeyboardFocus);
            
            if (browsebox != null)
            {
                browsebox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(browsebox_GridRowDoubleClicked);
                browsebox.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(browsebox_GridEnterClicked);
                browsebox = null;
            }
            // Clearing the fields and control references frees the lists and controls. The
            // instance should not be used after this, since any remaining handler would meet null
            // controls.
            ln_RecNo = null;
            LastRecordNumber = 0;
            OptionName = null;
            CurrCRUDState = null;
            ExcelFileName = null;
            sRepHdr = null;
            lcStr = null;
            _listfinal = null;
            lstShortcutInfo = null;
            _listHoliday = null;
            _MainList = null;
            _listtemp = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
            crud = null;
            myPager = null;
            dtHolidayDate = null;
            ctxtHolidayDesc = null;
            layMarket = null;
            ccboHolidayMarket = null;
            wndPrintOption = null;
            biPrintPropertiesView = null;
            lytRepSlctn = null;
            cboSlctOtput = null;
            lytNosCopy = null;
            spnNosCopy = null;
            navcrud = null;
        }
        #endregion
    }
}
