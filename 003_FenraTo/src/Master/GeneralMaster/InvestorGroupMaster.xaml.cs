/*
 * Runs a WPF master screen that lists, pages, adds, edits, deletes, browses, exports and prints
 * investor group records through asynchronous service calls. The constructor calls LoadData, which
 * binds the crud toolbar delegates and starts FillRecords; the delegates set CurrCRUDState before
 * calling the matching button handler, because saving, deleting and the completion handlers read
 * that state. FillRecords fetches every row, and its completion handler either sizes the pager and
 * shows the first row or fills the shared SearchBox for browsing or Excel export. Pager moves call
 * FetchRecords, which loads one row at a time. Save and delete both go through
 * SetInvestorGroupAsync, with CurrCRUDState naming the operation. Printing opens a dialog whose OK
 * button requests a report file, and the completion handler either previews it or hands it to
 * PrintFactory.
 */
#region Using Directives

using System;

using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using AppControls;
using Model;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using LD;
using TalteTra;
using FenraTo.CustomControl;
using Microsoft.VisualBasic;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using DevExpress.Printing.Core.PdfExport.Metafile;
using DevExpress.XtraPrinting;
using System.Text.RegularExpressions;
using System.Reflection;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Settings.Extension;
using DevExpress.Xpf.Grid;

#endregion Using Directives

namespace FenraTo.Master.GeneralMaster
{
    public partial class InvestorGroupMaster : BaseControl, IBaseControl
    {
        #region Variables
        //Services to be Initialized
       MasterServiceClient mclient = null;
       /// <summary>
       /// Report client, recreated for each print request and kept in a field so Dispose can abort
       /// it and detach its completion handler.
       /// </summary>
       MyServiceClient objService = null;
        //----------------------------
       public BaseDXWindow InvestGrpMastPrint = null;
        /// <summary>
        /// Grid window shared by Browse and Excel export; the GetAll completion handler reads it
        /// when the user state is "Browse" or "Excel".
        /// </summary>
        SearchBox browsebox = null;
        /// <summary>
        /// 1-based number of the record on display, kept in step with myPager._CurrRec; it is
        /// nullable because Dispose clears it.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Row count from the last full fetch, used to size the pager.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", as set by the crud delegates in LoadData. It
        /// is sent to the service as the operation, chooses what happens after a save, and forms
        /// the success message.
        /// </summary>
        String CurrCRUDState = String.Empty;
        string RunDateTime = string.Empty;
        string str = String.Empty;
        string lcSql = String.Empty;
        /// <summary>
        /// Result of pancheck: empty when the PAN passes, otherwise the first failing message.
        /// </summary>
        string lc_Msg = string.Empty;

        /// <summary>
        /// Rows for the shortcut-key help grid, built in ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Containers unpacked from a service reply; only the first entry's ListItem is decoded.
        /// </summary>
        List<ListContainer> _listInvestor = null;
        /// <summary>
        /// Rows decoded from the last reply; the browse grid binds to this same list, and "Normal"
        /// loads show its first entry.
        /// </summary>
        List<GetInvestorGroupMaster> _list = null;

        #endregion

        #region Constructors
        /// <summary>
        /// InitializeComponent must run before LoadData, because LoadData configures the named
        /// controls and starts the first fetch; ShortCutBind fills the help grid last.
        /// </summary>
        public InvestorGroupMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = navcrud;
            // Wires the crud delegates, sets the fields to read-only and requests all records; the
            // first one is shown when the reply arrives.
            LoadData();
            ShortCutBind();
        }

        # endregion Constructors

        #region Events

        #region Tool Bar

