/*
 * Edits the contract, bill and delivery-note prefix strings stored for one combination of
 * exchange, book type and settlement number, one record at a time through a pager, with browse,
 * Excel export and print side paths. Every load goes through GetNotesPrefixAsync, whose compressed
 * result is a list of containers holding the prefix rows at index 0, the exchanges at index 1 and
 * the book types at index 2; that list is cached in _listNotes and reused by Add and by a browse
 * pick. The crud toolbar's delegates record CurrCRUDState before calling the button handlers, and
 * the asynchronous completion handlers read that state to choose the server action and what to
 * show next. Saving takes two round trips: getSettlementDetails must return a settlement matching
 * the on-screen key, then Validations runs and SetNotesPrefix writes the record.
 */
using TalteTra;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using FenraTo.QueryData.ScripwiseDetails;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Editors;
using AppControls;

namespace FenraTo.Master.GeneralMaster 
{
    public partial class NotesPrefixMaster : BaseControl, IBaseControl
    {
        #region Variable Declarations
        /// <summary>
        /// Set only by the constructor used when the form is opened from another screen, together
        /// with _oBillDataGeneration below.
        /// </summary>
        private BaseDXWindow objWindowOpen;
        private BillDataGenerationScreen _oBillDataGeneration;

        #endregion

        #region INITIAL DECLARE
        /// <summary>
        /// Standalone entry point: a second instance is not allowed, and LoadData starts the first
        /// server load and wires the toolbar delegates.
        /// </summary>
        public NotesPrefixMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            LoadData();
            ShortCutBind();
        }
        #endregion

        #region - Variable -

