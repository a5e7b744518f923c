/*
 * Maintains the slip book master screen. It loads slip books and exchanges from the master service
 * and shows one record at a time through a pager. The user can add, edit, delete, browse, export
 * or print them. Button delegates wired in the constructor set CurrCRUDState first, and that
 * string then steers the save's checks, the one-letter action code Assign sends and what the
 * save-completed handler does next. Each service call builds a fresh client, attaches a completion
 * handler and raises IsLoading until the reply clears it. loslipMaster is the shared list that the
 * pager, browse grid, duplicate check and delete lookup all read.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using System.Collections.Generic;
using FenraTo.CustomControl;
using TalteTra;
using System.ServiceModel;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using FenraTo.Web.Reports;
namespace FenraTo.Master.GeneralMaster
{
  
    public partial class SlipBookMaster : BaseControl, IBaseControl
    {  
        #region Initialisation

        /// <summary>
        /// Replaced with a new instance on each browse; the Excel export reuses whichever instance
        /// is current, so it works without a browse having been opened.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Built afresh on each print click and closed by the OK handler right after the print
        /// request is sent.
        /// </summary>
        private BaseDXWindow loSlipBookPrint = null;
        /// <summary>
        /// The checked handlers set these to 1 and the unchecked handlers to 0; both are passed as
        /// they stand to the slip print request on OK.
        /// </summary>
        private int nchkentDepo = 1, nchkentSliptype = 1;             //Used For Partial Print - CheckStatus
        
        /// <summary>
        /// Zero-based index of the shown record once the pager or browse grid moves; each load sets
        /// it to 1.
        /// </summary>
        int ln_RecNo = 1;                                           //Used for pagger
        /// <summary>
        /// Record count handed to the pager after each load.
        /// </summary>
        int ln_MaxRecNo = 0;                                        //Used for Pagger
        public SlipBookMaster()
        {
            AllowMultipleInstance = false;
            // InitializeComponent must run first, because every line below uses named controls
            // such as btnBasic.
            this.InitializeComponent();
            this._CurrCRUDControl = btnBasic;
            CrudNavigation();
            ShortCutBind();
            // Starts the asynchronous load; the lists filled below are only bound to combos later,
            // in add and print, so filling them after this call does not race the reply.
            FillViewData();
            // The order fixes each device's SelectedIndex: 0 Print, 1 File, 2 Window Preview, 3
            // Dos Preview; the OK, device-change and print-completion handlers branch on these
            // numbers.
            OutTypes.Add(new Outputype { oTypes = "Print" });
            OutTypes.Add(new Outputype { oTypes = "File" });
            OutTypes.Add(new Outputype { oTypes = "Window Preview" });
            OutTypes.Add(new Outputype { oTypes = "Dos Preview" });
            // Index 0 is CDSL and 1 is NSDL; add mode selects index 1.
            Depossitary.Add(new Depository { Depos = "CDSL" });
            Depossitary.Add(new Depository { Depos = "NSDL" });
            // Listed unsorted here; add and print bind a copy sorted by code, which puts BA first.
            DepBooktype.Add(new DepSitBookType { _DBType = "IS" });
            DepBooktype.Add(new DepSitBookType { _DBType = "PS" });
            DepBooktype.Add(new DepSitBookType { _DBType = "DO" });
            DepBooktype.Add(new DepSitBookType { _DBType = "ID" });
            DepBooktype.Add(new DepSitBookType { _DBType = "BN" });
            DepBooktype.Add(new DepSitBookType { _DBType = "PT" });
            DepBooktype.Add(new DepSitBookType { _DBType = "BE" });
            DepBooktype.Add(new DepSitBookType { _DBType = "PP" });
            DepBooktype.Add(new DepSitBookType { _DBType = "BC" });
            DepBooktype.Add(new DepSitBookType { _DBType = "PO" });
            DepBooktype.Add(new DepSitBookType { _DBType = "BA" });
            DepBooktype.Add(new DepSitBookType { _DBType = "PN" });
            
        }

        #endregion Initialisation

        #region CrudNavigation

        /// <summary>
        /// Each delegate runs its handler and returns true. Add, edit and delete set CurrCRUDState
        /// before their handler, because the save and its completion read it to choose the insert,
        /// update or delete path.
        /// </summary>
        private void CrudNavigation()
        {
            
            btnBasic.AddFunc = () =>
             {
                 this.CurrCRUDState = "Inserted";
                 this.btnBasic_AddClick();
                 return true;
             };
            btnBasic.EditFunc = () =>
            {
                this.CurrCRUDState = "Updated";
                this.btnBasic_EditClick();
                return true;
            };
            btnBasic.DeleteFunc = () =>
            {
                this.CurrCRUDState = "Deleted";
                this.btnBasic_DeleteClick();
                return true;
            };
            // Save leaves the state as it is, so it still tells whether an insert or an update is
            // being saved.
            btnBasic.SaveFunc = () =>
            {
                this.btnBasic_SaveClick();
                return true;
            };
            btnBasic.ExcelFunc = () =>
            {
                this.btnBasic_ExcelClick();
                return true;
            };
            btnBasic.BrowseFunc = () =>
            {
                this.btnBasic_BrowseClick();
                return true;
            };
            btnBasic.PrintFunc = () =>
            {
                this.btnBasic_PrintClick();
                return true;
            };
            // Cancel reloads from the service, which also clears CurrCRUDState, re-enables the
            // pager and makes every field read-only again.
            btnBasic.CancelFunc = () =>
            {
                FillViewData();
                return true;
            };
            btnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // This OK button belongs to the print dialog, not to the record toolbar.
            btnbasicok.OkFunc = () =>
             {
                 BasicButtons_OkClick();
                 return true;
             };
              
            
        }
        #endregion CrudNavigation

        #region Shortcut Key
        /// <summary>
        /// Asks the base control to show the shortcut grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()//Shortcut Key called here
        {
            base.ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            
           // Each entry holds the action name, its key combination and a description; only add,
           // edit and delete carry a fourth code. The list is handed to the shortcut grid once, at
           // construction.
           lstShortcutInfo = new List<tbllds>();
                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Add",
                           STr2 = "Alt + A",
                           STr3 = "Add new Data",
                           STr4 = "SLIPBOOKADD"
                       }
                       );

                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Edit",
                           STr2 = "Alt + E",
                           STr3 = "Edit Previous Data",
                           STr4 = "SLIPBOOKEDIT"
                       }
                       );

                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Delete",
                           STr2 = "Alt + X",
                           STr3 = "Delete Data",
                           STr4 = "SLIPBOOKDEL"
                       }
                       );

                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Save",
                           STr2 = "Alt + S",
                           STr3 = "Save Data"
                       }
                       );
                     
                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Cancel",
                           STr2 = "Alt + C",
                           STr3 = "Cancel Data"
                       }
                       );

                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Browse",
                           STr2 = "Alt + B",
                           STr3 = "Browse Data"
                       }
                       );

                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Excel",
                           STr2 = "Alt + Q",
                           STr3 = "Export to Excel"
                       }
                       );

                       lstShortcutInfo.Add(new tbllds
                       {
                           STr1 = "Print",
                           STr2 = "Alt + P",
                           STr3 = "Print Data"
                       }
                       );
           
             ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
            
        }
        #endregion Shortcut Key

        #region FillViewData
        /// <summary>
        /// Clears CurrCRUDState, ending any add or edit mode, then requests slip books and
        /// exchanges on a new client; the rest happens in mslipbook_getSlipBookMasterCompleted.
        /// </summary>
        private void FillViewData()
        {
            CurrCRUDState = string.Empty;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getSlipBookMasterCompleted += new EventHandler<MasterProxy.getSlipBookMasterCompletedEventArgs>(mslipbook_getSlipBookMasterCompleted);
            mClient.getSlipBookMasterAsync();
            // IsLoading stays set until the completion handler clears it.
            base.IsLoading = true;
        }

        #endregion FillViewData

        #region Assign And Clear
        /// <summary>
        /// Copies the form into a new SlipBookParam for the insert, update or delete call; the
        /// result is also kept in the field.
        /// </summary>
        private Model.slipbookdetailsParam Assign()
        {
            SlipBookParam = new Model.slipbookdetailsParam();
            SlipBookParam.icfirmnumber = CurrentCompany.Firmnumber;
            SlipBookParam.icbooktype = ccboDepository.Text;
            SlipBookParam.icslipbook = ccboDepositoryBooktype.Text;
            SlipBookParam.inbooknumber = Convert.ToInt64(ntxtBooknumber.Value);
            SlipBookParam.instartslipnumber = Convert.ToInt64(ntxtStartnumber.Value);
            SlipBookParam.inendslipnumber = Convert.ToInt64(ntxtEndnumber.Value);
            SlipBookParam.inentriesallowed = Convert.ToInt64(ntxtEntriesallowed.Value);
            SlipBookParam.inused = Convert.ToInt32(ntxtSlipbookused.Value);
            // Total pages counts both ends: start 101 and end 150 give 50.
            decimal pages = (ntxtEndnumber.Value - ntxtStartnumber.Value) + 1;
            SlipBookParam.intotalpages = Convert.ToInt64(pages);
            SlipBookParam.icexchcode = ccboexchange.Text;
            // First letter of the state: Inserted gives I, Updated gives U, Deleted gives D.
            SlipBookParam.icuact = Convert.ToString(CurrCRUDState).Substring(0,1);
            // An empty prefix is sent as one space rather than an empty string.
            SlipBookParam.icprefix = String.IsNullOrEmpty(ctxtPrefix.Text) ? " " : ctxtPrefix.Text;
            return SlipBookParam;
        }
        /// <summary>
        /// Puts the form in add mode: it disables the pager, makes the fields editable, rebinds the
        /// combos and resets every number. It is also called after a successful insert, so the next
        /// book can be typed straight away.
        /// </summary>
        private void AddFunction()
        {
            // Needs the slip list to exist and at least one exchange, since the exchange combo is
            // filled from loExchange.
            if (loslipMaster != null && loExchange.Count > 0)
            {
                myPager.IsEnabled = false;
                ccboexchange.IsReadOnly = ccboDepository.IsReadOnly = ccboDepositoryBooktype.IsReadOnly = ntxtBooknumber.IsReadOnly = ntxtStartnumber.IsReadOnly = ntxtEndnumber.IsReadOnly =
                    ntxtEntriesallowed.IsReadOnly = ctxtPrefix.IsReadOnly = false;
                // The used count stays read-only and is reset to 0 below, so a new book always
                // starts unused.
                ntxtSlipbookused.IsReadOnly  = true;
                

                // The load put plain text into these combos; their items are cleared before the
                // sorted source is bound.
                ccboexchange.Items.Clear();
                ccboexchange.ItemsSource = loExchange.OrderBy(x => x.CODE).ToList<Model.getExchangemaster>();
                ccboexchange.ValueMember = "CODE";
                ccboexchange.DisplayMember = "CODE";
                ccboexchange.SelectedIndex = 0;
              
                ccboDepository.Items.Clear();
                ccboDepository.ItemsSource = Depossitary;
                ccboDepository.DisplayMember = "Depos";
                // Index 1 picks NSDL, in the order set by the constructor.
                ccboDepository.SelectedIndex = 1;

                ccboDepositoryBooktype.Items.Clear();
                ccboDepositoryBooktype.ItemsSource = DepBooktype.OrderBy(x => x._DBType).ToList<DepSitBookType>();
                ccboDepositoryBooktype.ValueMember = "_DBType";
                ccboDepositoryBooktype.DisplayMember = "_DBType";
                // Sorted alphabetically, so index 0 is BA.
                ccboDepositoryBooktype.SelectedIndex = 0;


                ntxtBooknumber.Value = 0;
                ntxtStartnumber.Value = 0;
                ntxtEndnumber.Value = 0;
                ntxtEntriesallowed.Value = 0;
                ntxtSlipbookused.Value = 0;
                ctxtPrefix.Text = "";

                // Focus is queued on the dispatcher, so it runs after the current work, once the
                // rebound controls are ready.
                Dispatcher.BeginInvoke(() =>
                {
                    ccboexchange.Focus();
                });
                
            }
            else
            {
                MessageHelper.Show("Exchange Master Table does not contain any records","No Data");
            
            }
           
        }

        #endregion Assign And Clear

        #region Crude Operations Functions/Events

        private void btnBasic_AddClick()
        {
            AddFunction();
         
        }
        /// <summary>
        /// Edit keeps exchange, depository, book type and book number read-only. Those four fields
        /// identify the record in the duplicate check and in the delete lookup, so only the
        /// numbers, the used count and the prefix can change.
        /// </summary>
        private void btnBasic_EditClick()            //Edit functionality written here
        {
           
            if (loslipMaster != null && loslipMaster.Count > 0)
            {
                myPager.IsEnabled = false;
                ccboexchange.IsReadOnly = true;
                ccboDepository.IsReadOnly = true;
                ccboDepositoryBooktype.IsReadOnly = true;
                ntxtBooknumber.IsReadOnly = true;
                ntxtStartnumber.IsReadOnly = false;
                ntxtEndnumber.IsReadOnly = false;
                ntxtEntriesallowed.IsReadOnly = false;
                ntxtSlipbookused.IsReadOnly  = false;
                ctxtPrefix.IsReadOnly = false;
                Dispatcher.BeginInvoke(() =>
                {
                    ntxtStartnumber.Focus();
                });
            }
            else
            {
                MessageHelper.Show("No record to edit", "No Record");
            }
        }
        /// <summary>
        /// Deletes the shown record through the same service call and completion handler as a save,
        /// with Assign filling the key from the form.
        /// </summary>
        private void btnBasic_DeleteClick()          //Delete functionality written here
        {
           
            if (loslipMaster != null && loslipMaster.Count>0)
            {
                myPager.IsEnabled = false;
                // Collects stored rows with the same book number, exchange, book type and
                // depository as the form.
                List<Model.getSlipBookMaster> lSlipDelete = loslipMaster.Where(loslipMaster1 =>loslipMaster1.NBOOKNUMBER == Convert.ToInt64(ntxtBooknumber.Value)&& loslipMaster1.CEXCHCODE == ccboexchange.Text
                    && loslipMaster1.CSLIPBOOK ==ccboDepositoryBooktype.Text && loslipMaster1.CBOOKTYPE ==ccboDepository.Text).ToList();
                
                // The request goes out only when the used field is 0 and the stored total pages,
                // as trimmed text, differs from the used field's text. A stored 50-page book with
                // used 0 is sent; one with used 3 is refused.
                if(lSlipDelete.FirstOrDefault().NTOTALPAGES.ToString().Trim() != ntxtSlipbookused.Text && ntxtSlipbookused.Value == 0)
                {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetExProcSlipBookMastCompleted += new EventHandler<MasterProxy.GetExProcSlipBookMastCompletedEventArgs>(mSlipbookMaster_GetExProcSlipBookMastCompleted);
                mClient.GetExProcSlipBookMastAsync(Assign(),Convert.ToString(CurrCRUDState));
                base.IsLoading = true;
                }
                else
                {
                    base.IsLoading = false;
                    MessageHelper.Show("Slip Book details cannot be deleted", "Slip Book Details Problem", btnBasic);
                }
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem", btnBasic);
            }

        }
        /// <summary>
        /// Loads the record at a zero-based index into the form; an index at or past the end leaves
        /// the form as it is and shows the last-record message.
        /// </summary>
        private void FetchingRecord(Int32 nRecordNo)
        {
            if (nRecordNo < loslipMaster.Count)
            {
            ccboexchange.Text = loslipMaster[nRecordNo].CEXCHCODE;
            ccboDepository.Text = loslipMaster[nRecordNo].CBOOKTYPE;
            ccboDepositoryBooktype.Text = loslipMaster[nRecordNo].CSLIPBOOK;
            ntxtBooknumber.Value = Convert.ToInt64(loslipMaster[nRecordNo].NBOOKNUMBER);
            ntxtStartnumber.Value = Convert.ToInt64(loslipMaster[nRecordNo].NSTARTSLIPNUMBER);
            ntxtEndnumber.Value = Convert.ToInt64(loslipMaster[nRecordNo].NENDSLIPNUMBER);
            ntxtEntriesallowed.Value = Convert.ToInt64(loslipMaster[nRecordNo].NENTRIESALLOWED);
            ntxtSlipbookused.Value = Convert.ToInt64(loslipMaster[nRecordNo].NUSED);
            ctxtPrefix.Text = loslipMaster[nRecordNo].ICPREFIX;
            }
            else
            {
                MessageHelper.Show("You are at last record pointer", "Record Navigation", myPager);
            }
        }
        /// <summary>
        /// Sets up the search box grid with ten columns. The headers, widths, data types (C on text
        /// fields, n on numeric ones), field names, visibility and summary flags line up by
        /// position, so a column change must touch every list.
        /// </summary>
        private void GenerateBrowseWindow()
        {

            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.Width = 1090;
            mSearchBox.SetReportCode("519");
            mSearchBox.SetTitle("Demat Slip Book Details Browser");
            mSearchBox.SetFieldHeader("Exchange", "Depository", "Book Type", "Book No.", "Book Start No.", "Book End No.", "Entries Allowed", "Slip Book Used", "Pages", "Prefix");
            mSearchBox.SetColumnWidth("75", "85", "85", "100", "130", "130", "115", "115", "80","60");
            mSearchBox.SetDataType("C", "C", "C", "n", "n", "n", "n", "n", "n", "C");
            mSearchBox.SetFieldName("CEXCHCODE", "CBOOKTYPE", "CSLIPBOOK", "NBOOKNUMBER", "NSTARTSLIPNUMBER", "NENDSLIPNUMBER", "NENTRIESALLOWED", "NUSED", "NTOTALPAGES","ICPREFIX");
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y","Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N","N");
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }
        /// <summary>
        /// Opens the browse as a new tab with a new search box, whose double-click handler loads
        /// the chosen row into the main form.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            if (loslipMaster != null && loslipMaster.Count > 0)
            {
                // Reports the browse action to the option history service; its completion only
                // detaches the handler.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Masters", "General Master I - Slip Book Master - Browse Click", 57);
                base.IsLoading = true;
                
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                AddTabItem(mSearchBox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                GenerateBrowseWindow();
                mSearchBox.Open();
                mSearchBox.GridControl.ShowLoadingPanel = true;
                // The grid gets a copy sorted by exchange code. Its rows are the same objects as
                // in loslipMaster, which lets the double-click handler find the unsorted index by
                // reference.
                mSearchBox.GridControl.ItemsSource = loslipMaster.OrderBy(x => x.CEXCHCODE).ToList<Model.getSlipBookMaster>();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                base.IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }
        /// <summary>
        /// Prepares the print dialog, with output devices and the depository and book type filters,
        /// and shows it; the request itself is sent by BasicButtons_OkClick.
        /// </summary>
        private void btnBasic_PrintClick()
        {

            if (loslipMaster != null && loslipMaster.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "Slip Book Master - Print Click", 57);
                loSlipBookPrint = new BaseDXWindow();
                loSlipBookPrint._CurrActionControl = btnbasicok;
                loSlipBookPrint.Title = "Slip Book Detail Printout";
                loSlipBookPrint.Content = biPrintPropertiesView;

                // OutTypes order gives the device indexes that the OK handler tests.
                ccboOutputdevice.ItemsSource = OutTypes;
                ccboOutputdevice.DisplayMember = "oTypes";
                ccboOutputdevice.SelectedIndex = 0;

                ccboDepositoryp.ItemsSource = Depossitary;
                ccboDepositoryp.DisplayMember = "Depos";
                ccboDepositoryp.SelectedIndex = 2;

                ccboDepositoryBooktypep.ItemsSource = DepBooktype.OrderBy(x => x._DBType).ToList<DepSitBookType>();
                ccboDepositoryBooktypep.ValueMember = "_DBType";
                ccboDepositoryBooktypep.DisplayMember = "_DBType";
                ccboDepositoryBooktypep.SelectedIndex = 0;

                ccboOutputdevice.Focus();
                loSlipBookPrint.ShowDialog();
            }
            else
            {
                MessageHelper.Show("No records found for Print", "Print");
            }
        }
        /// <summary>
        /// File (1) requires a file name. For Print (0) and File (1) a name that is exactly "." is
        /// refused because the extension is not to be typed. Copies are used only for these two
        /// devices; the others always send 1.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                MessageHelper.Show("Insert file name", "Empty File Name", ctxtFilename);
                return;
            }
            else if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
                return;
            }
            // Print with 3 in the spinner sends 3; Dos Preview sends 1 whatever the spinner shows.
            int ctotalcopies = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : 1;
            // Window Preview (2) goes to the report service and is rendered locally as a report.
            // Print, File and Dos Preview go to the master service, whose result
            // mdosPrint_GetDosSlipMasterCompleted handles by device.
            if (ccboOutputdevice.SelectedIndex != 2)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDosSlipMasterCompleted += new EventHandler<MasterProxy.GetDosSlipMasterCompletedEventArgs>(mdosPrint_GetDosSlipMasterCompleted);
                mClient.GetDosSlipMasterAsync(ccboDepositoryp.Text, ccboDepositoryBooktypep.Text, ctxtFilename.Text, ctotalcopies, ccboOutputdevice.SelectedIndex, nchkentDepo, nchkentSliptype, CurrentCompany.Telnofen);
                base.IsLoading = true;
                // The dialog closes right after the request; the result handlers still read the
                // device and filter controls it contained.
                loSlipBookPrint.Close();
            }
            else
            {
                mWindow = ServiceFactory.CreateMyReportsClient();
                mWindow.GetDosSlipMasterCompleted += new EventHandler<ReportDataProxy.GetDosSlipMasterCompletedEventArgs>(mWindow_GetDosSlipMasterCompleted);
                mWindow.GetDosSlipMasterAsync(ccboDepositoryp.Text, ccboDepositoryBooktypep.Text, ctxtFilename.Text, ctotalcopies, ccboOutputdevice.SelectedIndex, nchkentDepo, nchkentSliptype, CurrentCompany.Telnofen);
                base.IsLoading = true;
                loSlipBookPrint.Close();
            }
        }
        /// <summary>
        /// Exports the whole list through the current search box grid, not the open browse tab. It
        /// resets the columns, binds a copy sorted by exchange code and clears the grid filter
        /// afterwards.
        /// </summary>
        private void btnBasic_ExcelClick()                                     //Excel functionality written here           
        {

            if (loslipMaster != null && loslipMaster.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("Master - General Master I", "Slip Book Master - Excel Click", 57);
                GenerateBrowseWindow();
                mSearchBox.Open();
                mSearchBox.GridControl.ItemsSource = loslipMaster.OrderBy(x => x.CEXCHCODE).ToList<Model.getSlipBookMaster>();
                string lc_ReportTitle = "Slip Book Master Details For F.Y." + CurrentCompany.FinancialYear;
                // Two pipe-terminated lists in matching order: CSLIPBOOK with Cyan and NUSED with
                // Yellow.
                lcFieldname = "CSLIPBOOK|NUSED|";
                lcColorStyle = "Cyan|Yellow|";
                string ExportMsg = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "Slip Book Master Details", "Slip Book Master Details", lc_ReportTitle, CurrentCompany.Telnofen,
                                                                lcFieldname, lcColorStyle, AppResources.XLVersion,0);
                mSearchBox.GridControl.FilterString = string.Empty;
                // A blank message from the export means there is nothing to show.
                if (!string.IsNullOrWhiteSpace(ExportMsg))
                    MessageHelper.Show(ExportMsg, "Export Done", "");

            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
            
        }
        /// <summary>
        /// Runs the checks in order and stops at the first failure, which cancels the transaction
        /// and shows a message on the offending field. Only when every check passes is the insert
        /// or update sent.
        /// </summary>
        private void btnBasic_SaveClick()           //Insert And Update Functionality Written Here
        {
            // Only inserts are checked for duplicates; an edit cannot change the four key fields.
            if (Convert.ToString(CurrCRUDState) == "Inserted")
            {
              obj= new List<Model.getSlipBookMaster>();
              // Matches on exchange, depository, book type and book number, the last compared as
              // trimmed text.
              List<Model.getSlipBookMaster> loslipMasterMatch = loslipMaster.Where(loslipMaster => loslipMaster.CEXCHCODE == ccboexchange.Text && loslipMaster.CBOOKTYPE == ccboDepository.Text
                  && loslipMaster.CSLIPBOOK == ccboDepositoryBooktype.Text && loslipMaster.NBOOKNUMBER.ToString().Trim() == Convert.ToString(ntxtBooknumber.Value)).ToList();
              if (loslipMasterMatch.Count > 0)
              {
                  btnBasic.CancelTransaction();
                  MessageHelper.Show("Entry already exist", "Slip Book Problem", ccboexchange);
                  return;
              }

            }

            if (ntxtBooknumber.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Book Number cannot be Less than or Equal to Zero", "Book Number Problem", ntxtBooknumber);
                return;
            }
            if (ntxtStartnumber.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Slip Book Start Number cannot be Less than or equal to Zero", "Start Slip Number Problem", ntxtStartnumber);
                return;
            
            }
            if (ntxtEndnumber.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Slip Book End Number cannot be Less than or Equal to Zero", "End Slip Number Problem", ntxtEndnumber);
                return;
            
            }
            if (ntxtEndnumber.Value < ntxtStartnumber.Value)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("End Slip Number cannot be Less than start Slip Number", "End Slip Number Problem", ntxtEndnumber);
                return;
            }
            // Slips already used must fit in the range: start 100 with 10 used needs an end of at
            // least 109.
            if(ntxtEndnumber.Value < ((ntxtStartnumber.Value + ntxtSlipbookused.Value) - 1))
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("End Slip Number should be greater than Start Slipnumber + Used Slips", "End Slip Number Problem", ntxtEntriesallowed);
                return;
            }
            if (ntxtEntriesallowed.Value <= 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Total entries allowed cannot be Less than or Equal to Zero", "Total Entries Problem", ntxtEntriesallowed);
                return;
            }
            // Limits the difference, not the page count: start 1 and end 9001 differ by 9000 and
            // pass, while end 9002 is refused.
            if ((ntxtEndnumber.Value - ntxtStartnumber.Value) >9000)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Maximum Pages per book cannot exceed 9000", "Maximum Pages Problem", ntxtStartnumber);
                return;
            }
            if (ntxtSlipbookused.Value < 0)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Used Slip book cannot be Less than Zero", "Slip Book Used Problem", ntxtSlipbookused);
                return;
            }

                // Assign runs inside the call, so it reads the form after every check has passed.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetExProcSlipBookMastCompleted += new EventHandler<MasterProxy.GetExProcSlipBookMastCompletedEventArgs>(mSlipbookMaster_GetExProcSlipBookMastCompleted);
                mClient.GetExProcSlipBookMastAsync(Assign(),Convert.ToString(CurrCRUDState));
                base.IsLoading = true;
           
        }

        #endregion Crude Operations Functions/Events

        #region Events
        /// <summary>
        /// Only detaches itself; the option history result is never read.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

        }
        /// <summary>
        /// Handles the master service print result according to the device chosen in the dialog.
        /// </summary>
        private void mdosPrint_GetDosSlipMasterCompleted(object sender, FenraTo.MasterProxy.GetDosSlipMasterCompletedEventArgs e)
        {
            try
            {
                mClient.GetDosSlipMasterCompleted -= new EventHandler<MasterProxy.GetDosSlipMasterCompletedEventArgs>(mdosPrint_GetDosSlipMasterCompleted);
                base.IsLoading = false;
                // A null result shows the no-data message. When ErrorHandle rejects the error,
                // nothing more happens here.
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error,""))
                    {
                        // Index 0 opens the print dialog, 1 saves a file and 3 sends the result to
                        // dot matrix; index 2 is sent to the report service, so its result comes
                        // to mWindow_GetDosSlipMasterCompleted instead.
                        if (ccboOutputdevice.SelectedIndex == 0)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintFactory.PrintType.PrintDialog, ccboOutputdevice);
                            return;
                        }
                        if (ccboOutputdevice.SelectedIndex == 1)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintFactory.PrintType.FileSave, ccboOutputdevice);
                            return;
                        }
                        if (ccboOutputdevice.SelectedIndex == 3)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintFactory.PrintType.DotMatrix, ccboOutputdevice);
                            return;
                        }
                    }
                }
                else
                {
                    base.IsLoading = false;
                    MessageHelper.Show("No Data Exit", "No Data", ccboOutputdevice);
                    return;
                }
            }
            catch (Exception err)
            {
                // Exceptions are logged with the method name, and the loading flag is cleared so
                // the screen is not left busy.
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds and shows a SlipBookReport from the report service's zipped result for Window
        /// Preview.
        /// </summary>
        private void mWindow_GetDosSlipMasterCompleted(object sender, FenraTo.ReportDataProxy.GetDosSlipMasterCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                if (e.Result != null)
                {
                    if (DeCompressor.ErrorHandle(e.Error,""))
                    {
                        // The zip is unpacked first, since the SlipFile parameter names that data
                        // without its .zip suffix: a result named slips.zip gives slips.
                        DeCompressor.UnZipFile(e.Result, ".xml");
                        SlipBookReport bankReport = new SlipBookReport();
                        bankReport.Parameters["SlipFile"].Value = e.Result.ZipName.Replace(".zip", "");
                        bankReport.Parameters["SlipFile"].Visible = false;
                        bankReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        bankReport.Parameters["pcTelnoFen"].Visible = false;
                        bankReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        bankReport.Parameters["lcFinancialYear"].Visible = false;
                        bankReport.Parameters["pcAddress"].Value = CurrentCompany.address1 + CurrentCompany.address2;
                        bankReport.Parameters["pcAddress"].Visible = false;
                        // The header reads All when the whole-depository box is checked, otherwise
                        // the chosen depository; the book type line below works the same way.
                        bankReport.Parameters["DepositCombo"].Value = chkentireDepos.IsChecked == true ? "Deopsitory = All" : "Deopsitory = " + ccboDepositoryp.Text;
                        bankReport.Parameters["DepositCombo"].Visible = false;
                        bankReport.Parameters["SliptypeCombo"].Value = chkentireSliptype.IsChecked == true ? "Slip Book Type = All" : "Slip Book Type = " + ccboDepositoryBooktypep.Text;
                        bankReport.Parameters["SliptypeCombo"].Visible = false;
                        new ReportModel(bankReport, this);
                        Dispatcher.BeginInvoke(() =>
                        {
                            ccboOutputdevice.Focus();
                        });
                        return;
                    }
                    
                }
            }
            catch (Exception err)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completes the load. It splits the container into slip books (item 0) and exchanges (item
        /// 1), applies role buttons to the toolbar, sizes the pager and shows the first record
        /// read-only.
        /// </summary>
        private void mslipbook_getSlipBookMasterCompleted(object sender, FenraTo.MasterProxy.getSlipBookMasterCompletedEventArgs e)
        {
            

            try
            {
                // The pager is re-enabled here, undoing add, edit and delete, which disable it.
                myPager.IsEnabled = true;
                mClient.getSlipBookMasterCompleted -= new EventHandler<MasterProxy.getSlipBookMasterCompletedEventArgs>(mslipbook_getSlipBookMasterCompleted);
                base.IsLoading = false;
                ln_RecNo = 1;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // Execute fills mContainer; the two item positions follow the service reply.
                    if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mContainer,true))
                    {

                        Helper.RoleButton(btnBasic, e.RoleButton);
                        loslipMaster = DeCompressor.Execute<List<Model.getSlipBookMaster>>(mContainer[0].ListItem);
                        loExchange = DeCompressor.Execute<List<Model.getExchangemaster>>(mContainer[1].ListItem);
                        ln_MaxRecNo = loslipMaster.Count;
                        myPager.InitializePager(ln_MaxRecNo);
                        // All fields are locked, so the screen stays in view mode until add or
                        // edit unlocks them.
                        ccboexchange.IsReadOnly = true;
                        ccboDepository.IsReadOnly = true;
                        ccboDepositoryBooktype.IsReadOnly = true;
                        ntxtBooknumber.IsReadOnly = true;
                        ntxtStartnumber.IsReadOnly = true;
                        ntxtEndnumber.IsReadOnly = true;
                        ntxtEntriesallowed.IsReadOnly = true;
                        ntxtSlipbookused.IsReadOnly  = true;
                        ctxtPrefix.IsReadOnly = true;
                       if (loslipMaster.Count > 0 && loslipMaster != null)
                        {
                            // Items are cleared so each combo shows only the stored value as text.
                            ccboexchange.Items.Clear();
                            ccboexchange.Text = loslipMaster.FirstOrDefault().CEXCHCODE;
                            ccboDepository.Items.Clear();
                            ccboDepository.Text = loslipMaster.FirstOrDefault().CBOOKTYPE;
                            ccboDepositoryBooktype.Items.Clear();
                            ccboDepositoryBooktype.Text = loslipMaster.FirstOrDefault().CSLIPBOOK;
                            ntxtBooknumber.Value = Convert.ToInt64(loslipMaster.FirstOrDefault().NBOOKNUMBER);
                            ntxtStartnumber.Value = Convert.ToInt64(loslipMaster.FirstOrDefault().NSTARTSLIPNUMBER);
                            ntxtEndnumber.Value = Convert.ToInt64(loslipMaster.FirstOrDefault().NENDSLIPNUMBER);
                            ntxtEntriesallowed.Value = Convert.ToInt64(loslipMaster.FirstOrDefault().NENTRIESALLOWED);
                            ntxtSlipbookused.Value = Convert.ToInt64(loslipMaster.FirstOrDefault().NUSED);
                            ctxtPrefix.Text = loslipMaster.FirstOrDefault().ICPREFIX;
                        }
                        else
                        {
                            // With no records, the form is blanked and the user is told.
                            ccboexchange.Text = string.Empty;
                            ccboDepository.Text = string.Empty;
                            ccboDepositoryBooktype.Text = string.Empty;
                            ntxtBooknumber.Value = Convert.ToInt64(0);
                            ntxtStartnumber.Value = Convert.ToInt64(0);
                            ntxtEndnumber.Value = Convert.ToInt64(0);
                            ntxtEntriesallowed.Value = Convert.ToInt64(0);
                            ntxtSlipbookused.Value = Convert.ToInt64(0);
                            ctxtPrefix.Text = string.Empty;
                            MessageHelper.Show("No Data Found", "No Data");
                                return;
                        }
                    }
                    
                }
            }
            catch (Exception err)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of insert, update and delete. On success, an update or delete reloads and
        /// commits, while an insert calls AddFunction to open a fresh entry and then cancels the
        /// transaction. On failure, the transaction is cancelled and focus returns to the exchange
        /// combo.
        /// </summary>
        private void mSlipbookMaster_GetExProcSlipBookMastCompleted(object sender, FenraTo.MasterProxy.GetExProcSlipBookMastCompletedEventArgs e)
        {

            
            try
            {
                base.IsLoading = false;
                if(DeCompressor.ErrorHandle(e.Error,""))
                {
                    // CurrCRUDState doubles as the message, giving for example "Updated
                    // Successfully.".
                    MessageHelper.Show( CurrCRUDState + " Successfully.", "Slip Book Master", ccboexchange);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();

                    }


                    else
                    {
                        AddFunction();
                        btnBasic.CancelTransaction();
                    }

                }
                else
                {
                    btnBasic.CancelTransaction();
                    Dispatcher.BeginInvoke(() =>
                    {
                        ccboexchange.Focus();
                    });
                }
            }
            catch (Exception err)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Enables the file name only for File (1) and the copies spinner only for Print (0) and
        /// File (1), matching what the OK handler reads.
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
        /// Runs once: it keeps the check box that raised Loaded, hooks its value change, then
        /// removes itself.
        /// </summary>
        private void chkDepos_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireDepos = (CheckEdit)sender;
            chkentireDepos.EditValueChanged += new EditValueChangedEventHandler(chkentireDepos_EditValueChanged);
            chkentireDepos.Loaded -= new RoutedEventHandler(chkDepos_Loaded);
        }

        /// <summary>
        /// While the whole-depository box is checked, the depository filter combo is disabled.
        /// </summary>
        private void chkentireDepos_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                ccboDepositoryp.IsEnabled = true;
            }
            else
            {
                ccboDepositoryp.IsEnabled = false;
            }
        }

        private void chkSliptype_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireSliptype = (CheckEdit)sender;
            chkentireSliptype.EditValueChanged += new EditValueChangedEventHandler(chkentireSliptype_EditValueChanged);
            chkentireSliptype.Loaded -= new RoutedEventHandler(chkSliptype_Loaded);
        }

        /// <summary>
        /// While the whole-type box is checked, the book type filter combo is disabled.
        /// </summary>
        private void chkentireSliptype_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                ccboDepositoryBooktypep.IsEnabled = true;
            }
            else
            {
                ccboDepositoryBooktypep.IsEnabled = false;
            }
        }
        /// <summary>
        /// These four handlers keep nchkentDepo and nchkentSliptype in step with the boxes for the
        /// print request.
        /// </summary>
        private void chkDepos_Checked(object sender, RoutedEventArgs e)
        {
            nchkentDepo = 1;
        }

        private void chkDepos_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkentDepo = 0;
        }

        private void chkSliptype_Checked(object sender, RoutedEventArgs e)
        {
            nchkentSliptype = 1;
        }

        private void chkSliptype_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkentSliptype = 0;
        }

        #endregion Events
        /// <summary>
        /// The pager is one-based and the list zero-based: page 3 loads index 2.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
            
        }
        /// <summary>
        /// Ignored with a message while adding or editing, so a pending entry is not overwritten.
        /// Otherwise it switches to the first tab and loads the double-clicked row.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
              MessageHelper.Show("Add Or Edit Mode On","Mode On"); 
            }
            else
            {
                Dispatcher.BeginInvoke(() =>
                {
                    TabControl.SelectedIndex = 0;

                });
                //Double Click The Grid And Enter The Records In Main Window
                if (SelectedRecordNo > -1)
                {
                    // The focused row is found by reference in loslipMaster, because the grid
                    // holds a sorted copy whose row positions differ.
                    Int32 _RecNo = loslipMaster.IndexOf((Model.getSlipBookMaster)mSearchBox.GridControl.GetRow(mSearchBox.GridView.FocusedRowHandle));
                    // A row from a list that a later reload replaced is no longer in loslipMaster.
                    if (_RecNo < 0) return;
                    ln_RecNo = _RecNo;
                    // The pager's display is kept in step with the loaded record, which is
                    // zero-based in the list and one-based in the text box.
                    myPager._CurrRec = _RecNo;
                    myPager.TxtTop.Text = Convert.ToString(_RecNo + 1);
                    FetchingRecord(_RecNo);
                }
            }


        }

        #region IBaseControl

        /// <summary>
        /// Screen title for the host.
        /// </summary>
        public string GetTitle()
        {
            return "Slip Book Master";
        }

        /// <summary>
        /// Returns null, so no control is named for default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        # endregion IBaseControl

        #region Garbage Clearance
        /// <summary>
        /// Aborts each service client, detaches the handlers this class attached, then drops its
        /// references to lists and controls.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetExProcSlipBookMastCompleted -= new EventHandler<MasterProxy.GetExProcSlipBookMastCompletedEventArgs>(mSlipbookMaster_GetExProcSlipBookMastCompleted);
                mClient.getSlipBookMasterCompleted -= new EventHandler<MasterProxy.getSlipBookMasterCompletedEventArgs>(mslipbook_getSlipBookMasterCompleted);
                mClient.GetDosSlipMasterCompleted -= new EventHandler<MasterProxy.GetDosSlipMasterCompletedEventArgs>(mdosPrint_GetDosSlipMasterCompleted);
                this.mClient = null;
            }
            if (mWindow != null)
            {
                mWindow.Abort();
                mWindow.GetDosSlipMasterCompleted -= new EventHandler<ReportDataProxy.GetDosSlipMasterCompletedEventArgs>(mWindow_GetDosSlipMasterCompleted);
                this.mWindow = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            }
            ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);
            if (chkentireDepos != null)
            {
                chkentireDepos.EditValueChanged -= new EditValueChangedEventHandler(chkentireDepos_EditValueChanged);
                chkentireDepos = null;
            }
            if (chkentireSliptype != null)
            {
                chkentireSliptype.EditValueChanged -= new EditValueChangedEventHandler(chkentireSliptype_EditValueChanged);
                chkentireSliptype = null;
            }
            this.loslipMaster = null;
            this.loExchange = null;
            this.DepBooktype = null;
            this.Depossitary = null;
            this.OutTypes = null;
            this.lstShortcutInfo = null;
            this.SlipBookParam = null;
            this.obj = null;
            this.mContainer = null;
            this.CurrCRUDState = null;
            this.sRepHdr = null;
            this.lcFieldname = null;
            this.lcColorStyle = null;
            this.lcStr = null;
            this.mSearchBox = null;
            this.myPager = null;
            this.mSearchBox = null;
            this.SlipPrintWindow = null;
           
        
        }

        #endregion Garbage Clearance

        # region Data Declaration

        /// <summary>
        /// Captured from the check boxes' Loaded events and read by the Window Preview handler for
        /// the All headers.
        /// </summary>
        private CheckEdit chkentireDepos;
        private CheckEdit chkentireSliptype;

        /// <summary>
        /// Shared record list: the pager, browse, export, duplicate check and delete lookup all
        /// read it, and each load replaces it.
        /// </summary>
        List<Model.getSlipBookMaster> loslipMaster = new List<Model.getSlipBookMaster>();
        /// <summary>
        /// Exchanges from the same load; add mode needs at least one.
        /// </summary>
        List<Model.getExchangemaster> loExchange = new List<Model.getExchangemaster>();
        List<DepSitBookType> DepBooktype = new List<DepSitBookType>();
        List<Depository> Depossitary = new List<Depository>();
        List<Outputype> OutTypes = new List<Outputype>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Rebuilt by each Assign call.
        /// </summary>
        Model.slipbookdetailsParam SlipBookParam = new Model.slipbookdetailsParam();
        List<Model.getSlipBookMaster> obj = new List<Model.getSlipBookMaster>();
        /// <summary>
        /// Reply container from the load: item 0 holds slip books and item 1 exchanges.
        /// </summary>
        List<Model.ListContainer> mContainer = null;

        /// <summary>
        /// Empty in view mode; Inserted, Updated or Deleted while an action is under way.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;

        #endregion Data Declaration

        #region WCF
        /// <summary>
        /// Replaced by a new client for each master service call; Dispose aborts the latest one.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        AddonProxy.AddonServiceClient mOptionHistory = null;
        ReportDataProxy.MyServiceClient mWindow = null;
        #endregion WCF

        #region Public Class

        /// <summary>
        /// Rows for the output device combo, shown through DisplayMember oTypes.
        /// </summary>
        public class Outputype 
        {
            public string oTypes
            {
                get;
                set;
            }
        }
        /// <summary>
        /// Rows for the book type combos, shown and valued through _DBType.
        /// </summary>
        public class DepSitBookType
        {
            public string _DBType
            {
                get;
                set;
            }
        }
        /// <summary>
        /// Rows for the depository combos, shown through DisplayMember Depos.
        /// </summary>
        public class Depository
        {
            public string Depos
            {
                get;
                set;
            }
        }
        #endregion Public Class

    }
    
}