        //Excel
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        private void btnBasic_PrintClick(Object sender, BasicButtonArgs e)
        {
            // A null DataContext means no record is loaded, which happens when the last fetch
            // returned no rows.
            if (LayoutRoot.DataContext != null)
            {
                // A new dialog is built on each Print click, hosting biPrintPropertiesView.
                // ShowDialog blocks, so the four combo settings below run only after the dialog
                // closes, and they become the defaults for the next opening: file name "INVESTOR",
                // index 2, file name enabled but read-only.
                InvestGrpMastPrint = new BaseDXWindow();
                InvestGrpMastPrint.Title = this.Title + " Printing";
                InvestGrpMastPrint.Content = biPrintPropertiesView;
                // The dialog shares navcrud as its action control, whose OkFunc (set in LoadData)
                // calls BasicButtons_OkClick.
                InvestGrpMastPrint._CurrActionControl = navcrud;
                InvestGrpMastPrint.ShowDialog();
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ComboSelectedIndex = 2;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.TextFileName = "INVESTOR";
            }
            else
            {
                MessageHelper.Show("No Records found for Print.");
            }
        }

        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            // When the print dialog loads, the "Screen" entry is removed from the output choices
            // by filtering on Str1. The cast assumes ItemsSource is a List of Model.tblld.
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                List<Model.tblld> ll_lst = new List<Model.tblld>();
                ll_lst = (List<Model.tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;

                ll_lst = ll_lst.Where(obj => obj.Str1 != "Screen").ToList();

                cboSlctOtput.cboSelectOutput.ItemsSource = ll_lst;
            }
        }

        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            // Sets the dependent controls from the output choice. Printer allows the copy count to
            // change but locks the file name. Either preview forces a single copy and locks the
            // file name. File unlocks the file name.
            if (Convert.ToString(cboSlctOtput.SelectedItem).Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem).Equals("Dos Preview") | Convert.ToString(cboSlctOtput.SelectedItem).Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (Convert.ToString(cboSlctOtput.SelectedItem).Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            // After the copy count is edited, focus goes back to the output selector.
            cboSlctOtput.Focus();
        }

        private void BasicButtons_CancelClick(Object sender, BasicButtonArgs e)
        {
            // Closes the dialog built in btnBasic_PrintClick; it is also closed when the report
            // reply arrives.
            InvestGrpMastPrint.Close();
        }

        private void BasicButtons_OkClick(Object sender, BasicButtonArgs e)
        {
            // The busy indicator is cleared either in getInvestor when the file name is rejected
            // or in objService_getInvestorDosFileCompleted.
            this.biPrintPropertiesView.IsBusy = true;
            // A blank file name is replaced by a single space, which getInvestor treats as
            // missing. The selected output text is passed twice: once as the action, and once as
            // the async user state that the completion handler switches on.
            getInvestor(String.IsNullOrWhiteSpace(cboSlctOtput.TextFileName.ToString()) ? " " : cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), CurrentCompany.Telnofen.ToString(), (cboSlctOtput.SelectedItem).ToString(), (cboSlctOtput.SelectedItem).ToString());

        }


        //Browse
        private void btnBasic_BrowseClick(Object sender, BasicButtonArgs e)
        {
            // Browse is offered only while a record is loaded.
            if (LayoutRoot.DataContext != null)
            {
                //Fetching Data for Browse Dialog Window        

                if (browsebox == null)
                    browsebox = new SearchBox();
                // The double-click handler is attached on every Browse click; Dispose detaches it.
                browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                browsebox.GridControl.FilterString = string.Empty;
                // The columns are configured before Open so the grid shows with the right headers.
                CreateBrowseWindow();
                browsebox.Open(true);

                // The chained assignment sets all three of these properties to false.
                browsebox.KeepPosition = browsebox.GridControl.ShowLoadingPanel = browsebox.GridView.ShowGroupPanel = false;
                browsebox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                browsebox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                browsebox.Height = 400;

                // Fetches all rows; the completion handler binds them to this grid and opens it as
                // a tab.
                FillRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");
        }

        private void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {

                // A negative handle means no data row is focused, so nothing is loaded.
                if (!(browsebox.GridControl.View.FocusedRowHandle < 0))
                {
                    GetInvestorGroupMaster seldata = (GetInvestorGroupMaster)browsebox.GridControl.GetFocusedRow();

                    // The parameter is overwritten with the row's own NROWNUMBER, the hidden last
                    // grid column. For example, picking row 7 shows 7 in the pager and sets
                    // ln_RecNo to 7.
                    SelectedRecordNo = seldata.NROWNUMBER;
                    myPager._CurrRec = SelectedRecordNo;
                    myPager.TxtTop.Text = Convert.ToString(SelectedRecordNo);
                    ln_RecNo = myPager._CurrRec;
                    // The grid row object becomes the form's data directly, with no further fetch.
                    LayoutRoot.DataContext = seldata;
                    SelectedTabIndex = 0;

                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        public void browsebox_Closed(object sender, EventArgs e)
        {
            try
            {
                // BeginInvoke defers the focus change until the dispatcher has finished handling
                // the close.
                ctxtInvestCode.Dispatcher.BeginInvoke(new Action(() => { ctxtInvestCode.Focus(); }));

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Add
        private void btnBasic_AddClick(Object sender, BasicButtonArgs e)
        {
            // Editing mode means enabled and not read-only. The pager is disabled so that paging
            // cannot replace the unsaved record.
            EnableDisable(true);
            ReadOnly(false);
            myPager.IsEnabled = false;
            this.Dispatcher.BeginInvoke(new Action(() => { ctxtInvestCode.Focus(); }));
            // A blank record with Country defaulting to "INDIA" is bound to the form.
            LayoutRoot.DataContext = new GetInvestorGroupMaster { Country = "INDIA" };
        }

        //Save
        private void btnBasic_SaveClick(Object sender, BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Edit
        private void btnBasic_EditClick(Object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                // In edit mode the code is locked below, so focus starts on the name field.
                this.Dispatcher.BeginInvoke(new Action(() => { ctxtInvestName.Focus(); }));
                EnableDisable(true);
                ReadOnly(false);
                myPager.IsEnabled = false;
                ctxtInvestCode.IsReadOnly = true;
                ctxtInvestCode.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }

        //Delete
        private void btnBasic_DeleteClick(Object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                // Delete runs no Validations. It sends the current field values with
                // CurrCRUDState, which DeleteFunc sets to "Deleted".
                myPager.IsEnabled = false;
                prgrBar.Visibility = Visibility.Visible;
                // A new client replaces mclient on each call; the completion handler detaches
                // itself from the mclient field.
                mclient = ServiceFactory.CreateMasterClient();
                mclient.SetInvestorGroupCompleted += new EventHandler<SetInvestorGroupCompletedEventArgs>(mclient_SetInvestorGroupCompleted);
                // Each blank text field is sent as a single space and a blank pincode as 0. A
                // non-numeric pincode makes Convert.ToInt32 throw a FormatException before the
                // call is made.
                mclient.SetInvestorGroupAsync(ctxtInvestCode.Text, ctxtInvestName.Text, String.IsNullOrWhiteSpace(ctxtAddress.Text) ? " " : ctxtAddress.Text, String.IsNullOrWhiteSpace(ctxtCity.Text) ? " " : ctxtCity.Text, String.IsNullOrWhiteSpace(ctxtPincode.Text) ? 0 : Convert.ToInt32(ctxtPincode.Text), String.IsNullOrWhiteSpace(ctxtState.Text) ? " " : ctxtState.Text, String.IsNullOrWhiteSpace(ctxtCountry.Text) ? " " : ctxtCountry.Text, String.IsNullOrWhiteSpace(ctxtTelephone.Text) ? " " : ctxtTelephone.Text, String.IsNullOrWhiteSpace(ctxtFax.Text) ? " " : ctxtFax.Text, String.IsNullOrWhiteSpace(ctxtEmailID.Text) ? " " : ctxtEmailID.Text, String.IsNullOrWhiteSpace(ctxtPAN.Text) ? " " : ctxtPAN.Text, String.IsNullOrWhiteSpace(ctxtMobile.Text) ? " " : ctxtMobile.Text, Convert.ToString(CurrCRUDState));
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }

        #endregion


        private void ctxtEmailID_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            // Whenever the email field is about to lose keyboard focus, focus is sent back to the
            // investor code once the current focus change finishes.
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                ctxtInvestCode.Focus();
            }));
        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager's new index is used as the 1-based record number to fetch.
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        #endregion

        #region Functions

        public void getInvestor(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                // A single space is the marker set by BasicButtons_OkClick for a blank file name.
                if (cOutputFileName == " ")
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    // The run date and time are joined with "|" and appended after "~", giving a
                    // first argument of the form "INVESTOR~date|time".
                    RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                    objService = ServiceFactory.CreateMyReportsClient();
                    // A new report client and handler are created for each request; the handler
                    // receives the output choice as UserState.
                    objService.getInvestorDosFileCompleted += new EventHandler<ReportDataProxy.getInvestorDosFileCompletedEventArgs>(objService_getInvestorDosFileCompleted);
                    objService.getInvestorDosFileAsync(cOutputFileName + "~" + RunDateTime, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        public void SaveClick()
        {
            str = String.Empty;

            // str takes only "Update" or "Save" here; the value sent to the service is
            // CurrCRUDState itself.
            switch (Convert.ToString(CurrCRUDState))
            {
                case "Updated":
                    str = "Update";
                    break;
                case "Inserted":
                    str = "Save";
                    break;
                default:
                    break;
            }
            prgrBar.Visibility = Visibility.Visible;
            // Validation stops at the first failure, which shows a message and focuses the failing
            // field.
            if (Validations())
            {
                mclient = ServiceFactory.CreateMasterClient();
                mclient.SetInvestorGroupCompleted += new EventHandler<SetInvestorGroupCompletedEventArgs>(mclient_SetInvestorGroupCompleted);
                // This is the same call that delete makes; the last argument, CurrCRUDState, tells
                // the service whether to insert or update.
                mclient.SetInvestorGroupAsync(ctxtInvestCode.Text, ctxtInvestName.Text, String.IsNullOrWhiteSpace(ctxtAddress.Text) ? " " : ctxtAddress.Text, String.IsNullOrWhiteSpace(ctxtCity.Text) ? " " : ctxtCity.Text, String.IsNullOrWhiteSpace(ctxtPincode.Text) ? 0 : Convert.ToInt32(ctxtPincode.Text), String.IsNullOrWhiteSpace(ctxtState.Text) ? " " : ctxtState.Text, String.IsNullOrWhiteSpace(ctxtCountry.Text) ? " " : ctxtCountry.Text, String.IsNullOrWhiteSpace(ctxtTelephone.Text) ? " " : ctxtTelephone.Text, String.IsNullOrWhiteSpace(ctxtFax.Text) ? " " : ctxtFax.Text, String.IsNullOrWhiteSpace(ctxtEmailID.Text) ? " " : ctxtEmailID.Text, String.IsNullOrWhiteSpace(ctxtPAN.Text) ? " " : ctxtPAN.Text, String.IsNullOrWhiteSpace(ctxtMobile.Text) ? " " : ctxtMobile.Text, Convert.ToString(CurrCRUDState));
                // The progress bar is hidden as soon as the async call starts, not when it
                // completes.
                prgrBar.Visibility = Visibility.Collapsed;
            }
            else
            {
                prgrBar.Visibility = Visibility.Collapsed;
                // When validation fails, crud's form state is set to the mode of the pending
                // operation before CancelTransaction is called on it; any state other than
                // "Inserted" or "Updated" maps to DELETE.
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.ADD;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.EDIT;
                else
                    crud.CurrFormState = FormStates.DELETE;
                crud.CancelTransaction();
            }
        }

        //Loads when Page is Initialized
        void LoadData()
        {	//Configuration progbar.
            // The progress bar uses a marquee style because these calls report no progress amount.
            this.prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();

            // Code and name are the two required fields, matching the first two checks in
            // Validations.
            MyControlManager.SetIsRequired(ctxtInvestCode, true);
            MyControlManager.SetIsRequired(ctxtInvestName, true);

            _CurrCRUDControl = crud;
            //Binding Functions for CRUD
            crud.AddFunc = delegate
          {
              // Each crud delegate sets CurrCRUDState before calling its handler, because
              // SaveClick, delete and mclient_SetInvestorGroupCompleted all branch on it.
              CurrCRUDState = "Inserted";
              btnBasic_AddClick(null, null);
              return true;
          };
            crud.EditFunc = delegate
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };
            crud.DeleteFunc = delegate
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick(null, null);
                return true;
            };
            crud.ExcelFunc = delegate
            {
                btnBasic_ExcelClick(null, null);
                return true;
            };
            crud.PrintFunc = delegate
            {
                btnBasic_PrintClick(null, null);
                return true;
            };
            crud.SaveFunc = delegate
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            crud.BrowseFunc = delegate
            {
                btnBasic_BrowseClick(null, null);
                return true;
            };
            crud.InfoFunc = delegate
                {
                    InfoClick();
                    return true;
                };
            // Cancel returns to view mode (enabled but read-only), reloads all records and resets
            // paging to the first record.
            crud.CancelFunc = delegate
            {
                EnableDisable(true);
                ReadOnly(true);
                FillRecords("Normal");

                // Resets to record 1 because the "Normal" reload shows _list[0].
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                ctxtInvestCode.Dispatcher.BeginInvoke(new Action(() => { ctxtInvestCode.Focus(); }));
                return true;

            };
            // The OK button of the shared navigation control starts the print request.
            navcrud.OkFunc = delegate
                                 {
                                     BasicButtons_OkClick(null, null);
                                     return true;
                                 }; 
            // The screen starts in view mode and loads its first record.
            ReadOnly(true);
            FillRecords("Normal");
        }

        private void InfoClick()
        {
            // Shows the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Each row holds an action, its key combination and a description. Only Add, Edit and
            // Delete carry a STr4 key.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Add",
                STr2 = "Alt + A",
                STr3 = "Add new Data",
                STr4 = "INVESTORGROUPMASTERADD"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Edit",
                STr2 = "Alt + E",
                STr3 = "Edit Previous Data",
                STr4 = "INVESTORGROUPMASTEREDIT"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Delete",
                STr2 = "Alt + X",
                STr3 = "Delete Data",
                STr4 = "INVESTORGROUPMASTERDELETE"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Cancel",
                STr2 = "Alt + C",
                STr3 = "Cancel Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Browse",
                STr2 = "Alt + B",
                STr3 = "Browse Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + Q",
                STr3 = "Export to Excel"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Print",
                STr2 = "Alt + P",
                STr3 = "Print Data"
            });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Paired with ReadOnly: view mode is enabled plus read-only, and edit mode is enabled plus
        /// writable.
        /// </summary>
        public void EnableDisable(bool status)
        {
            ctxtInvestCode.IsEnabled = status;
            ctxtInvestName.IsEnabled = status;
            ctxtAddress.IsEnabled = status;
            ctxtCity.IsEnabled = status;
            ctxtState.IsEnabled = status;
            ctxtTelephone.IsEnabled = status;
            ctxtCountry.IsEnabled = status;
            ctxtPincode.IsEnabled = status;
            ctxtMobile.IsEnabled = status;
            ctxtEmailID.IsEnabled = status;
            ctxtFax.IsEnabled = status;
            ctxtPAN.IsEnabled = status;
        }

        public void ReadOnly(bool status)
        {
            ctxtInvestCode.IsReadOnly = status;
            ctxtInvestName.IsReadOnly = status;
            ctxtAddress.IsReadOnly = status;
            ctxtCity.IsReadOnly = status;
            ctxtState.IsReadOnly = status;
            ctxtTelephone.IsReadOnly = status;
            ctxtCountry.IsReadOnly = status;
            ctxtPincode.IsReadOnly = status;
            ctxtMobile.IsReadOnly = status;
            ctxtEmailID.IsReadOnly = status;
            ctxtFax.IsReadOnly = status;
            ctxtPAN.IsReadOnly = status;
        }

        #region GenerateExcelFile()

        public void GenerateExcelFile()
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    // Excel export always builds a fresh SearchBox, replacing the one Browse uses,
                    // and exports from its grid when the "Excel" reply arrives.
                    browsebox = new SearchBox();
                    CreateBrowseWindow();
                    browsebox.Open(true);
                    FillRecords("Excel");
                }
                else
                {
                    MessageHelper.Show("No record found for Export to Excel.");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion
        #region CreateBrowseWindow()
        public void CreateBrowseWindow()
        {
            try
            {
                browsebox.GridControl.FilterString = String.Empty;
                // The report code is passed through as given.
                browsebox.SetReportCode("510");
                browsebox.GridView.ShowGroupPanel = false;
                browsebox.KeepPosition = false;
                browsebox.SearchTitle = "Browse Investor Group Master Data";
                // These six pipe-separated strings line up by position across 13 columns: header,
                // type (C or N), field name, visibility, width and summary flag. A column added or
                // moved must change all six at the same position. The last column, NROWNUMBER, is
                // hidden with width 0 and is read on double-click.
                browsebox.SetFieldHeader(new string[]{ "Code|Investor-Group Name|Address|City|Pincode|State|Country|Telephone|Fax|PAN/GIR|Mobile|Email Id's|NROWNUMBER" });
                browsebox.SetDataType(new string[] { "C|C|C|C|N|C|C|C|C|C|C|C|N" });
                browsebox.SetFieldName(new string[] { "InvestorGroupID|InvestorGroupName|Address|City|Pincode|State|Country|Telephone|Fax|PanGir|Mobile|EmailID|NROWNUMBER" });
                browsebox.SetColumnVisible(new string[] { "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N" });
                browsebox.SetColumnWidth(new string[] { "100|200|200|100|100|100|100|100|100|100|100|100|0" });
                browsebox.SetColumnSummary(new string[] { "N|N|N|N|N|N|N|N|N|N|N|N|N" });
                browsebox.ShowColumnChooser(false);
                // The loading panel shows until data arrives; btnBasic_BrowseClick turns it off
                // after Open.
                browsebox.GridControl.ShowLoadingPanel = true;

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region FillRecords(String cCalledFor)
        public void FillRecords(string cCalledFor)
        {
            try
            {
                lcSql = String.Empty;

                bool pagerFlag = false;

                prgrBar.Visibility = Visibility.Visible;

                // Full loads always send pagerFlag as true, while FetchRecords sends false.
                pagerFlag = true;


                mclient = ServiceFactory.CreateMasterClient();
                mclient.GetInvestorGroupCompleted += new EventHandler<GetInvestorGroupCompletedEventArgs>(mclient_GetInvestorGroupCompleted);
                // A null record number asks for all rows. cCalledFor is sent both as an argument
                // and as the user state the completion handler switches on.
                mclient.GetInvestorGroupAsync(null, pagerFlag, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region FetchRecords(int? RecordNumber)
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                // The progress bar is shown and hidden around the call to start the request, not
                // around the reply.
                prgrBar.Visibility = Visibility.Visible;
                mclient = ServiceFactory.CreateMasterClient();
                // Single-record replies go to a separate handler, which shows the row without
                // touching the pager.
                mclient.GetInvestorGroupCompleted += new EventHandler<GetInvestorGroupCompletedEventArgs>(mclient_GetInvestorGroupCompleted1);
                mclient.GetInvestorGroupAsync(RecordNumber, false, "View", null);

                prgrBar.Visibility = Visibility.Collapsed;

                // The record number is stored before the reply arrives. The (int) cast throws
                // InvalidOperationException when RecordNumber is null.
                ln_RecNo = RecordNumber;
                myPager._CurrRec = (int)ln_RecNo;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        public bool Validations()
        {
            String str;

            // Checks run in order: code, name, PAN, mobile, email. The first failure wins.
            if (String.IsNullOrWhiteSpace(ctxtInvestCode.Text))
            {
                MessageHelper.Show("Investor Code cannot be left Empty.", "Message", ctxtInvestCode);
                return false;
            }
            if (String.IsNullOrWhiteSpace(ctxtInvestName.Text))
            {
                MessageHelper.Show("Investor Name cannot be left Empty.", "Message", ctxtInvestName);
                return false;
            }
            // PAN and mobile are checked only when entered; blank values pass.
            if (!string.IsNullOrWhiteSpace(ctxtPAN.Text))
            {
                str = pancheck(ctxtPAN.Text);
                if (str != "")
                {
                    MessageHelper.Show(str, "Message", ctxtPAN);
                    return false;
                }
            }
            if (!string.IsNullOrWhiteSpace(ctxtMobile.Text))
            {
                // Only the length is checked, so any ten or more characters pass.
                if (ctxtMobile.Text.Length < 10)
                {
                    MessageHelper.Show("Mobile Number must be valid.", "Message", ctxtMobile);
                    return false;
                }
            }
            // Relies on the editor's own validation state rather than checking the text here.
            if (ctxtEmailID.HasValidationError)
            {
                MessageHelper.Show("Email ID must be valid.", "Message", ctxtEmailID);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns an empty string when the PAN passes, otherwise the first failing message.
        /// Strings.Mid is 1-based: positions 1 to 5 and 10 must have character codes in 65 to 90 or
        /// 97 to 122, and positions 6 to 9 must be in 48 to 57. "ABCDE1234F" passes; "ABCD11234F"
        /// fails at position 5; "ABC" gives the 10-digit message.
        /// </summary>
        public string pancheck(string txtcheck)
        {
            lc_Msg = String.Empty;
            Regex regpan = new Regex(@"[A-Z]{5}\d{4}[A-Z]{1}");
            if (txtcheck.Length == 10)
            {
                for (int i = 1; i <= 5; i++)
                {
                    int k = Strings.AscW(Strings.Mid(txtcheck, i, 1));
                    // The | and & operators evaluate both sides; the condition is true for any
                    // code outside both letter ranges. For example, '1' has code 49, which is
                    // below 65.
                    if (k < 65 | (k > 90 & k < 97) | k > 122)
                    {
                        lc_Msg = "First 5 Digits of Pan No. has to be Alpha";
                        return lc_Msg;
                    }
                }
                for (int i = 6; i <= 9; i++)
                {
                    int j = Strings.AscW(Strings.Mid(txtcheck, i, 1));
                    if (j < 48 | j > 57)
                    {
                        lc_Msg = "4 Digits After First 5 of Pan # has to be Numeric";
                        return lc_Msg;
                    }
                }
                int q = Strings.AscW(Strings.Mid(txtcheck, 10, 1));
                if (q < 65 | (q > 90 & q < 97) | q > 122)
                {
                    lc_Msg = "Last Digits has to be capital in Alpha";
                    return lc_Msg;
                }
            }
            else if (txtcheck.Length != 10)
            {
                lc_Msg = "Pan No. has to be 10 Digit";
                return lc_Msg;
            }
            return lc_Msg;
        }

        #endregion

        #region mclient_Events
        #region objService_getInvestorDosFileCompleted
        void objService_getInvestorDosFileCompleted(object sender, ReportDataProxy.getInvestorDosFileCompletedEventArgs e1)
        {
            // The print dialog closes before the result is inspected, whatever the outcome.
            InvestGrpMastPrint.Close();
            // UserState is the output text chosen in the dialog, passed by BasicButtons_OkClick.
            if (e1.UserState.Equals("Window Preview"))
            {
                this.biPrintPropertiesView.IsBusy = false;
                // ErrorHandle returning false ends handling here; busy has already been cleared.
                if (!DeCompressor.ErrorHandle(e1.Error))
                    return;
                // The reply is unpacked to XML, and the report reads it under the zip name with
                // ".zip" removed; for example, "abc.zip" becomes "abc".
                DeCompressor.UnZipFile(e1.Result, ".xml", false);
                FenraTo.Web.Reports.Master.GeneralMaster.InvestorGroupMaster rptInvestorgrp = new Web.Reports.Master.GeneralMaster.InvestorGroupMaster();
                rptInvestorgrp.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                rptInvestorgrp.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                rptInvestorgrp.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                rptInvestorgrp.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                rptInvestorgrp.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");
                // Constructing ReportModel with the report and this control shows the preview.
                new ReportModel(rptInvestorgrp, this, null);
            }
            else
            {
                if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e1.Error))
                    {                     
                        // The nested conditional maps "File" to 2, "Printer" to 1, and anything
                        // else, here "Dos Preview", to 4.
                        int nSelectedOutput = e1.UserState.Equals("File") ? 2 : e1.UserState.Equals("Printer") ? 1 : 4 ;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, nSelectedOutput);
                    }
                    
                }
                // Busy is cleared for every non-preview output, including failed replies.
                this.biPrintPropertiesView.IsBusy = false;
            }
           
        } 
        #endregion

        //Get
        void mclient_GetInvestorGroupCompleted1(object sender, GetInvestorGroupCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetInvestorGroupCompleted -= new EventHandler<GetInvestorGroupCompletedEventArgs>(mclient_GetInvestorGroupCompleted1);
            // The list is reset before the out parameter overwrites it.
            _listInvestor = new List<ListContainer>();
            if (
            DeCompressor.ErrorHandle(e.Error) &&
            DeCompressor.Execute(e.Result, out _listInvestor))
            {
                // Only the first container and its first row are used, because FetchRecords asks
                // for a single record.
                if (_listInvestor.Count > 0)
                {
                    _list = DeCompressor.Execute<List<GetInvestorGroupMaster>>(_listInvestor[0].ListItem);
                    LayoutRoot.DataContext = _list[0];
                }
            }
            else
            {
                // On an error or failed unpacking, paging is reset to 1 but the form keeps its
                // current data.
                ln_RecNo = 1;
                myPager._CurrRec = (int)ln_RecNo;
            }

        }

        //GetAll
        void mclient_GetInvestorGroupCompleted(object sender, GetInvestorGroupCompletedEventArgs e)
        {
            // Hidden first, so the progress bar clears even when the reply failed.
            prgrBar.Visibility = Visibility.Collapsed;
            // Applies the button permissions returned with the reply to the crud toolbar.
            Helper.RoleButton(crud, e.RoleButton);
            // Detaches from the current mclient so each request's handler runs once.
            mclient.GetInvestorGroupCompleted -= new EventHandler<GetInvestorGroupCompletedEventArgs>(mclient_GetInvestorGroupCompleted);
            _listInvestor = new List<ListContainer>();
            if (
                DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out _listInvestor))
            {
                // Assumes the reply holds at least one container.
                _list = DeCompressor.Execute<List<GetInvestorGroupMaster>>(_listInvestor[0].ListItem);
                // An empty result leaves DataContext null, which makes Print, Browse, Edit, Delete
                // and Excel show their "no record" messages.
                if (_list.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                        LayoutRoot.DataContext = new GetInvestorGroupMaster { Country = "INDIA" };
                    LayoutRoot.DataContext = null;
                }
                else
                {
                    // The pager is sized to the row count; with 25 rows, pages 1 to 25 each fetch
                    // one record through FetchRecords.
                    LastRecordNumber = _list.Count;
                    myPager.InitializePager(LastRecordNumber);
                    if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                    {
                        // The grid binds to the same row objects that the double-click handler
                        // casts to GetInvestorGroupMaster.
                        browsebox.GridControl.ItemsSource = _list;

                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        if (e.UserState.Equals("Browse"))
                            this.AddTabItem(browsebox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                        else if (e.UserState.Equals("Excel"))
                        {
                            String MyStaticData = "Investor Group Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                            // Exports the grid as loaded, with a heading that names the financial
                            // year. A non-blank return message is shown to the user.
                            String lc_ExportMsg = ExportToExcel.ExportDataGrid(browsebox.GridControl, "InvestorMaster", "InvestorMaster", MyStaticData, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                            if (!string.IsNullOrWhiteSpace(lc_ExportMsg))
                                MessageHelper.Show(lc_ExportMsg, "Export Done", "");
                        }
                    }
                    else
                    {
                        // A "Normal" load shows the first row and puts focus on the code.
                        LayoutRoot.DataContext = _list[0];
                        this.Dispatcher.BeginInvoke(new Action(() => { ctxtInvestCode.Focus(); }));
                    }
                }
            }
        }

        //Save & Update
        void mclient_SetInvestorGroupCompleted(object sender, SetInvestorGroupCompletedEventArgs e)
        {
            // Detached at once, because a new client and handler are created for every save or
            // delete.
            mclient.SetInvestorGroupCompleted -= new EventHandler<SetInvestorGroupCompletedEventArgs>(mclient_SetInvestorGroupCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Only a null Result counts as success; a non-null Result changes nothing on
                // screen.
                if (e.Result == null)
                {
                    // The message is built from the state, for example "Record Updated
                    // Successfully".
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ctxtInvestCode);
                    prgrBar.Visibility = Visibility.Collapsed;
                    myPager.IsEnabled = true;
                    // After an insert, a blank record is bound, crud returns to ADD mode through
                    // CancelTransaction and paging stays disabled.
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        LayoutRoot.DataContext = new GetInvestorGroupMaster();
                        crud.CurrFormState = FormStates.ADD;
                        crud.CancelTransaction();
                        myPager.IsEnabled = false;
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        // After an update, the form returns to view mode and all records are
                        // reloaded, showing the first.
                        ReadOnly(true);
                        EnableDisable(true);
                        FillRecords("Normal");
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {

                        // After a delete, paging restarts at record 1 and all records are
                        // reloaded.
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        FillRecords("Normal");
                    }
                }
            }
            else
            {
                // On a failed call, crud is put back in the pending operation's mode and
                // CancelTransaction is called, as in SaveClick.
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.ADD;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.EDIT;
                else
                    crud.CurrFormState = FormStates.DELETE;
                crud.CancelTransaction();
                prgrBar.Visibility = Visibility.Collapsed;
            }
        }
        #endregion   

        #region IBaseControl
        public string GetTitle()
        {
            return "Investor Group Master";
        }
        /// <summary>
        /// The control that receives focus by default, the investor code field.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.ctxtInvestCode; }
        }

        /// <summary>
        /// Aborts any open clients, detaches every handler this screen uses and clears all fields
        /// and controls; the control cannot be used afterwards.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetInvestorGroupCompleted -= new EventHandler<GetInvestorGroupCompletedEventArgs>(mclient_GetInvestorGroupCompleted);
                mclient.GetInvestorGroupCompleted -= new EventHandler<GetInvestorGroupCompletedEventArgs>(mclient_GetInvestorGroupCompleted1);
                mclient.SetInvestorGroupCompleted -= new EventHandler<SetInvestorGroupCompletedEventArgs>(mclient_SetInvestorGroupCompleted);                
            }

            mclient = null;

            if (objService != null)
            {
                objService.Abort();
                objService.getInvestorDosFileCompleted -= new EventHandler<ReportDataProxy.getInvestorDosFileCompletedEventArgs>(objService_getInvestorDosFileCompleted);
            }

            objService = null;

            // Detaches the pager, print-option, copy-count and email handlers.
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            spnNosCopy.LostFocus -= new RoutedEventHandler(spnNosCopy_LostFocus);
            wndPrintOption.GotFocus -= new RoutedEventHandler(wndPrintOption_GotFocus);
            wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
            ctxtEmailID.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ctxtEmailID_PreviewLostKeyboardFocus);
           
            if (browsebox != null)
            {
                browsebox.Closed -= new EventHandler(browsebox_Closed);
                browsebox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
            }

            browsebox = null;
            lstShortcutInfo = null;
            _listInvestor = null;
            _list = null;

            ln_RecNo = null;
            LastRecordNumber = 0;

            CurrCRUDState = null;
            RunDateTime = null;
            str = null;
            lcSql = null;
            lc_Msg = null;

            // Clearing the data and content drops bindings before the named controls are nulled.
            this.DataContext = null;
            this.Content = null;

            LayoutRoot = null;
            crud = null;
            myPager = null;
            ctxtInvestCode = null;
            prgrBar = null;
            ctxtInvestName = null;
            ctxtAddress = null;
            ctxtCity = null;
            ctxtPincode = null;
            ctxtState = null;
            ctxtCountry = null;
            ctxtTelephone = null;
            ctxtFax = null;
            ctxtPAN = null;
            ctxtMobile = null;
            ctxtEmailID = null;
            wndPrintOption = null;
            biPrintPropertiesView = null;
            lytRepSlctn = null;

            // Only the output combo and the copy spinner are disposed; the other controls are just
            // released.
            if (cboSlctOtput != null)
                cboSlctOtput.Dispose();
            cboSlctOtput = null;

            lytNosCopy = null;

            if (spnNosCopy != null)
                spnNosCopy.Dispose();
            spnNosCopy = null;

            navcrud = null;
        }

        #endregion

    }


}
