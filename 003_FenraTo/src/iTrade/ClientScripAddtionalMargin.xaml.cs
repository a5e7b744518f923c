/*
 * Maintains extra margin percentages per client and per scrip (identified by ISIN code), showing
 * one client record at a time with a grid of that client's scrip and margin rows. A CRUD toolbar
 * drives the screen through CurrCRUDState ("Inserted", "Updated", "Deleted", "Search", "Normal"),
 * and each toolbar lambda sets that state before calling the add, edit, delete, search or save
 * path. All data arrives through asynchronous service calls. FillData fetches a client record, its
 * completion calls FillGridData for the margin rows, and GenerateScripCode fills the instrument
 * lookup when it is still empty. Saving and deleting compress the rows to bytes and upload them
 * under a unique file name. Once the upload completes, the service is asked to apply that file
 * with the action code "I", "U" or "D", and each completion handler detaches itself and clears
 * IsLoading.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using FenraTo.iTradeProxy;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using FenraTo.CustomControl;
using DevExpress.Xpf.Controls;
using System.IO;
using System.IO.Compression;
using AppControls;
using FenraTo.AddonProxy;

namespace FenraTo.iTrade
{
    public partial class ClientScripAddtionalMargin : BaseControl, IBaseControl
    {
        //Service Client..
        private iTradeServiceClient _mClient = null;
        /// <summary>
        /// Addon client used only for the role request that decides which CRUD buttons are active;
        /// Dispose aborts and releases it.
        /// </summary>
        private AddonServiceClient _ProxyAddon = null;

        //Object Creation for Details
        private SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Client search dialog reused for every search; its SearchDone, RadioButtonChecked and
        /// Closed events are wired in CrudCall and rewired when it opens and closes.
        /// </summary>
        private LDSearchWindow _mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Current uploader, kept in a field so its completion and error handlers can detach
        /// themselves; a new one is created on each save or delete.
        /// </summary>
        private Uploader objUploader = null;
        private GridControl dGrid = new GridControl();
        /// <summary>
        /// Editable copy of the rows shown in insert and edit mode. CreateRow fills it and appends
        /// a blank row, and save builds its payload from here rather than from FetchGridRecords.
        /// </summary>
        private ObservableCollection<getMarginDetails> _lcBlankGrid = new ObservableCollection<getMarginDetails>();

        //Others
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Firm number taken when the control is created and sent with every margin grid request.
        /// </summary>
        private string cFirmDetails = CurrentCompany.Firmnumber;
        /// <summary>
        /// Action code sent to the save service and the client search: "I" for insert, "U" for
        /// edit, "D" for delete, and "Idle" for a search outside those modes.
        /// </summary>
        private string cUserAction = string.Empty;
        private string _lsEquateInstru = string.Empty;
        private string cClientCode = string.Empty;
        private string fileName = string.Empty;
        /// <summary>
        /// Extra filter clause built from the chosen search button and passed to the client search
        /// service.
        /// </summary>
        private string tcSubString = string.Empty;
        private string lcFilter = string.Empty;
        private string _loInstrumentID = string.Empty;
        /// <summary>
        /// Terminal code of the client last loaded by FillData, used as the key for the margin grid
        /// request.
        /// </summary>
        private string _ScripMarginDetails = string.Empty;

        // Bool or Status Check
        private bool llNewRow = false;
        private bool AllRecords;
        /// <summary>
        /// 1-based pager position of the shown client. It is nullable because FillData passes null
        /// to ask for the first record rather than a specific position.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total number of client records, taken from vCount when a "Normal" load completes and
        /// used to size the pager.
        /// </summary>
        private int MaxRecordNumber = 0;
        private string lcpath1 = string.Empty;

        //Class LookUp
        private LookUpEditSettings InstrumentLookup = new LookUpEditSettings();
        /// <summary>
        /// Instrument list from the service. The lookup column shows SCRIPNAME and stores ISINCODE.
        /// </summary>
        List<getEquateInstrumentCode> _lcInstrumentDet = null;

        //List
        List<getMarginDetails> FetchGridRecords = null;
        /// <summary>
        /// Client being shown or edited. Its CTERMCODE becomes the ClientCode of every saved or
        /// deleted row.
        /// </summary>
        getClientCodeDetails SaveClientDetails = new getClientCodeDetails();
        List<tbllds> lstShortcutInfo = null;
        List<EquateInstrumentSave> _lstEquateInstruMast = null;
        List<getClientCodeDetails> mFetchRecords = null;
        List<getClientCodeDetails> _cClientDetailsList = null;
  
        /// <summary>
        /// Constructor
        /// </summary>
        public ClientScripAddtionalMargin()
        {
            // InitializeComponent must run before CrudCall and RolesFlipInitalized because both
            // use controls created from the XAML, such as crud, the grid and the pager. Both start
            // asynchronous requests, so IsLoading stays on until their completions arrive.
            AllowMultipleInstance = false;
            InitializeComponent();
            CrudCall();
            RolesFlipInitalized();
        }
        /// <summary>
        /// Requests the margin rows of one client by terminal code. The grid is unbound first so
        /// the previous client's rows do not stay visible while the request is pending. A fresh
        /// service client is made for each call, and the rows arrive in
        /// _mClient_GetClScriptAddMarginGridCompleted.
        /// </summary>
        private void FillGridData(string _ScripMarginDetails)
        {
            grdClScriptAddMar.ItemsSource = null;
            IsLoading = true;
            iTradeServiceClient loGridClient = ServiceFactory.CreateiTradeServiceClient();
            loGridClient.GetClScriptAddMarginGridCompleted += new EventHandler<GetClScriptAddMarginGridCompletedEventArgs>(_mClient_GetClScriptAddMarginGridCompleted);
            loGridClient.GetClScriptAddMarginGridAsync(_ScripMarginDetails, cFirmDetails);
        }

        /// <summary>
        /// Delete path. It sends the loaded rows of the shown client through the same
        /// upload-then-apply sequence as save, with action "D". It runs only while the state is
        /// "Deleted" and a client code is shown. If no loaded row belongs to the client, the user
        /// is told and the transaction is cancelled.
        /// </summary>
        private void DeleteClick()
        {
            cUserAction = "D";
            if (CurrCRUDState.Equals("Deleted"))
            {
                if (txtClientCode.Text != string.Empty)
                {

                    IsLoading = true;
                    _lsEquateInstru = string.Empty;
                    cClientCode = SaveClientDetails.CTERMCODE;
                    _lstEquateInstruMast = new List<EquateInstrumentSave>();
                    if (grdClScriptAddMar.ItemsSource != null)
                    {
                        // Keeps only the fetched rows whose CCLIENTCODE equals the client's
                        // terminal code. Each payload entry carries just the ISIN code and margin
                        // percent, with COMMONINSTRUMENTID fixed to "0".
                        List<getMarginDetails> llDetails = FetchGridRecords.Where(x => x.CCLIENTCODE == cClientCode).ToList<getMarginDetails>();

                        

                        foreach (getMarginDetails lloDetail in llDetails)
                        {
                            _lstEquateInstruMast.Add(new EquateInstrumentSave { Firmnumber = CurrentCompany.Firmnumber, ClientCode = cClientCode, COMMONINSTRUMENTID = "0", ISINCODE = lloDetail.ISINCODE, ADDMARGINPERCENT = lloDetail.ADDMARGINPERCENT });
                        }

                        if (_lstEquateInstruMast.Count > 0)
                        {
                            // The list is compressed to bytes and uploaded under a GUID-based name
                            // so each upload gets its own file. The service is told that name in
                            // objUploader_FileUploadCompleted.
                            byte[] _loEquateInstruCompressedRecord = DeCompressor.ExecuteCompressInByte(_lstEquateInstruMast);
                            fileName = "UpdateEquateInstID_" + Guid.NewGuid().ToString() + ".txt";
                            objUploader = new Uploader(fileName, _loEquateInstruCompressedRecord);
                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                        else
                        {
                            MessageHelper.Show("Scrip Code does not Exist", "Client Scrip Additional Margin");
                            IsLoading = false;
                            crud.CancelTransaction();
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Edit path. It drops the old editable copy so CreateRow rebuilds it from the rows now
        /// shown, switches the grid into edit mode, and appends a blank row. CreateRow marks the
        /// copied rows isUpdate = true, and grvwClScriptAddMar_ShowingEditor uses that flag to keep
        /// their ISIN code fixed.
        /// </summary>
        private void EditClick()
        {
            _lcBlankGrid = null;
            cUserAction = "U";
            EnabledControls(false);
            // EnabledControls(false) makes the client boxes editable, so they are locked again
            // here; the client cannot be changed while editing its margins.
            txtClientCode.IsReadOnly = true;
            txtClientName.IsReadOnly = true;
            InitailizaedScrip();
            CreateRow();
        }

        /// <summary>
        /// Attaches the instrument lookup to the first column once the instrument list has loaded.
        /// It then opens the scrip and margin columns for editing and puts the cursor on ISINCODE.
        /// </summary>
        private void InitailizaedScrip()
        {
          
            if (_lcInstrumentDet != null && _lcInstrumentDet.Count > 0)
            {
                InstrumentLookup.AutoComplete = true;
                InstrumentLookup.ItemsSource = _lcInstrumentDet;
                InstrumentLookup.DisplayMember = "SCRIPNAME";
                InstrumentLookup.ValueMember = "ISINCODE";
                grdClScriptAddMar.Columns[0].EditSettings = InstrumentLookup;
            }
            grdClScriptAddMar.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grdClScriptAddMar.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grdClScriptAddMar.CurrentColumn = grdClScriptAddMar.Columns["ISINCODE"];
            grvwClScriptAddMar.AllowEditing = true;
        }
        /// <summary>
        /// Builds the editable collection for insert or edit mode and appends one blank row; it
        /// does nothing in other states. Rows are copied from ItemsSource only while ItemsSource is
        /// still the fetched List&lt;getMarginDetails&gt;, each marked isUpdate = true. Once the
        /// grid is bound to _lcBlankGrid, an ObservableCollection, the cast gives null, so later
        /// calls add only a blank row. Example: editing a client with 3 loaded rows gives 4 rows,
        /// and the last one is blank with isUpdate false.
        /// </summary>
        private void CreateRow()
        {
            llNewRow = true;
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                if (_lcBlankGrid == null)
                {
                    _lcBlankGrid = new ObservableCollection<getMarginDetails>();
                }

                if (grdClScriptAddMar.ItemsSource != null)
                {
                    List<getMarginDetails> lcData = grdClScriptAddMar.ItemsSource as List<getMarginDetails>;
                    if (lcData != null)
                    {
                        foreach (getMarginDetails lloItem in lcData)
                        {
                            _lcBlankGrid.Add(new getMarginDetails { COMMONINSTRUMENTID = lloItem.COMMONINSTRUMENTID, ADDMARGINPERCENT = lloItem.ADDMARGINPERCENT, ISINCODE = lloItem.ISINCODE,CCLIENTCODE = lloItem.CCLIENTCODE, NNROWNO = lloItem.NNROWNO, isUpdate = true });
                            
                        }
                    }
                }
                   

                _lcBlankGrid.Add(new getMarginDetails
                {
                    COMMONINSTRUMENTID = "",
                    ADDMARGINPERCENT = 0,

                    CCLIENTCODE = "",
                    ISINCODE = "",
                    NNROWNO = 0,
                    isUpdate = false
                });

                // Commits a cell still being edited before rebinding, so the typed value reaches
                // its row instead of being dropped with the old binding.
                grdClScriptAddMar.View.CommitEditing();
                grdClScriptAddMar.ItemsSource = _lcBlankGrid;
                // Puts focus on the new blank row so the user can enter the next scrip straight
                // away.
                grdClScriptAddMar.View.MoveLastRow();
                grvwClScriptAddMar.AllowEditing = true;
                grdClScriptAddMar.CurrentColumn = grdClScriptAddMar.Columns["ISINCODE"];
                grdClScriptAddMar.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdClScriptAddMar.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                if (_lcInstrumentDet != null && _lcInstrumentDet.Count > 0)
                {
                    InstrumentLookup.AutoComplete = true;
                    InstrumentLookup.ItemsSource = _lcInstrumentDet;
                    InstrumentLookup.DisplayMember = "SCRIPNAME";
                    InstrumentLookup.ValueMember = "ISINCODE";
                    grdClScriptAddMar.Columns[0].EditSettings = InstrumentLookup;
                }
            }

        }

        /// <summary>
        /// Insert path. It starts an empty editable collection, clears the client fields and the
        /// grid, unlocks the client boxes, and shows an F2 hint. Rows are added later, when a
        /// client code is entered through LostFocus or the search. The focus call is queued on the
        /// dispatcher, so it runs after the current toolbar click has finished.
        /// </summary>
        private void AddClick()
        {
            cUserAction = "I";
            _lcBlankGrid =new ObservableCollection<getMarginDetails>();
            ClearControls();
            EnabledControls(false);
            grdClScriptAddMar.ItemsSource = null;
            DevExpress.Xpf.Core.FrameworkElementExtensions.SetToolTip(txtClientCode, "Press F2 to Enter Client Code");
            
            Dispatcher.BeginInvoke(() =>
            {
                txtClientCode.Focus();
            });
        }
        

        /// <summary>
        /// Requests the instrument list only while the lookup has no items, so it is normally
        /// fetched once per screen. The result is handled in
        /// _mClient_GetEquateInstrumentIDCompleted.
        /// </summary>
        private void GenerateScripCode()
        {
            if (InstrumentLookup.ItemsSource == null)
            {
                _mClient = ServiceFactory.CreateiTradeServiceClient();
                _mClient.GetEquateInstrumentIDCompleted += new EventHandler<GetEquateInstrumentIDCompletedEventArgs>(_mClient_GetEquateInstrumentIDCompleted);
                _mClient.GetEquateInstrumentIDAsync(null);
            }
        }

        /// <summary>
        /// Double-click handler for mBrowseBox, although it reads from the _mSearchBox grid. When
        /// the clicked row has a client code, it shows the focused row as the current client, moves
        /// the pager to that row's NNROWNO, and selects the first tab. Column filters are cleared
        /// in every case, so the search grid opens unfiltered next time.
        /// </summary>
        private void mBrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            
            if (_mSearchBox.GridControl.ItemsSource != null && !string.IsNullOrWhiteSpace(Convert.ToString(_mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CCLIENTCODE"))))
            {
                var actualValue = Convert.ToInt32(_mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "NNROWNO"));
                actualValue = actualValue + 1;
                foreach (var item in _mSearchBox.GridControl.Columns)
                {
                    _mSearchBox.GridControl.ClearColumnFilter(item.FieldName.ToString());
                }
                getClientCodeDetails mInstrumentDetails = (getClientCodeDetails)_mSearchBox.GridControl.GetFocusedRow();
                LayoutRoot.DataContext = mInstrumentDetails;

                // NNROWNO serves as the pager position; the pager's internal value and its text
                // box are both set so they stay in step.
                CurrentRecordNumber = Convert.ToInt16(mInstrumentDetails.NNROWNO);
                myPager._CurrRec = CurrentRecordNumber.Value;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                TabControl.SelectedIndex = 0;
            }
            foreach (var item in _mSearchBox.GridControl.Columns)
            {
                _mSearchBox.GridControl.ClearColumnFilter(item.FieldName.ToString());
            }
        }
        
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Switches between view mode (true) and edit mode (false). True locks the client boxes,
        /// enables the pager and turns grid editing off; false does the opposite.
        /// </summary>
        private void EnabledControls(bool cStatus, string vControlName = "MyControl")
        {
           

             txtClientCode.IsReadOnly = cStatus;
             txtClientName.IsReadOnly = cStatus;
            myPager.IsEnabled = cStatus;
            grvwClScriptAddMar.AllowEditing = cStatus.Equals(true) ? false : true;


        }

       
        /// <summary>
        /// Clears the client boxes and unbinds the grid. It leaves _lcBlankGrid and
        /// FetchGridRecords as they are.
        /// </summary>
        private void ClearControls(string vControlName = "MyControl")
        {
            txtClientCode.Text = string.Empty;
            txtClientName.Text = string.Empty;
            grdClScriptAddMar.ItemsSource = null;
        }

      
        /// <summary>
        /// Fills the shortcut help, then asks the addon service which CRUD buttons this screen
        /// allows. _ProxyAddon_CommonRolesDetailsCompleted applies the answer and clears the
        /// loading flag set here.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += new EventHandler<CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            _ProxyAddon.CommonRolesDetailsAsync("CLIENTSCRIPADDITONALMARGIN", "CLIENTSCRIPADDITONALMARGIN", "CLIENTSCRIPADDITONALMARGIN");
        }
        /// <summary>
        /// Rows for the shortcut help grid opened by InfoClick. Only Add, Edit and Delete carry the
        /// screen key in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CLIENTSCRIPADDITONALMARGIN" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CLIENTSCRIPADDITONALMARGIN" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CLIENTSCRIPADDITONALMARGIN" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        /// <summary>
        /// Connects the toolbar to this screen. It makes crud the current CRUD control, subscribes
        /// to the search windows, and gives each toolbar action a lambda. Each lambda sets
        /// CurrCRUDState before calling its worker, because those workers and the later
        /// asynchronous completions branch on that state. It ends by clearing the form and loading
        /// the first client in "Normal" mode.
        /// </summary>
        private void CrudCall()
        {
            this._CurrCRUDControl = crud;
            mBrowseBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
            _mSearchBox.Closed += new EventHandler(_mSearchBox_Closed);
            _mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(_mSearchBox_SearchDone);
            _mSearchBox.RadioButtonChecked += new System.EventHandler(_mSearchBox_RadioButtonChecked);
            // CRUD Sequence
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                AddClick();
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                EditClick();
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                DeleteClick();

                return true;
            };
            crud.SearchFunc = () =>
            {

                CurrCRUDState = "Search";
                btnBasic_SearchClick(null, null);
                return true;
            };
            // Save leaves CurrCRUDState unchanged so btnBasic_SaveClick and the save completion
            // can still tell an insert from an edit.
            crud.SaveFunc = () =>
            {

                btnBasic_SaveClick(null, null);

                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // Cancel reloads in "Normal" mode, which shows the first record again and re-sizes the
            // pager.
            crud.CancelFunc = () =>
            {
                CurrCRUDState = "Normal";
                FillData(null, false, "Normal");
                return true;
            };

            IsLoading = true;
            ClearControls();
            FillData(null, false, "Normal");
        }
        /// <summary>
        /// Loads one client record. A null position with "Normal" asks for the first record and the
        /// record total. A position with "GetRecord" asks for that record. The state string reaches
        /// the completion as e.UserState. The form is put into view mode first, and the instrument
        /// list is requested if it is missing.
        /// </summary>
        private void FillData(int? cRecordNumber, bool cAllRecords, string cUserState)
        {
            IsLoading = true;
            EnabledControls(true);
            GenerateScripCode();
            _mClient = ServiceFactory.CreateiTradeServiceClient();
            _mClient.GetClScriptAddMarginCompleted += new EventHandler<GetClScriptAddMarginCompletedEventArgs>(_mClient_GetClScriptAddMarginCompleted);
            _mClient.GetClScriptAddMarginAsync(cRecordNumber, cAllRecords, cUserState);
        }

        /// <summary>
        /// Runs once the upload ends. If the item state is "Uploaded", the service is asked to
        /// apply the file by name with the current action code; any other state shows a message and
        /// cancels the transaction. The handler detaches itself first so a finished upload is not
        /// handled again.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                _mClient = ServiceFactory.CreateiTradeServiceClient();
                _mClient.getclScAddiMarginSaveCompleted += new EventHandler<getclScAddiMarginSaveCompletedEventArgs>(_mClient_getclScAddiMarginSaveCompleted);
                _mClient.getclScAddiMarginSaveAsync(e.ItemInfo.Name, cUserAction);
            }
            else
            {
                MessageHelper.Show("File not Uploaded");
                IsLoading = false;
                crud.CancelTransaction();
            }
        }
        /// <summary>
        /// An upload failure shows the uploader's message, ends loading and cancels the CRUD
        /// transaction, so no apply request is sent.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
            crud.CancelTransaction();
        }

        /// <summary>
        /// In insert mode, leaving a non-empty client code box appends a blank editable row for the
        /// first scrip.
        /// </summary>
        private void txtClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cUserAction.Equals("I"))
            {
                if(!txtClientCode.Text.Equals(string.Empty))
                    CreateRow();


            }

        }
        //Search Events
        #region Search Events
        void _mSearchBox_Closed(object sender, EventArgs e)
        {
            // SearchDone is removed and added back, so closing does not leave an extra
            // subscription. RadioButtonChecked is removed because every open adds it again.
            _mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(_mSearchBox_SearchDone);
            _mSearchBox.RadioButtonChecked -= _mSearchBox_RadioButtonChecked;
            _mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(_mSearchBox_SearchDone);
        }
        /// <summary>
        /// Runs when the user confirms a client in the search window. The client is shown, stored
        /// as SaveClientDetails, and its margin rows are requested. In insert mode a blank editable
        /// row is added at once; otherwise the pager jumps to the client's row number. The radio
        /// handler is detached before hiding because the next open subscribes it again.
        /// </summary>
        private void _mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                getClientCodeDetails SelectedValues = _mSearchBox.GridControl.SelectedItem as getClientCodeDetails;
                if (SelectedValues != null)
                {
                    LayoutRoot.DataContext = SelectedValues;
                    SaveClientDetails = SelectedValues;

                    FillGridData(SelectedValues.CTERMCODE);
                    if (CurrCRUDState.Equals("Inserted"))
                        CreateRow();
                    else
                    {
                        CurrentRecordNumber = Convert.ToInt16(SelectedValues.NNROWNO);
                        myPager._CurrRec = CurrentRecordNumber.Value;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    }
                }
                _mSearchBox.RadioButtonChecked -= _mSearchBox_RadioButtonChecked; ;
                _mSearchBox.Hide();

            }

        }
        /// <summary>
        /// Runs a client search for the pressed filter button; the labels "Refresh" and "Confirm"
        /// send no request. "All" sends no clause. "0-9" keeps accounts whose first character has
        /// an ASCII code below 65 or above 90, meaning outside A–Z. Any other label, for example
        /// "B", becomes "And ldfibs.Fibsacct like 'B%' ", with single quotes doubled. The action
        /// code tells the service which mode the screen is in.
        /// </summary>
        private void _mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            _mClient = ServiceFactory.CreateiTradeServiceClient();
            tcSubString = string.Empty;
            
            _mSearchBox.GridControl.ItemsSource = null;
            lcFilter = ((ContentControl)sender).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                    tcSubString = string.Empty;
                else if (lcFilter == "0-9")
                    tcSubString = "And (ascii(Substr(ldfibs.Fibsacct, 1,1)) < 65 or ascii(Substr(ldfibs.Fibsacct, 1,1)) > 90)";
                else
                    tcSubString = "And ldfibs.Fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                _mClient.GetClientScriptMarginSearchCompleted += new EventHandler<GetClientScriptMarginSearchCompletedEventArgs>(_mClient_GetClientScriptMarginSearchCompleted);


                if (CurrCRUDState.Equals("Inserted"))
                    cUserAction = "I";
                else if (CurrCRUDState.Equals("Updated"))

                    cUserAction = "U";
                else
                    cUserAction = "Idle";


                _mClient.GetClientScriptMarginSearchAsync(null,tcSubString,cUserAction);
                // The search grid shows a loading panel until
                // _mClient_GetClientScriptMarginSearchCompleted hides it.
                _mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }

        /// <summary>
        /// Keyboard row handling in insert and edit mode. Tab on the last cell of the last row
        /// appends a new row and returns the cursor to the first column. That happens only when
        /// there is no validation error, the cursor is on the margin column, and the row has an
        /// ISIN code. Tab on an earlier row, under the same checks, commits the edit.
        /// </summary>
        private void grdClScriptAddMar_KeyUp(object sender, KeyEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                var grid = sender as GridControl;
                var view = grid.View as TableView;

                if (ShouldCreateNewRow(grid, view, e))
                {
                    if (view.ValidationError == null && grdClScriptAddMar.CurrentColumn.FieldName.Equals("ADDMARGINPERCENT") && ((getMarginDetails)grdClScriptAddMar.CurrentItem).ISINCODE!= string.Empty)
                    {

                        CreateRow();
                        view.MoveLastRow();
                        grdClScriptAddMar.CurrentColumn = grid.Columns[0];
                    }
                }
                else
                {
                    if (ShouldChangeNextRowStarts(grid, view, e))
                    {
                        if (view.ValidationError == null && grdClScriptAddMar.CurrentColumn.FieldName.Equals("ADDMARGINPERCENT") && ((getMarginDetails)grdClScriptAddMar.CurrentItem).ISINCODE != string.Empty)
                        {
                            grdClScriptAddMar.View.CommitEditing();
                            if (grdClScriptAddMar.Columns[1].Equals(true))
                            {
                                if (e.Key == Key.Return )
                                {
                                    grvwClScriptAddMar.MoveNextRow();                                   
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// True when the focused row is not the last visible row, the current column is visible,
        /// and the key is Tab. Example: with 3 visible rows, handles 0 and 1 qualify and handle 2
        /// does not.
        /// </summary>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 &&
                grdClScriptAddMar.CurrentColumn.Visible &&
                e.Key == Key.Tab;
                
        }

        /// <summary>
        /// True only for Tab in the last visible column of the last visible row, when the row's
        /// first column has display text. It returns false when no column is current. Example: with
        /// 3 rows and 2 visible columns, the focus must be on row handle 2 at column index 1.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grdClScriptAddMar.CurrentColumn == null) return false;
            return view.FocusedRowHandle == grid.VisibleRowCount - 1 &&
                grdClScriptAddMar.CurrentColumn.Visible &&
                grdClScriptAddMar.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 &&
                e.Key == Key.Tab && grdClScriptAddMar.GetCellDisplayText(view.FocusedRowHandle, grdClScriptAddMar.Columns[0]).ToString() !="";
        }
        #endregion

        #region Grid Events
        /// <summary>
        /// Context-menu "add row" in insert or edit mode. It focuses the clicked row and appends a
        /// blank row, but only when the clicked row's margin is not zero.
        /// </summary>
        protected internal void AddRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                var menuInfo = grvwClScriptAddMar.GridMenu.MenuInfo as GridCellMenuInfo;
                if (menuInfo != null && menuInfo.Row != null && ((getMarginDetails)menuInfo.Row.Row).ADDMARGINPERCENT != 0)
                {
                    grvwClScriptAddMar.FocusedRowHandle = menuInfo.Row.RowHandle.Value;
                    CreateRow();
                }
            }

        }

        /// <summary>
        /// Context-menu delete in insert or edit mode. It removes the focused row, except the first
        /// row (handle 0), which is refused with a message.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                if (grvwClScriptAddMar.FocusedRowHandle == 0)
                    MessageHelper.Show("First Instrument Details Cannot be Deleted");
                else
                {
                    grvwClScriptAddMar.DeleteRow(grvwClScriptAddMar.FocusedRowHandle);
                }

            }

        }
        /// <summary>
        /// In insert mode, after an ISIN code changes, it looks in _lcBlankGrid for another row
        /// with the same non-empty code. The row's collection index is compared with the grid row
        /// handle, which relies on handles matching collection positions. On a duplicate it warns,
        /// clears the cell, moves to the first column, and refocuses the grid through the
        /// dispatcher.
        /// </summary>
        private void grvwClScriptAddMar_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted"))
            {
                if (e.Column.FieldName.Equals("ISINCODE"))
                {

                    _loInstrumentID = Convert.ToString(grdClScriptAddMar.GetCellValue(e.RowHandle, "ISINCODE"));
                    getMarginDetails loData = _lcBlankGrid.ToList().FirstOrDefault(
                 i => _loInstrumentID != "" && i.ISINCODE == _loInstrumentID && !(_lcBlankGrid.IndexOf(i) == e.RowHandle));

                    if (loData != null)
                    {
                        ErrorWindow.Result result = MessageHelper.Show("Instrument ID Already Selected", "Script Additional Margin Master");
                        if (result == ErrorWindow.Result.OK)
                        {
                            Dispatcher.BeginInvoke(() =>
                            {
                                grdClScriptAddMar.Focus();
                            });
                            grdClScriptAddMar.CurrentColumn = grdClScriptAddMar.Columns[0];

                            grdClScriptAddMar.SetCellValue(e.RowHandle, "ISINCODE", "");
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Negative handles are not data rows and are ignored. In edit mode, rows loaded from the
        /// server (isUpdate true) keep their ISIN code and only the margin can change, while newly
        /// added rows stay fully editable.
        /// </summary>
        private void grvwClScriptAddMar_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            getMarginDetails _loBookedGrid = e.Row as getMarginDetails;
            if (CurrCRUDState.Equals("Updated"))
            {
                if (_loBookedGrid.isUpdate)
                {
                    if (e.Column.FieldName.Equals("ISINCODE"))
                        e.Cancel = true;
                }
            }
        }
        /// <summary>
        /// In insert mode with more than one row, the newly focused row's ISIN code is checked
        /// against the other rows and a duplicate is reported. Unlike the cell check, this one
        /// leaves the value in place. Editing is committed first so the last typed value is in the
        /// collection.
        /// </summary>
        private void grvwClScriptAddMar_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted"))
            {

                grvwClScriptAddMar.CommitEditing();
                int RowCount = grdClScriptAddMar.VisibleRowCount;
                if (RowCount > 1)
                {

                    _loInstrumentID = Convert.ToString(grdClScriptAddMar.GetCellValue(grvwClScriptAddMar.FocusedRowHandle, "ISINCODE"));
                    getMarginDetails loData = _lcBlankGrid.ToList().FirstOrDefault(
                 i => i.ISINCODE == _loInstrumentID && !(_lcBlankGrid.IndexOf(i) == grvwClScriptAddMar.FocusedRowHandle));

                    if (loData != null && _loInstrumentID != "")
                    {
                        ErrorWindow.Result result = MessageHelper.Show("Instrument ID Already Selected", "Script Additional Margin Master");
                        if (result == ErrorWindow.Result.OK)
                        {
                            Dispatcher.BeginInvoke(() =>
                            {
                                grdClScriptAddMar.Focus();
                            });
                            grdClScriptAddMar.CurrentColumn = grdClScriptAddMar.Columns[0];
                        }
                    }


                }



            }
        }
        #endregion
        #region Basic Button Event

        /// <summary>
        /// Opens the client search window. SearchDone is removed before it is added so it runs once
        /// per confirmation. RadioButtonChecked is added on every open and removed again on close
        /// or confirm.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            _mSearchBox.Title = "Client Scrip Additional Margin Account Search";
            _mSearchBox.ShowDialog();
            _mSearchBox.Columns.Clear();
            _mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(_mSearchBox_SearchDone);
            _mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(_mSearchBox_SearchDone);
            _mSearchBox.RadioButtonChecked += new EventHandler(_mSearchBox_RadioButtonChecked);
        }

        /// <summary>
        /// Save path for insert and edit. Rows of _lcBlankGrid with a non-empty ISIN code become
        /// the payload, which drops the trailing blank row; for example, 3 filled rows plus a blank
        /// one give 3 entries. The payload is compressed, uploaded, and applied on upload
        /// completion with cUserAction. With an empty client code, the user is told, the
        /// transaction is committed, the form is cleared, and the current record is reloaded.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
            {
                if (txtClientCode.Text != string.Empty)
                {

                    IsLoading = true;
                    _lsEquateInstru = string.Empty;
                    cClientCode = SaveClientDetails.CTERMCODE;
                    _lstEquateInstruMast = new List<EquateInstrumentSave>();
                    if (grdClScriptAddMar.ItemsSource != null)
                    {
                        // Reads the editable collection, not the grid, so an edit sends every row,
                        // changed or not, along with any new ones.
                        var llDetails = _lcBlankGrid.Where(x=>x.ISINCODE!="");
                        List<getMarginDetails> gList = new List<getMarginDetails>(llDetails);

                        foreach (getMarginDetails lloDetail in gList)
                        {
                            _lstEquateInstruMast.Add(new EquateInstrumentSave { Firmnumber = CurrentCompany.Firmnumber, ClientCode = cClientCode, COMMONINSTRUMENTID = "0", ISINCODE = lloDetail.ISINCODE, ADDMARGINPERCENT = lloDetail.ADDMARGINPERCENT });
                        }

                        if (_lstEquateInstruMast.Count > 0)
                        {
                            byte[] _loEquateInstruCompressedRecord = DeCompressor.ExecuteCompressInByte(_lstEquateInstruMast);
                            fileName = "UpdateEquateInstID_" + Guid.NewGuid().ToString() + ".txt";
                            objUploader = new Uploader(fileName, _loEquateInstruCompressedRecord);
                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                        else
                        {
                            MessageHelper.Show("Scrip Code does not Exist", "Client Scrip Additional Margin");
                            IsLoading = false;
                            crud.CancelTransaction();
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("Client Code does not Exist", "Client Scrip Additional Margin");
                    crud.CommitTransaction();
                    EnabledControls(false);
                    txtClientCode.Text = string.Empty;
                    txtClientName.Text = string.Empty;
                    grdClScriptAddMar.ItemsSource = null;
                    CurrCRUDState = "Normal";
                    FillData(CurrentRecordNumber, false, "GetRecord");
                }

            }
        }
        #endregion

        /// <summary>
        /// Loads the client at the new pager position. "GetRecord" leaves the pager total as it is.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "GetRecord");
        }

        /// <summary>
        /// Insert mode only. F2 opens the client search. Tab asks the service whether the typed
        /// code exists, and if it does, _mClient_getclientTermCodeCompleted fetches its margin
        /// rows.
        /// </summary>
        private void txtClientCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (CurrCRUDState.Equals("Inserted"))
            {

                if (e.Key == Key.F2)
                {
                    _mSearchBox.Title = "Client Scrip Additional Margin Account Search";
                    _mSearchBox.ShowDialog();
                    _mSearchBox.Columns.Clear();
                    _mSearchBox.RadioButtonChecked += new EventHandler(_mSearchBox_RadioButtonChecked);
                }
                else if (e.Key == Key.Tab)
                {
                    IsLoading = true;
                    _mClient = ServiceFactory.CreateiTradeServiceClient();
                    _mClient.getclientTermCodeCompleted += new EventHandler<getclientTermCodeCompletedEventArgs>(_mClient_getclientTermCodeCompleted);
                    _mClient.getclientTermCodeAsync(txtClientCode.Text);
                }
            }

                
        }

        /// <summary>
        /// Fills the search grid with the results sorted by client code. Headers are set by column
        /// position (0 client code, 1 client name widened to 300, 2 terminal code, 3 hidden row
        /// number), so they depend on the column order of the result. An empty result clears the
        /// grid and reports that no data was found.
        /// </summary>
        private void _mClient_GetClientScriptMarginSearchCompleted(object sender, GetClientScriptMarginSearchCompletedEventArgs e)
        {
            _mClient.GetClientScriptMarginSearchCompleted -= new EventHandler<GetClientScriptMarginSearchCompletedEventArgs>(_mClient_GetClientScriptMarginSearchCompleted);
            mFetchRecords = null;
            _mSearchBox.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientCodeDetails>>(e.Result, out mFetchRecords))
            {
                _mSearchBox.Columns.Clear();
                if (mFetchRecords.Count > 0)
                {
                    _mSearchBox.GridControl.ItemsSource = mFetchRecords.OrderBy(f => f.CCLIENTCODE);
                    _mSearchBox.GridControl.Columns[0].Header = "Client Code";
                    _mSearchBox.GridControl.Columns[1].Header = "Client Name";
                    _mSearchBox.GridControl.Columns[2].Header = "Terminal Code";
                    _mSearchBox.GridControl.Columns[1].Width = 300;
                    _mSearchBox.GridControl.Columns[3].Header = "Row NUmber";
                    _mSearchBox.GridControl.Columns[3].Visible = false;
                }
                else
                {
                    _mSearchBox.GridControl.ItemsSource = null;
                    MessageHelper.Show("No Data Found", "Data");
                }
            }
        }

        /// <summary>
        /// Applies the role answer to the CRUD buttons and ends the loading started in
        /// RolesFlipInitalized.
        /// </summary>
        private void _ProxyAddon_CommonRolesDetailsCompleted(object sender, CommonRolesDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            Helper.RoleButton(this.crud, e.RoleButton);
        }

        /// <summary>
        /// If the service confirms the typed client code, that code's margin rows are fetched;
        /// otherwise the user is told and the box is cleared. Nothing else happens when
        /// DeCompressor.ErrorHandle rejects the response.
        /// </summary>
        private void _mClient_getclientTermCodeCompleted(object sender, getclientTermCodeCompletedEventArgs e)
        {
            _mClient.getclientTermCodeCompleted -= new EventHandler<getclientTermCodeCompletedEventArgs>(_mClient_getclientTermCodeCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result)
                {
                    FillGridData(txtClientCode.Text);
                }
                else if (!e.Result)
                {
                    MessageHelper.Show("Client Code does not Exist", "Client Scrip Additional Margin");
                    txtClientCode.Text = string.Empty;
                }


            }
        }

        /// <summary>
        /// Completion of FillData. The first record in the result becomes the shown client and
        /// SaveClientDetails. For "Normal" loads the pager is re-sized from vCount, and the
        /// record's terminal code is then used to fetch its margin rows. An empty result leaves the
        /// form unchanged.
        /// </summary>
        private void _mClient_GetClScriptAddMarginCompleted(object sender, GetClScriptAddMarginCompletedEventArgs e)
        {
            _mClient.GetClScriptAddMarginCompleted -= new EventHandler<GetClScriptAddMarginCompletedEventArgs>(_mClient_GetClScriptAddMarginCompleted);
            IsLoading = false;
            _cClientDetailsList = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientCodeDetails>>(e.Result, out _cClientDetailsList))
            {
                if (_cClientDetailsList.Count > 0)
                {
                    int RowNo = 0;
                    if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                        RowNo = CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1;
                    else
                        RowNo = 0;
                    LayoutRoot.DataContext = _cClientDetailsList[0];
                    SaveClientDetails = _cClientDetailsList[0];
                    if (e.UserState.Equals("Normal"))
                    {
                        MaxRecordNumber = e.vCount;
                        myPager.InitializePager(MaxRecordNumber);
                    }

                    _ScripMarginDetails = _cClientDetailsList[0].CTERMCODE;

                    FillGridData(_ScripMarginDetails);
                }

            }
        }

        private void _mClient_GetClScriptAddMarginGridCompleted(object sender, GetClScriptAddMarginGridCompletedEventArgs e)
        {
            IsLoading = false;
            _mClient.GetClScriptAddMarginGridCompleted -= new EventHandler<GetClScriptAddMarginGridCompletedEventArgs>(_mClient_GetClScriptAddMarginGridCompleted);

            // Rows that decode successfully are bound read-only. In insert mode, finding rows
            // means the client already has margins: the insert is committed and closed, the form
            // returns to view mode, and the user is told. A decoded but empty list changes
            // nothing.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getMarginDetails>>(e.Result, out FetchGridRecords, false))
            {
                if (FetchGridRecords.Count > 0)
                {
                    grdClScriptAddMar.ItemsSource = FetchGridRecords;
                    grvwClScriptAddMar.AllowEditing = false;

                    grdClScriptAddMar.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    grdClScriptAddMar.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                    if (CurrCRUDState.Equals("Inserted"))
                    {
                        crud.CommitTransaction();
                        EnabledControls(true);
                        CurrCRUDState = "Normal";
                        MessageHelper.Show("Client Details Already Exist you cannot Add this Record", "Client Scrip Additional Margin");
                    }

                }
            }
            else if (e.Error == null)
            {
                if (CurrCRUDState.Equals("Inserted"))
                {
                    grvwClScriptAddMar.AllowEditing = true;
                    grdClScriptAddMar.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdClScriptAddMar.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else if (!CurrCRUDState.Equals("Inserted") && !CurrCRUDState.Equals("Updated"))
                {
                    MessageHelper.Show("Client Details does not Exist", "Client Scrip Additional Margin");
                    grvwClScriptAddMar.AllowEditing = false;
                    grdClScriptAddMar.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    grdClScriptAddMar.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// Instrument list completion. The list becomes the lookup source. In insert or edit mode
        /// CreateRow attaches the lookup and appends a blank row; otherwise the lookup column is
        /// set up directly. An empty list produces a message instead.
        /// </summary>
        private void _mClient_GetEquateInstrumentIDCompleted(object sender, GetEquateInstrumentIDCompletedEventArgs e)
        {
            _mClient.GetEquateInstrumentIDCompleted -= new EventHandler<GetEquateInstrumentIDCompletedEventArgs>(_mClient_GetEquateInstrumentIDCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getEquateInstrumentCode>>(e.Result, out _lcInstrumentDet))
            {
                if (_lcInstrumentDet.Count > 0)
                {
                    InstrumentLookup.ItemsSource = _lcInstrumentDet;
                    if (CurrCRUDState.Equals("Inserted") || CurrCRUDState.Equals("Updated"))
                        CreateRow();
                    else
                    {
                        if (_lcInstrumentDet.Count > 0)
                        {
                                InstrumentLookup.AutoComplete = true;
                                InstrumentLookup.ItemsSource = _lcInstrumentDet;
                                InstrumentLookup.DisplayMember = "SCRIPNAME";
                                InstrumentLookup.ValueMember = "ISINCODE";
                            grdClScriptAddMar.Columns[0].EditSettings = InstrumentLookup;
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("Instrument Details not Defined");
                }

            }


        }

        /// <summary>
        /// Save and delete completion; only the first two characters of the result decide the
        /// outcome. "99" clears the grid and reports success. After that, a delete reloads from the
        /// first record, and an insert cancels the transaction and starts a fresh insert so the
        /// next client can be entered; an edit keeps its state. Any other prefix reports failure
        /// and cancels the transaction.
        /// </summary>
        private void _mClient_getclScAddiMarginSaveCompleted(object sender, getclScAddiMarginSaveCompletedEventArgs e)
        {
            _mClient.getclScAddiMarginSaveCompleted -= new EventHandler<getclScAddiMarginSaveCompletedEventArgs>(_mClient_getclScAddiMarginSaveCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                lcpath1 = e.Result;
                lcpath1 = lcpath1.Substring(0, 2);

                if (lcpath1 != "99")
                {
                    MessageHelper.Show("Details not Updated", "Client Scrip Additional Margin");
                    crud.CancelTransaction();
                }
                else
                {
                    grdClScriptAddMar.Focus();
                    grdClScriptAddMar.ItemsSource = null;
                    MessageHelper.Show("Details Updated Sucessfully", "Client Scrip Additional Margin");
                   
                    if (CurrCRUDState.Equals("Deleted"))
                    {
                        FillData(null, false, "Normal");
                    }
                    else
                    {
                        if (CurrCRUDState.Equals("Inserted"))
                        {
                            crud.CancelTransaction();
                            AddClick();
                        }
                    }

                }

            }
        }

        /// <summary>
        /// Title text for the screen.
        /// </summary>
        public string GetTitle()
        {
            return "Client Scrip Additional Margin";
        }

        /// <summary>
        /// Control that receives focus by default: the client code box.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.txtClientCode;
            }
        }

        /// <summary>
        /// Detaches every handler this screen added to service clients, search windows, the
        /// uploader and XAML controls, then aborts the open service clients. It also nulls the data
        /// fields and control references. The control cannot be used after this, because crud, the
        /// grid and the pager are all null.
        /// </summary>
        public void Dispose()
        {
            if (_mClient != null)
            {
                _mClient.GetClientScriptMarginSearchCompleted -= new EventHandler<GetClientScriptMarginSearchCompletedEventArgs>(_mClient_GetClientScriptMarginSearchCompleted);
                _mClient.GetEquateInstrumentIDCompleted -= new EventHandler<GetEquateInstrumentIDCompletedEventArgs>(_mClient_GetEquateInstrumentIDCompleted);
                _mClient.GetClScriptAddMarginCompleted -= new EventHandler<GetClScriptAddMarginCompletedEventArgs>(_mClient_GetClScriptAddMarginCompleted);
                _mClient.getclientTermCodeCompleted -= new EventHandler<getclientTermCodeCompletedEventArgs>(_mClient_getclientTermCodeCompleted);
                _mClient.getclScAddiMarginSaveCompleted -= new EventHandler<getclScAddiMarginSaveCompletedEventArgs>(_mClient_getclScAddiMarginSaveCompleted);
                _mClient.GetClScriptAddMarginGridCompleted -= new EventHandler<GetClScriptAddMarginGridCompletedEventArgs>(_mClient_GetClScriptAddMarginGridCompleted);
                _mClient.Abort();
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
                _ProxyAddon = null;
            }
            if (mBrowseBox != null)
            {
                mBrowseBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mBrowseBox_GridDoubleClickHandler);
            }
            if (_mSearchBox != null)
            {
                _mSearchBox.Closed -= new EventHandler(_mSearchBox_Closed);
                _mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(_mSearchBox_SearchDone);
                _mSearchBox.RadioButtonChecked -= new EventHandler(_mSearchBox_RadioButtonChecked);
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            }
            grdClScriptAddMar.KeyUp -= new KeyEventHandler(grdClScriptAddMar_KeyUp);
            txtClientCode.LostFocus -= new RoutedEventHandler(txtClientCode_LostFocus);
            txtClientCode.KeyDown -= new KeyEventHandler(txtClientCode_KeyDown);
            grvwClScriptAddMar.CellValueChanged -= new CellValueChangedEventHandler(grvwClScriptAddMar_CellValueChanged);
            grvwClScriptAddMar.ShowingEditor -= new ShowingEditorEventHandler(grvwClScriptAddMar_ShowingEditor);
            grvwClScriptAddMar.FocusedRowChanged -= new FocusedRowChangedEventHandler(grvwClScriptAddMar_FocusedRowChanged);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            CurrCRUDState =null;
             cFirmDetails=null;
            cUserAction=null;
             _lsEquateInstru=null;
             cClientCode=null;
             fileName=null;
             tcSubString=null;
             lcFilter=null;
             _loInstrumentID=null;
             _ScripMarginDetails=null;
            lcpath1=null;
            FetchGridRecords=null;
            _lcInstrumentDet=null;
            SaveClientDetails=null;
             lstShortcutInfo=null;
             _lstEquateInstruMast=null;
             mFetchRecords=null;
             _cClientDetailsList=null;
            objUploader=null;
             InstrumentLookup=null;
            mBrowseBox=null;
            _mSearchBox=null;
            dGrid=null;
             _lcBlankGrid=null;


            

            // Fields created from the XAML are released too, so any event reaching this control
            // afterwards would find them null.
            this.LayoutRoot = null;
            this.lytBtns = null; 
            this.crud = null;
            this._CurrActionControl = null;  
            this.myPager = null; 
            this.txtClientCode = null;
            this.txtClientName = null;
            this.grdClScriptAddMar = null;
            this.Col2 = null; 
            this.Col3 = null; 
            this.grvwClScriptAddMar = null;
            this.AddRowItem = null;

        }
    }
}