        /// <summary>
        /// Entry point for opening the form from another screen with a fixed exchange, book type
        /// and settlement. When lZoom is true and lcExchange is not blank, the load completion
        /// narrows the two combos to those values, disables all three key fields and puts focus on
        /// the contract prefix. The form starts in insert mode with an empty record and the pager
        /// disabled, so only that one key is edited.
        /// </summary>
        public NotesPrefixMaster(BaseDXWindow objDXWindow, BillDataGenerationScreen oBillDataGeneration, string lcExchange, string lcBookType, Int32 lnSettlement, bool lZoom)
        {
            try
            {
                InitializeComponent();
                // These fields are assigned before FillRecords starts the load, because
                // mclient_GetNotesPrefixCompleted reads them to decide whether to take the zoom
                // branch.
                tcExchange = lcExchange;
                tcBookType = lcBookType;
                tnSettlement = lnSettlement;
                lZoomOpt = lZoom;
                FillRecords("Normal");
                ButtonFuncCall();
                ShortCutBind();
                objWindowOpen = objDXWindow;
                _oBillDataGeneration = oBillDataGeneration;
                // "Inserted" turns on the exchange combo's keyboard and selection handlers and
                // makes a later Save send an insert.
                CurrCRUDState = "Inserted";
                crud.CurrFormState = FormStates.Inserted;
                crud.CancelTransaction();
                // A fresh, empty record bound to the form replaces whatever the load might bind,
                // and the three prefix boxes are then cleared explicitly.
                LayoutRoot.DataContext = new GetNotesPrefixMaster();
                ctxtBillPrefix.Text = string.Empty;                                
                ctxtContractPrefix.Text = string.Empty;
                ctxtDeliNotePrefix.Text = string.Empty;
                myPager.IsEnabled = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Each toolbar delegate that starts a new mode writes CurrCRUDState first, because the
        /// settlement-check and save completions pick the server action, the message text and the
        /// follow-up steps from it. Print, Save and Info leave the state untouched, so a Save keeps
        /// the Add or Edit state it was entered under. Every delegate returns true.
        /// </summary>
        private void ButtonFuncCall()
        {
            crud.AddFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick(null, null);
                return true;
            });

            crud.EditFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            });

            crud.DeleteFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick(null, null);
                return true;
            });

            crud.ExcelFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Excel";
                btnBasic_ExcelClick(null, null);
                return true;
            });

            crud.PrintFunc = new Func<bool>(() =>
            {
                btnBasic_PrintClick(null, null);
                return true;
            });

            crud.SaveFunc = new Func<bool>(() =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            });

            crud.BrowseFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Browse";
                btnBasic_BrowseClick(null, null);
                return true;
            });

            crud.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });

            // Cancel drops any edit: the fields are locked, the first record is reloaded with a
            // "Normal" load, and the pager goes back to position 1.
            crud.CancelFunc = new Func<bool>(() =>
            {
                EnableDisable(true);
                ReadOnly(true);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                // The focus change is queued on the Dispatcher so it runs after the current UI
                // work has finished rather than in the middle of it.
                this.Dispatcher.BeginInvoke(() =>
                {
                    ccboExchange.Focus();
                });
                return true;
            });
        }
        #endregion

        #region Local Variables

        #region -- DataProxy & Collection --
        /// <summary>
        /// Each server call replaces this with a new client, and each completion handler detaches
        /// itself through this field, so it always refers to the most recently started call.
        /// </summary>
        private MasterProxy.MasterServiceClient mclient = null;
        private MyServiceClient objService = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Last container list from a load: index 0 prefix rows, index 1 exchanges, index 2 book
        /// types. It is set to null at the start of the main load completion, and Add checks for
        /// that.
        /// </summary>
        List<ListContainer> _listNotes = null;
        List<getExchangemaster> _listExchange = null;
        /// <summary>
        /// Holds every book type for every exchange; mobj holds the subset whose Code equals the
        /// selected exchange and is what the book type combo is bound to.
        /// </summary>
        List<Booktype> _listBookType = null;
        List<ListContainer> _listsettle = null;
        List<Booktype> mobj = new List<Booktype>();
        /// <summary>
        /// Rows from FillRecords loads; lst below holds rows from pager fetches.
        /// </summary>
        List<GetNotesPrefixMaster> _listfinal = null;
        List<GetNotesPrefixMaster> lst = null;
        /// <summary>
        /// Settlement rows that match the exchange, group code and settlement number being saved;
        /// an empty result blocks the save.
        /// </summary>
        List<getSettlementMaster> msettle = null;

        private Int32 tnSettlement;
        SearchBox browsebox = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        BillPrintOption usrBillPrintOption = null;
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// 1-based position of the shown record. It is nullable because the pager hands over its
        /// new value as Int32?.
        /// </summary>
        Int32? ln_RecNo = 1;          // For Pager
        /// <summary>
        /// Total record count reported by the server in e.count; used to size the pager.
        /// </summary>
        Int32 LastRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted", "Excel", "Browse" or empty, set by the toolbar
        /// delegates and read by the completion handlers.
        /// </summary>
        string CurrCRUDState = null;
        #endregion

        /// <summary>
        /// Zoom inputs from the second constructor; tcExchange must be non-blank and lZoomOpt true
        /// for the load completion to lock the key fields.
        /// </summary>
        String tcExchange = String.Empty;
        String tcBookType = String.Empty;
        string sRepHdr = string.Empty;
        String lcStr = String.Empty;
        Boolean lZoomOpt = false;
        #endregion

        #region LoadData - Initializing to Page Load

        /// <summary>
        /// Startup for the standalone form: the fields start locked, and FillRecords is
        /// asynchronous, so the combos and the first record are only filled later by
        /// mclient_GetNotesPrefixCompleted.
        /// </summary>
        void LoadData()
        {
            CurrCRUDState = string.Empty;
            _listNotes = new List<ListContainer>();
            _listsettle = new List<ListContainer>();
            ccboExchange.SelectedIndex = 0;
            ReadOnly(true);
            EnableDisable(true);
            FillRecords("Normal");
            // Registers the crud toolbar as this form's CRUD control before its delegates are
            // assigned in ButtonFuncCall.
            _CurrCRUDControl = crud;
            ButtonFuncCall();
            ShortCutBind();
        }

        #endregion

        #region Shortcut Key

        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the shortcut help grid rows; STr1 is the action, STr2 the key chord, STr3 the
        /// description. Only the Add, Edit and Delete rows carry an STr4 value.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "BILLPREFIXADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "BILLPREFIXEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "BILLPREFIXDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion

        #region APIS

        /// <summary>
        /// Rebinds the exchange combo to the cached exchange list and empties the settlement and
        /// prefix boxes. The first exchange and first book type are selected rather than left
        /// blank.
        /// </summary>
        public void ClearText()
        {
            ccboExchange.ItemsSource = _listExchange;
            ccboExchange.SelectedIndex = 0;
            ccboBookType.SelectedIndex = 0;
            ctxtSettlement.Text = string.Empty;
            ctxtBillPrefix.Text = string.Empty;
            ctxtContractPrefix.Text = string.Empty;
            ctxtDeliNotePrefix.Text = string.Empty;
        }

        /// <summary>
        /// ReadOnly blocks typing while leaving the controls focusable; EnableDisable greys them
        /// out. Edit uses both on the key fields and then reopens only the three prefixes.
        /// </summary>
        public void ReadOnly(Boolean status)
        {
            ccboExchange.IsReadOnly = ccboBookType.IsReadOnly = ctxtSettlement.IsReadOnly = ctxtContractPrefix.IsReadOnly = ctxtBillPrefix.IsReadOnly = ctxtDeliNotePrefix.IsReadOnly = status;
        }

        public void EnableDisable(Boolean status)
        {
            ccboExchange.IsEnabled = ccboBookType.IsEnabled = ctxtSettlement.IsEnabled = ctxtContractPrefix.IsEnabled = ctxtBillPrefix.IsEnabled = ctxtDeliNotePrefix.IsEnabled = status;
        }
        #endregion

        #region Search
        /// <summary>
        /// Handles a double-click in the browse grid: the focused row becomes the form's record,
        /// the pager jumps to that row's NROWNUMBER, and the combos are rebuilt from the cached
        /// _listNotes.
        /// </summary>
        void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                crud.ShowSearch = false;

                // A negative focused row handle means no data row is focused, so nothing is
                // copied.
                if (browsebox.GridControl.View.FocusedRowHandle >= 0)
                {
                    GetNotesPrefixMaster objdeab = (GetNotesPrefixMaster)browsebox.GridControl.GetFocusedRow();

                    // NROWNUMBER, hidden in the grid, is the row's pager position; the pager's
                    // current record, its text box and ln_RecNo are all kept in step with it.
                    myPager._CurrRec = objdeab.NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(objdeab.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;

                    // _listNotes at this point comes from the Browse load, which also carries the
                    // exchanges and book types at index 1 and 2.
                    _listExchange = DeCompressor.Execute<List<getExchangemaster>>(_listNotes[1].ListItem, "");
                    ccboExchange.ItemsSource = _listExchange;

                    //For BooktType Combo
                    mobj = new List<Booktype>();
                    _listBookType = DeCompressor.Execute<List<Booktype>>(_listNotes[2].ListItem, "");
                    // Book types are narrowed to those whose Code equals the picked row's
                    // Exchange; with no match the combo is given no items.
                    mobj = _listBookType.Where(obj => obj.Code == objdeab.Exchange).ToList();
                    if (mobj.Count >= 1)
                        ccboBookType.ItemsSource = mobj;
                    else
                        ccboBookType.ItemsSource = null;

                    LayoutRoot.DataContext = objdeab;

                    // Text is set after DataContext and after the narrowed ItemsSource, so the
                    // combo shows the row's book type taken from the list just bound.
                    ccboBookType.Text = objdeab.BookType;

                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ccboExchange.Focus();
                    });

                    LayoutRoot.DataContext = objdeab;
                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        // Browse shows its grid in a separate tab through AddTabItem; selecting
                        // tab 0 brings the edit form back into view.
                        TabControl.SelectedIndex = 0;
                    }));
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ServerCallouts
        /// <summary>
        /// cCalledFor is sent both as the load mode and as the userState that the completion
        /// receives back, and the completion branches on it. Browse, Excel and Search ask for the
        /// whole list (lQuery true); Normal asks without it. The null first argument means no
        /// specific record number is requested.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                Boolean lQuery = false;
                if (cCalledFor == "Browse" || cCalledFor == "Excel" || cCalledFor == "Search")
                    lQuery = true;

                IsLoading = true;
                mclient = ServiceFactory.CreateMasterClient();
                // The lists start out empty, so code that reads them before the completion arrives
                // finds no items instead of the previous load's.
                _listExchange = new List<getExchangemaster>();
                _listBookType = new List<Booktype>();
                mclient.GetNotesPrefixCompleted += new EventHandler<GetNotesPrefixCompletedEventArgs>(mclient_GetNotesPrefixCompleted);
                mclient.GetNotesPrefixAsync(null, lQuery, cCalledFor, cCalledFor);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Pager navigation: asks the server for a single record at RecordNumber in "View" mode,
        /// with no userState. The reply goes to mclient_GetNotesPrefixCompleted1, which only
        /// refills the form.
        /// </summary>
        public void FetchRecords(Int32? RecordNumber)
        {
            try
            {
                IsLoading = true;
                mclient = ServiceFactory.CreateMasterClient();
                mclient.GetNotesPrefixCompleted += new EventHandler<GetNotesPrefixCompletedEventArgs>(mclient_GetNotesPrefixCompleted1);
                mclient.GetNotesPrefixAsync(RecordNumber, false, "View", null);
                // The position is recorded as soon as the request is sent; if the reply fails, the
                // completion puts it back to 1.
                ln_RecNo = RecordNumber;
                // A null RecordNumber makes this cast throw, and the catch below logs it.
                myPager._CurrRec = (Int32)ln_RecNo;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ExcelReport

        /// <summary>
        /// Excel export reuses the browse grid: a fresh SearchBox gets the same column layout and
        /// is opened, and the "Excel" load completion binds the rows to it and writes the file. A
        /// null DataContext means the last load found no rows, so there is nothing to export.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (LayoutRoot.DataContext != null)
            {
                browsebox = new SearchBox();
                CreateBrowseWindow();
                browsebox.Open();
                FillRecords("Excel");
                
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }

        /// <summary>
        /// Each Set call takes one pipe-separated entry per column, and all seven lists must line
        /// up by position. For example, the third entry of each list describes Settlement: field
        /// Vallan, type N, visible, width 100. NROWNUMBER is hidden with width 0 but stays in the
        /// grid because the double-click handler reads it.
        /// </summary>
        public void CreateBrowseWindow()
        {
            try
            {
                // Clearing the filter string stops a filter left over from a previous browse from
                // hiding rows in the new list.
                browsebox.GridControl.FilterString = null; 
                browsebox.SetReportCode("499");
                browsebox.SearchTitle = "Browse Notes Prefix Master Data";
                
                browsebox.SetFieldHeader("Exchange|Book Type|Settlement|Contract|Bill|Delivery|NROWNUMBER");
                browsebox.SetDataType("C|C|N|C|C|C|C");
                browsebox.SetFieldName("Exchange|BookType|Vallan|ContPrefix|BillPrefix|DeliPrefix|NROWNUMBER");
                browsebox.SetColumnVisible("Y|Y|Y|Y|Y|Y|N");
                browsebox.SetColumnWidth("100|150|100|100|100|100|0");
                browsebox.SetColumnSummary("N|N|N|N|N|N|N");
                browsebox.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Validations

        /// <summary>
        /// The fields are checked in order: contract, bill, then delivery. The first one that is
        /// empty or whitespace-only shows a message with focus sent to that box, and the method
        /// returns false. It is called only after the settlement check has found a match.
        /// </summary>
        public Boolean Validations()
        {
            if (string.IsNullOrWhiteSpace(ctxtContractPrefix.Text))
            {
                MessageHelper.Show("Contract Prefix cannot be left Empty.", "Message", ctxtContractPrefix);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtBillPrefix.Text))
            {
                MessageHelper.Show("Bill Prefix cannot be left Empty.", "Message", ctxtBillPrefix);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtDeliNotePrefix.Text))
            {
                MessageHelper.Show("Delivery Prefix cannot be left Empty.", "Message", ctxtDeliNotePrefix);
                return false;
            }
            else
                return true;
        }
        #endregion

        #region Remaining Functionality

        /// <summary>
        /// Opens the shared print-options dialog cut down to the output choice, with "NOTESPREFIX"
        /// as the default file name. ExportToPDF and Email are removed from the output list on
        /// Loaded, because the ComboFill resource is read from the dialog's resources once it has
        /// loaded. The OK click goes to usrBillPrintOption_OkClickEvent, and closing the window
        /// clears dxWindow.
        /// </summary>
        private void btnBasic_PrintClick(object sender, AppControls.BasicButtonArgs e)
        {
            usrBillPrintOption = new BillPrintOption(" ");
            usrBillPrintOption.Loaded += (Src, ex) =>
            {
                usrBillPrintOption.ccboOutput.ItemsSource = ((usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString())).ToList();
            };
            // Every option group except the output selection is collapsed, since the client,
            // company and brokerage choices are not used by this report.
            usrBillPrintOption.lytGrpClient.Visibility = usrBillPrintOption.lytItemEntAcc.Visibility = usrBillPrintOption.lytitmBrokageA.Visibility = usrBillPrintOption.lytitmBrokageB.Visibility = usrBillPrintOption.lytGrpCompany.Visibility = usrBillPrintOption.lytGrpSubClient.Visibility = usrBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;

            usrBillPrintOption.ctxtFilename.Text = "NOTESPREFIX";

            usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
            dxWindow = new BaseDXWindow
            {
                AnimationType = AppControls.WindowAnimationType.ZoomIn,
                Title = "Prefix Number Master Printing",
                Content = usrBillPrintOption,
            };

            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow.Show();
            dxWindow._CurrActionControl = usrBillPrintOption.navPrintOk;

            this.Dispatcher.BeginInvoke(() =>
            {
                usrBillPrintOption.ccboOutput.Focus();
            });
        }
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }


        /// <summary>
        /// The sender is the dialog's PrintOptionsSC. OutputIndex 0 to 3 maps to Printer, File,
        /// Window Preview and Dos Preview, and any other index maps to an empty string. The chosen
        /// text is passed both as the report action and as the userState, so index 2 gives "Window
        /// Preview" and the completion shows an on-screen report.
        /// </summary>
        void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // Content is detached before Close, and the window is closed before the report request
            // starts.
            dxWindow.Content = null;
            dxWindow.Close();
            this.IsLoading = true;
            _PrintOptionsSC.PrintOption = (_PrintOptionsSC.OutputIndex == 0) ? "Printer" : (_PrintOptionsSC.OutputIndex == 1) ? "File" : (_PrintOptionsSC.OutputIndex == 2) ? "Window Preview" : (_PrintOptionsSC.OutputIndex == 3) ? "Dos Preview" : "";
            
            if (_PrintOptionsSC.PrintOption != null)
                getNotes(_PrintOptionsSC.cFileName, Convert.ToInt32(_PrintOptionsSC.NoofCopies), CurrentCompany.Telnofen.ToString(), _PrintOptionsSC.PrintOption, _PrintOptionsSC.PrintOption);
            else
            {
                MessageHelper.Show("Output Type not Selected");
                this.IsLoading = false;
            }
        }
        /// <summary>
        /// Requests the notes report file. An empty file name stops here with a message and clears
        /// the loading indicator. Otherwise the server receives the file name, a tilde, and then
        /// the company run date and run time joined by a pipe, together with the copy count,
        /// company value and action.
        /// </summary>
        public void getNotes(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    this.IsLoading = false;
                    return;
                }
                else
                {
                    string WinArguments = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);

                    objService = ServiceFactory.CreateMyReportsClient();
                    objService.getNotesDosFileCompleted += new EventHandler<ReportDataProxy.getNotesDosFileCompletedEventArgs>(objService_getNotesDosFileCompleted);
                    objService.getNotesDosFileAsync(cOutputFileName + "~" + WinArguments, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns focus to the exchange combo after the search window closes; the focus change is
        /// queued so the closing window has finished first.
        /// </summary>
        public void browsebox_Closed(object sender, EventArgs e)
        {
            this.Dispatcher.BeginInvoke(() =>
            {
                ccboExchange.Focus();
            });
        }
        #endregion

        #region CRUD Operation

        /// <summary>
        /// Opens the search window over the full list. The SearchBox is created only once and
        /// reused after that, the group panel and loading panel are hidden, and the window is
        /// centred with a fixed height of 400. The rows arrive through the "Browse" load
        /// completion. A null DataContext, left by a load that found no rows, blocks the browse.
        /// </summary>
        private void btnBasic_BrowseClick(object sender, AppControls.BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                if (browsebox == null)
                    browsebox = new SearchBox();
                browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                CreateBrowseWindow();
                browsebox.Open();
                browsebox.GridView.ShowGroupPanel = browsebox.KeepPosition = browsebox.GridControl.ShowLoadingPanel = false;
                browsebox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                browsebox.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                browsebox.Height = 400;
                FillRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");
        }

        private void btnBasic_ExcelClick(object sender, AppControls.BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// Starts a new record: an empty record is bound and the fields are unlocked. The combos
        /// are rebuilt from the cached exchange and book type lists, with book types narrowed to
        /// the first exchange's code.
        /// </summary>
        private void btnBasic_AddClick(object sender, AppControls.BasicButtonArgs e)
        {
            LayoutRoot.DataContext = new GetNotesPrefixMaster();
            // Add reads the cached container. If no load has succeeded yet, _listNotes is null and
            // the combos are left empty.
            _listExchange = _listNotes != null ? DeCompressor.Execute<List<getExchangemaster>>(_listNotes[1].ListItem, "") : new List<getExchangemaster>();
            if (_listExchange.Count > 0)
            {
                // _listNotes[2] is read only once the exchange list has items, which needs
                // _listNotes to be non-null.
                _listBookType = DeCompressor.Execute<List<Booktype>>(_listNotes[2].ListItem, "");
                mobj = ccboBookType.ItemsSource as List<Booktype>;
                mobj = _listBookType.Where(obj => obj.Code == _listExchange[0].CODE).ToList();
                
                if (mobj.Count >= 1)
                {
                    ccboBookType.ItemsSource = mobj;
                    ccboBookType.SelectedIndex = -1;
                }
                else
                    ccboBookType.ItemsSource = null;
                ccboExchange.ItemsSource = _listExchange;
                ccboExchange.SelectedIndex = -1;
            }
            ReadOnly(false);
            EnableDisable(true);
            // ClearText runs after the combos are rebound, so the first exchange and first book
            // type end up selected even though the indexes were just set to -1.
            ClearText();
            ccboExchange.Focus();
            myPager.IsEnabled = false;
        }

        /// <summary>
        /// First step of Save: the key is sent for a settlement lookup, and the actual write
        /// happens in mclient_getSettlementDetailsCompleted. The group code comes from the book
        /// type entry whose Code equals the exchange text and whose BookType equals the book type
        /// text, or is empty when none matches. Settlement text "12" becomes 12, and "" becomes 0.
        /// Non-numeric text makes Convert.ToInt32 throw, and the catch logs it.
        /// </summary>
        private void btnBasic_SaveClick(object sender, AppControls.BasicButtonArgs e)
        {
            try
            {
                this.IsLoading = true;

                mclient = ServiceFactory.CreateMasterClient();
                mobj = ccboBookType.ItemsSource as List<Booktype>;
                mobj = _listBookType.Where(obj => obj.Code == ccboExchange.Text && obj.BookType == ccboBookType.Text).ToList();
                Int32 vallan;
                if (ctxtSettlement.Text == "")
                    vallan = 0;
                else
                    vallan = Convert.ToInt32(ctxtSettlement.Text);
                string groupcode =string.Empty;
                if (mobj.Count > 0)
                    groupcode = mobj[0].GroupCode;
                else
                    groupcode = "";
                mclient.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
                mclient.getSettlementDetailsAsync(ccboExchange.Text, groupcode, vallan, null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Edit keeps exchange, book type and settlement locked and disabled, and opens only the
        /// three prefixes, so the "Updated" save goes out under the same key that was loaded. The
        /// pager is disabled so the record can't change in the middle of an edit.
        /// </summary>
        private void btnBasic_EditClick(object sender, AppControls.BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                ReadOnly(true);
                EnableDisable(false);
                ctxtBillPrefix.IsEnabled = ctxtContractPrefix.IsEnabled = ctxtDeliNotePrefix.IsEnabled = true;
                ctxtBillPrefix.IsReadOnly = ctxtContractPrefix.IsReadOnly = ctxtDeliNotePrefix.IsReadOnly = false;
                ctxtContractPrefix.Focus();
                myPager.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }

        /// <summary>
        /// Delete sends the record's key with action "Deleted" straight to SetNotesPrefix. On
        /// success, mclient_SetNotesPrefixCompleted resets the pager to record 1 and reloads.
        /// </summary>
        private void btnBasic_DeleteClick(object sender, AppControls.BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                mclient = ServiceFactory.CreateMasterClient();
                //for mclient Collection pass null
                mclient.SetNotesPrefixCompleted += new EventHandler<SetNotesPrefixCompletedEventArgs>(mclient_SetNotesPrefixCompleted);
                mobj = ccboBookType.ItemsSource as List<Booktype>;
                mobj = _listBookType.Where(obj => obj.Code == ccboExchange.Text && obj.BookType == ccboBookType.Text).ToList();
                // Delete skips the settlement check and sends the on-screen values directly.
                // An empty group code is sent when no book type matches the exchange and book type
                // text, and an empty settlement is sent as 0.
                mclient.SetNotesPrefixAsync(ccboExchange.Text, ccboBookType.Text, (mobj.Count > 0 ? mobj[0].GroupCode : ""), (string.IsNullOrWhiteSpace(ctxtSettlement.Text) ? 0 : Convert.ToInt32(ctxtSettlement.Text)), ctxtBillPrefix.Text, ctxtContractPrefix.Text, ctxtDeliNotePrefix.Text, Convert.ToString(CurrCRUDState), null);
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }

        /// <summary>
        /// e.NewValue becomes the position to fetch, so moving to page 3 requests record 3 through
        /// FetchRecords.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }

        /// <summary>
        /// Keyboard handling applies only in insert mode: Space opens the dropdown and Enter closes
        /// it, so the key fields can be chosen without the mouse.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            ComboBoxEdit ComboBoxEdit = (ComboBoxEdit)sender;
            if (Convert.ToString(CurrCRUDState) == "Inserted")
            {
                if (e.Key == Key.Space)
                    ComboBoxEdit.ShowPopup();
                if (e.Key == Key.Return)
                    ComboBoxEdit.ClosePopup();
            }
        }

        /// <summary>
        /// A popup opened on a read-only combo is shut again at once, so the list can't be opened
        /// while the field is locked; on an editable combo it is kept open.
        /// </summary>
        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit ComboBoxEdit = (ComboBoxEdit)sender;
            if (ComboBoxEdit.IsReadOnly)
                ComboBoxEdit.IsPopupOpen = false;
            else
                ComboBoxEdit.IsPopupOpen = true;
        }

        /// <summary>
        /// In insert mode only, a new exchange selection narrows the book types to entries whose
        /// Code equals the exchange's CODE and selects the first one. An exchange with two book
        /// types, for example, offers those two with the first selected. With no match the book
        /// type combo is given no items, and a null selection such as index -1 is ignored.
        /// </summary>
        private void ccboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (Convert.ToString(CurrCRUDState) == "Inserted")
            {
                if (ccboExchange.SelectedItem != null)
                {
                    mobj = ccboBookType.ItemsSource as List<Booktype>;
                    mobj = _listBookType.Where(obj => obj.Code == (ccboExchange.SelectedItem as getExchangemaster).CODE).ToList();
                    
                    if (mobj.Count >= 1)
                    {
                        ccboBookType.ItemsSource = mobj;
                        ccboBookType.SelectedIndex = 0;
                    }
                    else
                        ccboBookType.ItemsSource = null;
                    
                }
            }
        }

        /// <summary>
        /// Leaving the delivery prefix, the last field, queues focus back to the exchange combo, so
        /// keyboard entry wraps to the first field.
        /// </summary>
        private void ctxtDeliNotePrefix_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            this.Dispatcher.BeginInvoke(() =>
            {
                ccboExchange.Focus();
            });
        }
        /// <summary>
        /// Print completion: the handler detaches itself and branches on the output text carried in
        /// UserState. Window Preview unzips the returned XML and shows the report with company
        /// parameters; IMXMLFile is the zip name with ".zip" removed, so "abc.zip" gives "abc". The
        /// other three outputs go to PrintFactory with code 2 for File, 1 for Printer and 4 for Dos
        /// Preview.
        /// </summary>
        private void objService_getNotesDosFileCompleted(object sender, ReportDataProxy.getNotesDosFileCompletedEventArgs e1)
        {
            IsLoading = false;
            objService.getNotesDosFileCompleted -= new EventHandler<ReportDataProxy.getNotesDosFileCompletedEventArgs>(objService_getNotesDosFileCompleted);
            if (DeCompressor.ErrorHandle(e1.Error, ""))
            {

                if (e1.UserState.Equals("Window Preview"))
                {
                    DeCompressor.UnZipFile(e1.Result, ".xml", false);
                    FenraTo.Web.Reports.Master.GeneralMaster.NotesPrefixMaster Report = new FenraTo.Web.Reports.Master.GeneralMaster.NotesPrefixMaster();
                    Report.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    Report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    Report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    Report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    Report.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");
                    new ReportModel(Report, this);
                }
                else if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e1.Error, ""))
                    {
                        int lPrintOptionSC = e1.UserState.Equals("File") ? 2 : e1.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, lPrintOptionSC);
                    }
                }
            }
        }
        #endregion

        #region --- server completed ---
        /// <summary>
        /// Main load completion. Role-based button rights are applied before the error check.
        /// _listNotes is set to null first, so a failed load leaves it null rather than stale. The
        /// branch then depends on whether rows came back and on the userState echoed from
        /// FillRecords.
        /// </summary>
        void mclient_GetNotesPrefixCompleted(object sender, GetNotesPrefixCompletedEventArgs e)
        {
            IsLoading = false;
            Helper.RoleButton(crud, e.RoleButton);
            mclient.GetNotesPrefixCompleted -= new EventHandler<GetNotesPrefixCompletedEventArgs>(mclient_GetNotesPrefixCompleted);
            _listNotes = null;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listNotes))
            {
                _listfinal = DeCompressor.Execute<List<GetNotesPrefixMaster>>(_listNotes[0].ListItem, "");

                // With no rows, DataContext ends up null, which makes Browse, Edit, Delete and
                // Excel refuse to run. The combos are still filled with nothing selected, and book
                // types are narrowed to the first exchange, so Add can start from an empty table.
                if (_listfinal.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                    {
                        LayoutRoot.DataContext = new List<GetNotesPrefixMaster>();
                    }
                    LayoutRoot.DataContext = null;
                    _listExchange = DeCompressor.Execute<List<getExchangemaster>>(_listNotes[1].ListItem, "");
                    if (_listExchange.Count > 0)
                    {
                        _listBookType = DeCompressor.Execute<List<Booktype>>(_listNotes[2].ListItem, "");
                        mobj = ccboBookType.ItemsSource as List<Booktype>;
                        mobj = _listBookType.Where(obj => obj.Code == _listExchange[0].CODE).ToList();
                        if (mobj.Count >= 1)
                        {
                            ccboBookType.ItemsSource = mobj;
                            ccboBookType.SelectedIndex = -1;
                        }
                        else
                            ccboBookType.ItemsSource = null;
                        ccboExchange.ItemsSource = _listExchange;
                        ccboExchange.SelectedIndex = -1;
                    }
                }
                else
                {
                    // e.count is the total record count, and it sizes the pager.
                    if (_listNotes.Count > 0)
                        LastRecordNumber = e.count;
                    myPager.InitializePager(LastRecordNumber);
                    // Browse and Excel put the whole list into the search grid; any other
                    // userState, Normal included, fills the form instead.
                    if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                    {
                        browsebox.GridControl.ItemsSource = _listfinal;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        if (e.UserState.Equals("Browse"))
                            AddTabItem(browsebox.GridControl, string.Format("{0} - Browse Window", this.TitleHint));
                        else if (e.UserState.Equals("Excel"))
                        {
                            sRepHdr = "Notes Prefix Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                            // The Excel export writes the grid under the given header. A non-blank
                            // return value is shown to the user as the completion message.
                            lcStr = TalteTra.ExportToExcel.ExportDataGrid(browsebox.GridControl, "NotesPrefixMaster", "NotesPrefixMaster",sRepHdr,CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                            if (!string.IsNullOrWhiteSpace(lcStr))
                                MessageHelper.Show(lcStr, "Export Done", "");
                        }
                    }
                    else
                    {
                        _listExchange = DeCompressor.Execute<List<getExchangemaster>>(_listNotes[1].ListItem, "");
                        _listBookType = DeCompressor.Execute<List<Booktype>>(_listNotes[2].ListItem, "");
                        mobj = ccboBookType.ItemsSource as List<Booktype>;
                        // Zoom branch: the exchange list is narrowed to the passed code. The book
                        // type list is narrowed by BookType name alone, across all exchanges. The
                        // settlement box is filled from tnSettlement. All three are disabled, so
                        // only the prefixes can be typed.
                        if (!string.IsNullOrWhiteSpace(tcExchange) && lZoomOpt)
                        {
                            List<getExchangemaster> lstZoomExchange = _listExchange.Where(obj => obj.CODE == tcExchange).ToList();
                            ccboExchange.ItemsSource = lstZoomExchange;
                            if (lstZoomExchange != null && lstZoomExchange.Count > 0)
                                ccboExchange.SelectedIndex = 0;
                            ccboExchange.IsEnabled = false;

                            List<Booktype> lstZoomBookType = _listBookType.Where(obj => obj.BookType == tcBookType).ToList();
                            ccboBookType.ItemsSource = lstZoomBookType;
                            if (lstZoomBookType != null && lstZoomBookType.Count > 0)
                                ccboBookType.SelectedIndex = 0;
                            ccboBookType.IsEnabled = false;

                            ctxtSettlement.Text = Convert.ToString(tnSettlement);
                            ctxtSettlement.IsEnabled = false;

                            this.Dispatcher.BeginInvoke(() =>
                            {
                                ctxtContractPrefix.Focus();
                            });
                        }
                        else
                        {
                            // Normal branch: the first returned row is shown, with book types
                            // narrowed to that row's exchange. The book type text is set after
                            // DataContext so the combo shows the row's value, and the fields are
                            // left locked for viewing.
                            mobj = _listBookType.Where(obj => obj.Code == _listfinal[0].Exchange).ToList();
                            if (mobj.Count >= 1)
                            {
                                ccboBookType.ItemsSource = mobj;
                                ccboBookType.SelectedIndex = 0;
                            }
                            else
                                ccboBookType.ItemsSource = null;
                            ccboExchange.ItemsSource = _listExchange;
                            if (_listExchange != null && _listExchange.Count > 0)
                                ccboExchange.SelectedIndex = 0;
                            LayoutRoot.DataContext = _listfinal[0];
                            LastRecordNumber = e.count;
                            myPager._TotalRec = LastRecordNumber;
                            ccboBookType.Text = _listfinal[0].BookType;
                            EnableDisable(true);
                            ReadOnly(true);
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                ccboExchange.Focus();
                            });
                        }
                    }
                }
                crud.ShowSearch = false;
            }
        }

        /// <summary>
        /// Pager fetch completion: the form is refilled only when a row came back, and an empty row
        /// list leaves the current record on screen. A server error or a failed decompress puts the
        /// pager back to position 1. Role buttons and the browse grid are not touched here.
        /// </summary>
        void mclient_GetNotesPrefixCompleted1(object sender, GetNotesPrefixCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.GetNotesPrefixCompleted -= new EventHandler<GetNotesPrefixCompletedEventArgs>(mclient_GetNotesPrefixCompleted1);
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listNotes))
            {
                // The payload is a list of containers: index 0 holds the prefix rows, 1 the
                // exchanges, 2 the book types. An empty container list or an empty row list is
                // skipped.
                lst = _listNotes.Count > 0 ? DeCompressor.Execute<List<GetNotesPrefixMaster>>(_listNotes[0].ListItem, "") : new List<GetNotesPrefixMaster>();
                if (lst.Count > 0)
                {
                    _listExchange = DeCompressor.Execute<List<getExchangemaster>>(_listNotes[1].ListItem, "");
                    _listBookType = DeCompressor.Execute<List<Booktype>>(_listNotes[2].ListItem, "");
                    mobj = ccboBookType.ItemsSource as List<Booktype>;
                    mobj = _listBookType.Where(obj => obj.Code == lst[0].Exchange).ToList();

                    ccboExchange.ItemsSource = _listExchange;
                    if (mobj.Count >= 1)
                    {
                        ccboBookType.ItemsSource = mobj;
                        ccboBookType.SelectedIndex = 0;
                    }
                    else
                        ccboBookType.ItemsSource = null;
                    LayoutRoot.DataContext = lst[0];
                    ccboBookType.Text = lst[0].BookType;
                    EnableDisable(true);
                    ReadOnly(true);
                }
            }
            else
            {
                ln_RecNo = 1;
                myPager._CurrRec = (Int32)ln_RecNo;
            }
        }

        /// <summary>
        /// Second step of Save. The key is worked out again from the screen exactly as
        /// btnBasic_SaveClick did, and the returned settlements are kept only when EXCHCODE,
        /// GROUPCODE and VALLAN all match it. No match, failed validation and a failed call each
        /// map CurrCRUDState to a form state, Inserted to Inserted, Updated to Edit and anything
        /// else to Delete, before calling CancelTransaction.
        /// </summary>
        void mclient_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
            string Dates = string.Empty;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listsettle))
            {
                Int32 vallan;
                String groupcode;
                mobj = ccboBookType.ItemsSource as List<Booktype>;
                mobj = _listBookType.Where(obj => obj.Code == ccboExchange.Text && obj.BookType == ccboBookType.Text).ToList();
                if (ctxtSettlement.Text == "")
                    vallan = 0;
                else
                    vallan = Convert.ToInt32(ctxtSettlement.Text);
                groupcode = "";
                if (mobj.Count > 0)
                    groupcode = mobj[0].GroupCode;
                else
                    groupcode = "";
                
                msettle = DeCompressor.Execute<List<getSettlementMaster>>(_listsettle[0].ListItem, "");
                msettle = msettle.Where(obj => obj.EXCHCODE == ccboExchange.Text && obj.GROUPCODE == groupcode && obj.VALLAN == vallan).ToList();
                
                if (msettle.Count == 0)
                {
                    MessageHelper.Show("Settlement Information does not exist.");
                    if (CurrCRUDState == "Inserted")
                        crud.CurrFormState = FormStates.Inserted;
                    else if (CurrCRUDState == "Updated")
                        crud.CurrFormState = FormStates.Edit;
                    else
                        crud.CurrFormState = FormStates.Delete;
                    crud.CancelTransaction();
                }
                else
                {
                    // Validations runs only after a settlement match is found, so an empty prefix
                    // is reported after the settlement check. CurrCRUDState is sent as the action
                    // string, so "Inserted" inserts and "Updated" updates.
                    if (Validations())
                    {
                        IsLoading = true;
                        mclient = ServiceFactory.CreateMasterClient();
                        mclient.SetNotesPrefixCompleted += new EventHandler<SetNotesPrefixCompletedEventArgs>(mclient_SetNotesPrefixCompleted);
                        if (CurrCRUDState == "Inserted")
                            EnableDisable(true);
                        if (CurrCRUDState == "Updated")
                            ReadOnly(true);
                        mclient.SetNotesPrefixAsync(ccboExchange.Text, ccboBookType.Text, groupcode, vallan, ctxtBillPrefix.Text, ctxtContractPrefix.Text, ctxtDeliNotePrefix.Text, Convert.ToString(CurrCRUDState), null);
                    }
                    else
                    {
                        if (CurrCRUDState == "Inserted")
                            crud.CurrFormState = FormStates.Inserted;
                        else if (CurrCRUDState == "Updated")
                            crud.CurrFormState = FormStates.Edit;
                        else
                            crud.CurrFormState = FormStates.Delete;
                        crud.CancelTransaction();
                    }
                }

            }
            else
            {
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Inserted;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edit;
                else
                    crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Save and delete completion. A null Result means success and a non-null one shows
        /// nothing. On success the message names the action, for example "Record Inserted
        /// Successfully", and the follow-up runs only after the user answers Ok.
        /// </summary>
        void mclient_SetNotesPrefixCompleted(object sender, SetNotesPrefixCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.SetNotesPrefixCompleted -= new EventHandler<SetNotesPrefixCompletedEventArgs>(mclient_SetNotesPrefixCompleted);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result == null)
                {
                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record");
                    if (result == AppControls.ErrorWindow.Result.Ok)
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ccboExchange.Focus();
                        });

                        // After an insert, a blank record is bound with the first exchange and
                        // book type selected. The standalone form returns the toolbar to insert
                        // mode, and the zoomed form stays locked.
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            LayoutRoot.DataContext = new GetNotesPrefixMaster();
                            if (_listBookType != null && _listBookType.Count > 0 && ccboBookType.ItemsSource != null)
                                ccboBookType.SelectedIndex = 0;

                            if (ccboExchange.ItemsSource != null && (ccboExchange.ItemsSource as List<getExchangemaster>).Count > 0)
                                ccboExchange.SelectedIndex = 0;

                            if (!lZoomOpt)
                            {
                                crud.CurrFormState = FormStates.Inserted;
                                crud.CancelTransaction();
                            }
                            else
                            {
                                ReadOnly(true);
                                EnableDisable(true);
                            }
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            // After an update, the first record is reloaded with a "Normal" load
                            // and the pager is enabled again.
                            ReadOnly(true);
                            EnableDisable(true);
                            FillRecords("Normal");
                            myPager.IsEnabled = true;
                        }
                        else if (CurrCRUDState.ToString() == "Deleted")
                        {
                            // After a delete, the pager is set to record 1 before the reload,
                            // since the record previously shown no longer exists.
                            ln_RecNo = 1;
                            myPager._CurrRec = 1;
                            FillRecords("Normal");
                            myPager.IsEnabled = true;
                        }
                    }
                }
            }

            else
            {
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Inserted;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edit;
                else
                    crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction();
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Notes Prefix Master";
        }

        /// <summary>
        /// The control the host focuses when the form is activated.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ccboExchange; }
        }

        #endregion


        #region  Dispose 
        /// <summary>
        /// Teardown: each client is aborted and every handler this form attaches to it is detached,
        /// the named controls' event handlers and the search window's handlers are removed, and the
        /// lists and controls are set to null. After this the form can't be used again, since
        /// LayoutRoot, crud, myPager and the input controls are all null.
        /// </summary>
        public void Dispose()
        {

            if (mclient != null)
            {
                mclient.Abort();
                mclient.GetNotesPrefixCompleted -= new EventHandler<GetNotesPrefixCompletedEventArgs>(mclient_GetNotesPrefixCompleted);
                mclient.GetNotesPrefixCompleted -= new EventHandler<GetNotesPrefixCompletedEventArgs>(mclient_GetNotesPrefixCompleted1);
                mclient.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(mclient_getSettlementDetailsCompleted);
                mclient.SetNotesPrefixCompleted -= new EventHandler<SetNotesPrefixCompletedEventArgs>(mclient_SetNotesPrefixCompleted);
                mclient = null;
            }
            if (objService != null)
            {
                objService.Abort();
                objService.getNotesDosFileCompleted -= new EventHandler<ReportDataProxy.getNotesDosFileCompletedEventArgs>(objService_getNotesDosFileCompleted);
                objService = null;
            }
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            ccboExchange.PopupOpened -= new RoutedEventHandler(ccboExchange_PopupOpened);
            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(ccboExchange_SelectedIndexChanged);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            ctxtDeliNotePrefix.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(ctxtDeliNotePrefix_PreviewLostKeyboardFocus);
            if (browsebox != null)
            {
                browsebox.Closed -= new EventHandler(browsebox_Closed);
                browsebox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                browsebox = null;
            }
            _listNotes = null;
            _listExchange = null;
            _listBookType = null;
            _listsettle = null;
            lstShortcutInfo = null;
            mobj = null;
            _listfinal = null;
            lst = null;
            msettle = null;
            ln_RecNo = null;
            LastRecordNumber = 0;
            CurrCRUDState = null;
            tcExchange = null;
            tcBookType = null;
            sRepHdr = null;
            lcStr = null;
            _PrintOptionsSC = null;
            usrBillPrintOption = null;
            dxWindow = null;
            this.DataContext = null;  this.Content = null;
            LayoutRoot = null;
            crud = null;
            myPager = null;
            ccboExchange = null;
            ccboBookType = null;
            ctxtSettlement = null;
            ctxtContractPrefix = null;
            ctxtBillPrefix = null;
            ctxtDeliNotePrefix = null;
        }

        #endregion
    }
}
