/*
 * Serves two screens chosen by the menu code given to the constructor: "brSystemSupp672" edits
 * which firms and financial years an operator is restricted from (Y/N per row), and
 * "brSystemSupp835" edits master label identifiers with a data type and a numeric or date range.
 * Toolbar actions on BtnBasic call handlers that create a service client, subscribe to its
 * completion event and start an async call. The completion handlers decompress the result into
 * lists held in fields (_OPLookupList, _FirmGrd, _MastLbl) and bind them to grdFirmLvlSecu. Saving
 * either sends the operator's rights list straight to the service, or compresses the label list,
 * uploads it as a file and then asks the service to apply that file. Column indexes 1 to 6 used
 * for the label screen depend on the column order built in GenerateGrid, so the two must change
 * together.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using Model;
using AppControls;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using FenraTo;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;

namespace FenraTo.SystemSupport.FirmLevelSecurity
{
    public partial class FirmLevelSecurity : BaseControl, IBaseControl
    {
        /// <summary>
        /// Builds the main grid's columns in GenerateGrid; each browse replaces it with a fresh
        /// SearchBox, so after a browse it refers to the browse window, not the main grid.
        /// </summary>
        SearchBox mGridGenrater = new SearchBox();
        /// <summary>
        /// Operator list loaded at startup on the firm screen; Browse is refused while it is null
        /// or empty, and FillFirm keeps only rights whose operator appears in it.
        /// </summary>
        List<Model.DBAUsers> _OPLookupList = null;
        /// <summary>
        /// Rights rows of the operator last refreshed; replaced only on a "FillGrid" result and
        /// passed to the service on save.
        /// </summary>
        List<Model.getFirmSecuritySC> _FirmGrd = null;
        /// <summary>
        /// Drop-down editor shared by both screens: Y/N choices for the Restrict column, or the
        /// four data types for labels; a new instance is built on each load.
        /// </summary>
        ComboBoxEditSettings cbDel = new ComboBoxEditSettings();
        /// <summary>
        /// Spin editor for label columns 3 and 4 (numeric start and end).
        /// </summary>
        SpinEditSettings txtnstrfrom = new SpinEditSettings();
        /// <summary>
        /// Item source for cbDel; cleared and refilled on each load, so the drop-down only offers
        /// the current screen's choices.
        /// </summary>
        List<tblld> lolist = new List<tblld>();
        /// <summary>
        /// Label rows from the last label load; validated and compressed on save.
        /// </summary>
        List<ModMasterLabelSC> _MastLbl = new List<ModMasterLabelSC>();
        /// <summary>
        /// Date editor for label columns 5 and 6 (start and end dates).
        /// </summary>
        DateEditSettings dtsatrt = new DateEditSettings();
        /// <summary>
        /// Most recently created service client; a new one is created before most calls, and
        /// Dispose detaches handlers from it and aborts it.
        /// </summary>
        FenraTo.SystemSupportProxy.SystemSupportServiceClient mClient = null;
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Selects the screen. Codes other than the two handled leave FillViewData doing nothing
        /// and give GenerateGrid empty column specs.
        /// </summary>
        string MenuName = string.Empty;
        /// <summary>
        /// Held while a label upload runs, so its completion event can still fire.
        /// </summary>
        Uploader oUpload = null;
        #region [ Constructor ]
     
        /// <summary>
        /// MenuName is set before GenerateGrid and FillViewData because both branch on it; columns
        /// are built before any data arrives.
        /// </summary>
        public FirmLevelSecurity(string lcMenuCode)
        {
            InitializeComponent();
            MenuName = lcMenuCode;
            _CurrCRUDControl = BtnBasic;
            GenerateGrid();
            FillViewData();
            CrudNavigation();
            ShortCutBind();
        }
        #endregion
        /// <summary>
        /// Each delegate always returns true. Cancel does not undo edits itself; it reruns the
        /// initial load, which on the firm screen reloads the operator list.
        /// </summary>
        void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                BtnBasic_RefreshClick();
                return true;
            };
            
            BtnBasic.SaveFunc = () =>
            {
                BtnBasic_SaveClick();
                return true;
            };
            BtnBasic.BrowseFunc = () =>
            {
                BtnBasic_BrowseClick();
                return true;
            };
            BtnBasic.CancelFunc = () =>
            {
                FillViewData();
                return true;
            };
            BtnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        #region [ Info ]
        /// <summary>
        /// Sets the base-class flag that displays the shortcut list built in ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Shortcut help rows. Browse is listed only on the firm screen, and the Save row carries a
        /// different STr4 tag for each screen.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> _lstShort = new List<tbllds>();
            _lstShort.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            _lstShort.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            if (MenuName == "brSystemSupp672")
            {
                _lstShort.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "FIRMLEVELSECURITY" });
                _lstShort.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            }
            else
                _lstShort.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "MASTERLABELIDENTIFIER" });

            ShortcutKeyInfo.FillGrid(_lstShort, true);
            _lstShort = null;
        }
        #endregion
        #region [ Initial View Data ]
        /// <summary>
        /// The firm screen starts by loading operators asynchronously. The label screen loads
        /// nothing here: it hides the operator lookup, shows the master selection and hides Browse,
        /// and rows appear only after a Refresh.
        /// </summary>
        void FillViewData()
        {
            if (MenuName == "brSystemSupp672")
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getFirmLvlSecDetailsCompleted += new EventHandler<getFirmLvlSecDetailsCompletedEventArgs>(mClient_getFirmLvlSecDetailsCompleted);
                mClient.getFirmLvlSecDetailsAsync(null);
                IsLoading = true;
            }
            else if (MenuName == "brSystemSupp835")
            {
                LayOperator.Visibility = System.Windows.Visibility.Collapsed;
                LayMastSel.Visibility = System.Windows.Visibility.Visible;
                BtnBasic.ShowBrowse  = false;
              
            }
        }
        #endregion
        #region [ Grid Generate]
        /// <summary>
        /// Builds the main grid from pipe-separated specs whose entries must line up by position
        /// across all six strings: 4 columns for the firm screen, 7 for labels. Types are C, N and
        /// D. For labels the resulting indexes are 0 old identifier, 1 new identifier, 2 data type,
        /// 3 and 4 numeric start and end, 5 and 6 dates; firm number is left out of the column
        /// chooser.
        /// </summary>
        void GenerateGrid()
        {
            string lcFldName = string.Empty;
            string lcColWidth = string.Empty;
            string lcDataType = string.Empty;
            string lcColBinding = string.Empty;
            string lcShowInColChooser = string.Empty;
            string lcColSummary = string.Empty;
            if (MenuName == "brSystemSupp672")
            {

                lcFldName = " Firm/ Company Name | Financial Year | Restrict | Firm Number ";
                lcColWidth = "300|150|100|120";
                lcDataType = "C|C|C|C";
                lcColBinding = "cFirmname|CFyear|cRestrict|cFirmnumber";
                lcShowInColChooser = "Y|Y|Y|N";
                lcColSummary = "N|N|N|N";

            }
           else if (MenuName == "brSystemSupp835")
            {

                lcFldName = "Old Label Identifier|New Label Identifier|Data Type|Start From|End To|Start Date|End Date";
                lcColWidth = "150|150|100|100|100|100|100";
                lcDataType = "C|C|C|N|N|D|D";
                lcColBinding = "COLDIDENTIFIER|CLABELIDENTIFIER|CDATATYPE|NSTARTFROM|NENDTO|DSTARTFROM|DENDFROM";
                lcShowInColChooser = "Y|Y|Y|Y|Y|Y|Y";
                lcColSummary = "N|N|N|N|N|N|N";
            }
            // The same generator and grid are used for both screens; only the spec strings differ.
            mGridGenrater.Generate(lcFldName, lcColBinding, lcShowInColChooser, lcColWidth, lcDataType, lcColSummary, grdFirmLvlSecu, "", false, "", "");
            lcColSummary = null;
            lcShowInColChooser = null;
            lcColBinding = null;
            lcDataType = null;
            lcColWidth = null;
            lcFldName = null;
        }
        /// <summary>
        /// Configures the browse SearchBox with five columns; every array must keep the same length
        /// and order, and the field names must match the getFirmSecuritySC properties that FillFirm
        /// fills. The filter is cleared so earlier filtering doesn't hide rows.
        /// </summary>
        public void BrowGridFunction()
        {
            mGridGenrater.GridControl.FilterString = string.Empty;
            mGridGenrater.Width = 900;
            
            mGridGenrater.KeepPosition = false;
            mGridGenrater.SetTitle("Browse Firm Level Security");
            mGridGenrater.SetFieldHeader(new string[5] { "Operator", "Firm Number", "Firm/ Company Name", "Financial Year", "Restrict" });
            mGridGenrater.SetColumnWidth(new string[5]{"150",
                                                       "120",
                                                       "300",
                                                       "150",
                                                       "100"
                                                      });
            mGridGenrater.SetDataType(new string[] { "C", "C", "C", "C", "C" });
            mGridGenrater.SetFieldName(new string[] { "cOperator", "cFirmnumber", "cFirmname", "CFyear", "cRestrict" });
            mGridGenrater.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y" });
            mGridGenrater.SetColumnSummary(new string[] { "N", "N", "N", "N", "N" });
        }
        #endregion
        #region [ Toolbar Button Events ]
        /// <summary>
        /// On the firm screen, Refresh needs an operator name; its result comes back tagged
        /// "FillGrid", which sends it to the grid-fill path. A blank name commits the pending
        /// transaction and shows a message instead. On the label screen it loads all labels. The
        /// grid is cleared before the result arrives.
        /// </summary>
        private void BtnBasic_RefreshClick()
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            if (MenuName == "brSystemSupp672")
            {
                if (!string.IsNullOrWhiteSpace(leOperator.Text))
                {
                    mClient.getFirmrightsCompleted += new EventHandler<getFirmrightsCompletedEventArgs>(mClient_getFirmrightsCompleted);
                    // Refresh passes action 2 with the operator name; Browse passes action 3 with
                    // an empty name.
                    int lnAct = 2;
                    mClient.getFirmrightsAsync(lnAct, leOperator.Text, "Refresh", "FillGrid");
                    IsLoading = true;
                    grdFirmLvlSecu.ItemsSource = null;
                }
                else
                {
                    BtnBasic.CommitTransaction();
                    MessageHelper.Show("Operator does not exit in the Master", "Operator Problem", leOperator);
                }
            }
            else if (MenuName == "brSystemSupp835")
            {
                mClient.getMasterLabelidentifierCompleted += new EventHandler<getMasterLabelidentifierCompletedEventArgs>(mClient_getMasterLabelidentifierCompleted);
                mClient.getMasterLabelidentifierAsync(null);
                IsLoading = true;
                grdFirmLvlSecu.ItemsSource = null;
            }

        }
        /// <summary>
        /// Both screens only save while the grid has a source; a successful save, a new Refresh or
        /// a browse selection clears it, so saving then reports no data.
        /// </summary>
        private void BtnBasic_SaveClick()
        {
            if (MenuName == "brSystemSupp672")
            {
                if (grdFirmLvlSecu.ItemsSource != null)
                {
                    // Commits any cell still being edited so its value reaches the row before the
                    // list is sent.
                    tblFLSecurity.CommitEditing();
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    mClient.FirmLvlSecuritySaveCompleted += new EventHandler<FirmLvlSecuritySaveCompletedEventArgs>(ExcProc_FirmLvlSecuritySaveCompleted);
                    mClient.FirmLvlSecuritySaveAsync(_FirmGrd, leOperator.Text, null);
                    IsLoading = true;
                }
                else
                {
                    BtnBasic.CancelTransaction();
                    MessageHelper.Show("No Data found for save", "No Data", leOperator);
                }
            }
            else if (MenuName == "brSystemSupp835")
            {
                if (grdFirmLvlSecu.ItemsSource != null)
                {
                    // Three checks run in order and the first failure shows a message and returns,
                    // leaving the transaction open. Example: a Numeric row with start 10 and end 5
                    // fails; start 10 and end 10 passes. A Date row fails only when its start is
                    // later than its end, so the same day passes.
                    var lrlow = _MastLbl.Where(row => string.IsNullOrWhiteSpace(row.CLABELIDENTIFIER)).ToList();
                    if (lrlow.Count > 0)
                    {
                        MessageHelper.Show("Label Identifier Cannot be Left Empty", "Label Problem", grdFirmLvlSecu);
                        return;
                    }
                    var lrlow1 = _MastLbl.Where(row => row.CDATATYPE == "Numeric" && row.NENDTO < row.NSTARTFROM).ToList();
                    if (lrlow1.Count > 0)
                    {
                        MessageHelper.Show("End From cannot be less than Start To", "End Number Problem", grdFirmLvlSecu);
                        return;
                    }
                    var lrlow2 = _MastLbl.Where(row => row.CDATATYPE == "Date" && row.DSTARTFROM > row.DENDFROM).ToList();
                    if (lrlow2.Count > 0)
                    {
                        MessageHelper.Show("End Date cannot be less than Start Date", "End Date Problem", grdFirmLvlSecu);
                        return;
                    }
                    // The label list is compressed to bytes and uploaded; the service update is
                    // started from the upload completion handler, which keeps IsLoading set until
                    // the update finishes.
                    byte[] lbFleData = DeCompressor.ExecuteCompressInByte(_MastLbl);
                    oUpload = new Uploader("", lbFleData);
                    oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    oUpload.StartUpload();
                    IsLoading = true;
                }
                else
                {
                    BtnBasic.CancelTransaction();
                    MessageHelper.Show("No Data found for save", "No Data", leOperator);
                }
            }
        }

        /// <summary>
        /// Needs the operator list so FillFirm can join against it; requests every operator's
        /// rights (empty name, action 3), tagged "BrowGrid".
        /// </summary>
        private void BtnBasic_BrowseClick()
        {

            if (_OPLookupList != null && _OPLookupList.Count > 0)
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getFirmrightsCompleted += new EventHandler<getFirmrightsCompletedEventArgs>(mClient_getFirmrightsCompleted);
                int lnAct = 3;
                mClient.getFirmrightsAsync(lnAct, "", "Browse", "BrowGrid");
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("No Data Found", "No Data");
            }
        }
        #endregion
        /// <summary>
        /// Inner join on trimmed names, so "ADMIN " in the operator list matches "ADMIN" in the
        /// rights. Rights whose operator is not in the list are dropped, and an operator listed
        /// twice yields each of its rows twice. A null name throws in Trim, which the caller's
        /// catch logs.
        /// </summary>
        object FillFirm(object dSource, object Src)
        {
            List<Model.DBAUsers> dlist = (List<Model.DBAUsers>)dSource;
            List<Model.getFirmSecuritySC> slist = (List<Model.getFirmSecuritySC>)Src;
            return (from a in dlist join b in slist on a.AccountName.Trim() equals b.cOperator.Trim()
                        select new Model.getFirmSecuritySC()
                        {
                            cOperator = b.cOperator,
                            cFirmname = b.cFirmname,
                            cFirmnumber = b.cFirmnumber,
                            CFyear = b.CFyear,
                            cRestrict = b.cRestrict
                        }).ToList();
        }
        /// <summary>
        /// Compares the state's name as text. On success the service is asked to apply the uploaded
        /// file by its item name, and IsLoading is cleared later by the update handler.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                // Any other upload state sends no update and cancels the save.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    mClient = ServiceFactory.CreateSystemSupportClient();

                    mClient.updateMasterlabelCompleted += new EventHandler<updateMasterlabelCompletedEventArgs>(mClient_updateMasterlabelCompleted);

                    mClient.updateMasterlabelAsync(e.ItemInfo.Name, null);
                }
                else
                {
                    IsLoading = false;
                    BtnBasic.CancelTransaction();
                    MessageHelper.Show("Label Identifier Details could not be uploaded", "Upload Problem");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Failures here only log; IsLoading is cleared but the transaction is left as it
                // is.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Ends a label save: IsLoading is cleared first. When ErrorHandle accepts the result, the
        /// grid is cleared and the transaction committed; otherwise it is cancelled and focus is
        /// queued for the operator lookup.
        /// </summary>
        private void mClient_updateMasterlabelCompleted(object sender, updateMasterlabelCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("Label Identifier Details Edited by you saved to Sql Server", "Label Details Edition", ccboMasterselection);
                    grdFirmLvlSecu.ItemsSource = null;                   
                    BtnBasic.CommitTransaction();                    
                }
                else
                {
                    BtnBasic.CancelTransaction();                    
                    // BeginInvoke queues the focus so it runs after the current UI work finishes.
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        leOperator.Focus();
                    });
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                leOperator.IsEnabled = true;
                leOperator.SelectedIndex = 0;
                this.Dispatcher.BeginInvoke(() =>
                {
                    leOperator.Focus();
                });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Detaching with a new delegate works because delegates compare equal by target and
        /// method; this stops the handler running again if the same client raises the event later.
        /// </summary>
        private void mClient_getMasterLabelidentifierCompleted(object sender, getMasterLabelidentifierCompletedEventArgs e)
        {
            try
            {
                mClient.getMasterLabelidentifierCompleted -= new EventHandler<getMasterLabelidentifierCompletedEventArgs>(mClient_getMasterLabelidentifierCompleted);
                IsLoading = false;
                List<ListContainer> lcListCont = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // If the result can't be unpacked, the handler ends silently with no message.
                    // The rows come from the first container.
                    if (DeCompressor.Execute(e.Result, out lcListCont, true, "", ""))
                    {
                        _MastLbl = DeCompressor.Execute<List<ModMasterLabelSC>>(lcListCont[0].ListItem);
                        if (_MastLbl != null && _MastLbl.Count > 0)
                        {
                            lolist.Clear();
                            lolist.Add(new tblld { Str1 = "Character" });
                            lolist.Add(new tblld { Str1 = "Numeric" });
                            lolist.Add(new tblld { Str1 = "Date" });
                            lolist.Add(new tblld { Str1 = "Unknown" });

                            // Column 1 (new identifier) gets a text editor capped at 25 characters
                            // and column 2 a data-type drop-down. Columns 3 to 6 start read-only;
                            // CurrentItemChanged and CellValueChanged open them according to the
                            // focused row's data type.
                            TextEditSettings loted = new TextEditSettings();
                           
                            loted.MaxLength = 25;
                            (grdFirmLvlSecu.Columns[1]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;                            
                            (grdFirmLvlSecu.Columns[1]).EditSettings = loted;
                            cbDel = new ComboBoxEditSettings();
                            cbDel.ItemsSource = lolist;
                            cbDel.DisplayMember = "Str1";
                            cbDel.ValueMember = "Str1";
                            cbDel.AutoComplete = true;
                            cbDel.ImmediatePopup = true;
                            (grdFirmLvlSecu.Columns[2]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;                            
                            (grdFirmLvlSecu.Columns[2]).EditSettings = cbDel;
                            // Regex mask of zero to nine digits, so at most 999999999.
                            txtnstrfrom.Mask = @"\d{0,9}";
                            txtnstrfrom.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                            (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;                            
                            (grdFirmLvlSecu.Columns[3]).EditSettings = txtnstrfrom;
                            (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;                            
                            (grdFirmLvlSecu.Columns[4]).EditSettings = txtnstrfrom;
                            // The later MaskType assignment is the one in effect, so dates use the
                            // advancing-caret date mask with the dd/MM/yyyy pattern, also used for
                            // display.
                            dtsatrt.Mask = "dd/MM/yyyy";
                            dtsatrt.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                            dtsatrt.DisplayFormat = "dd/MM/yyyy";
                            dtsatrt.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
                            dtsatrt.MaskUseAsDisplayFormat = true;
                            (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;                            
                            (grdFirmLvlSecu.Columns[5]).EditSettings = dtsatrt;
                            (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;                            
                            (grdFirmLvlSecu.Columns[6]).EditSettings = dtsatrt;
                            // Bound to a new list built from _MastLbl, so adding or removing grid
                            // rows does not change _MastLbl itself.
                            grdFirmLvlSecu.ItemsSource = _MastLbl.ToList();

                        }
                        else
                        {
                            grdFirmLvlSecu.ItemsSource = null;
                            MessageHelper.Show("No Data Found", "No Data");
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fills the operator lookup and selects its first entry. Focus is queued through the
        /// dispatcher so it runs after the binding is applied.
        /// </summary>
        private void mClient_getFirmLvlSecDetailsCompleted(object sender, getFirmLvlSecDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.getFirmLvlSecDetailsCompleted -= new EventHandler<getFirmLvlSecDetailsCompletedEventArgs>(mClient_getFirmLvlSecDetailsCompleted);
                IsLoading = false;
                List<ListContainer> lcListCont = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out lcListCont, true, "", ""))
                    {
                        // The first container holds the operator rows; an empty list shows "No
                        // Data Found" and leaves the lookup unbound, which also blocks Browse.
                        _OPLookupList = DeCompressor.Execute<List<Model.DBAUsers>>(lcListCont[0].ListItem);
                        if (_OPLookupList != null && _OPLookupList.Count > 0)
                        {
                            leOperator.ItemsSource = _OPLookupList;
                            leOperator.Text = (from x in _OPLookupList select x.AccountName).FirstOrDefault();
                            leOperator.SelectedIndex = 0;
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                leOperator.Focus();
                            });
                        }
                        else
                        {
                            MessageHelper.Show("No Data Found", "No Data");
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Routes the rights result by the tag passed as user state: "FillGrid" fills the main grid
        /// and "BrowGrid" opens a browse tab. An empty result clears the main grid in both cases.
        /// </summary>
        private void mClient_getFirmrightsCompleted(object sender, getFirmrightsCompletedEventArgs e)
        {
            try
            {
                mClient.getFirmrightsCompleted -= new EventHandler<getFirmrightsCompletedEventArgs>(mClient_getFirmrightsCompleted);
                IsLoading = false;
                List<ListContainer> lcListCont = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out lcListCont, true, "", ""))
                    {
                        // Only a refresh replaces _FirmGrd, so Browse leaves the edited
                        // operator's rows in place.
                        var lrRights = DeCompressor.Execute<List<Model.getFirmSecuritySC>>(lcListCont[0].ListItem);
                        if (lrRights != null && lrRights.Count > 0)
                        {
                            if (Convert.ToString(e.UserState) == "FillGrid")
                            {
                                {
                                    // Restrict column (index 2) offers only Y and N.
                                    lolist.Clear();
                                    lolist.Add(new tblld { Str1 = "Y" });
                                    lolist.Add(new tblld { Str1 = "N" });
                                    cbDel = new ComboBoxEditSettings();
                                    cbDel.ItemsSource = lolist;
                                    cbDel.DisplayMember = "Str1";
                                    cbDel.ValueMember = "Str1";
                                    cbDel.AutoComplete = true;
                                    cbDel.ImmediatePopup = true;

                                    (grdFirmLvlSecu.Columns[2]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                                    (grdFirmLvlSecu.Columns[2]).EditSettings = cbDel;
                                    _FirmGrd = lrRights;
                                    grdFirmLvlSecu.ItemsSource = _FirmGrd.ToList();
                                    // Disabling the lookup keeps the shown rows tied to the
                                    // operator they were loaded for; a save or a browse selection
                                    // enables it again.
                                    leOperator.IsEnabled = false;
                                }
                            }
                            else if (Convert.ToString(e.UserState) == "BrowGrid")
                            {
                                // A new SearchBox per browse, so each browse tab gets its own grid
                                // and handler; the tab title uses the base TitleHint.
                                mGridGenrater = new SearchBox();
                                BrowGridFunction();
                                mGridGenrater.GridDoubleClickHandler += new SearchBox.GridRowSelected(mGridGenrater_GridDoubleClickHandler);
                                base.AddTabItem(mGridGenrater.GridControl, string.Format("{0}-Browse Window", TitleHint));
                                mGridGenrater.Open(true);
                                var lst = FillFirm(_OPLookupList, lrRights);
                                mGridGenrater.GridControl.ItemsSource = lst;
                                mGridGenrater.GridControl.ShowLoadingPanel = false;
                            }
                        }
                        else
                        {
                            grdFirmLvlSecu.ItemsSource = null;
                            MessageHelper.Show("No Data Found", "No Data");
                            return;
                        }

                    }

                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Whatever the outcome, the lookup is enabled again and reset to its first operator. On
        /// success the grid is cleared, so the next save needs a new Refresh.
        /// </summary>
        private void ExcProc_FirmLvlSecuritySaveCompleted(object sender, FirmLvlSecuritySaveCompletedEventArgs e)
        {
            try
            {

                IsLoading = false;
                leOperator.IsEnabled = true;
                leOperator.SelectedIndex = 0;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("Operator's Firm Rights details Edited by you saved to Sql Server", "Operator Firm Rights Edition", leOperator);
                    grdFirmLvlSecu.ItemsSource = null;                   
                    BtnBasic.CommitTransaction();                    
                }
                else
                {
                    BtnBasic.CancelTransaction();                   
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        leOperator.Focus();
                    });
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                leOperator.IsEnabled = true;
                leOperator.SelectedIndex = 0;
                this.Dispatcher.BeginInvoke(() =>
                {
                    leOperator.Focus();
                });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Selecting a browse row fills the operator name, clears the shown rows and returns to
        /// the first tab; its rights load on the next Refresh.
        /// </summary>
        private void mGridGenrater_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // The tab switch comes before the null check, so a double click with nothing selected
            // still returns to the first tab.
            TabControl.SelectedIndex = 0;
            Model.getFirmSecuritySC lsupr = mGridGenrater.GridControl.SelectedItem as Model.getFirmSecuritySC;
            if (lsupr == null) return;            
            grdFirmLvlSecu.ItemsSource = null;
            leOperator.IsEnabled = true;
            leOperator.Text = lsupr.cOperator;           
        }

        /// <summary>
        /// After any cell edit on the label screen, re-applies column editability from the edited
        /// row's data type. Character, Date and Unknown zero the numeric range; Numeric keeps it.
        /// Dates are never reset here. Example: changing a row from Numeric (5 to 20) to Date sets
        /// both numbers to 0 and opens columns 5 and 6. Any other type value leaves editability
        /// unchanged. AllowEditing applies per column, so it reflects the last row handled.
        /// </summary>
        private void tblFLSecurity_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column == null) return;
            if (MenuName == "brSystemSupp835")
            {
                var row = (e.Row as ModMasterLabelSC);
                switch (row.CDATATYPE)
                {
                    case "Character":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        row.NSTARTFROM = 0;
                        row.NENDTO = 0;
                        break;
                    case "Numeric":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        break;
                    case "Date":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        row.NSTARTFROM = 0;
                        row.NENDTO = 0;
                        break;
                    case "Unknown":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        row.NSTARTFROM = 0;
                        row.NENDTO = 0;
                        break;
                }

            }
        }

        private void tblFLSecurity_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column != null)
            {
                if (MenuName == "brSystemSupp835")
                {
                    var row = (e.Row as ModMasterLabelSC);
                    if (row == null) return;
                    var v = e.Value;
                }
            }
        }

        /// <summary>
        /// Applies the same data-type rules when focus moves to another row, so columns 3 to 6
        /// match the focused row. Moving onto a non-numeric row also zeros its numeric range. A
        /// null new item exits early.
        /// </summary>
        private void grdFirmLvlSecu_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            if (MenuName == "brSystemSupp835")
            {
                var row = (e.NewItem as ModMasterLabelSC);
                if (row == null) return;
                switch (row.CDATATYPE)
                {
                    case "Character":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        row.NSTARTFROM = 0;
                        row.NENDTO = 0;
                        break;
                    case "Numeric":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        break;
                    case "Date":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        row.NSTARTFROM = 0;
                        row.NENDTO = 0;
                        break;
                    case "Unknown":
                        (grdFirmLvlSecu.Columns[3]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[4]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[5]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        (grdFirmLvlSecu.Columns[6]).AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        row.NSTARTFROM = 0;
                        row.NENDTO = 0;
                        break;
                }

            }
        }

        #region [ Tool menu and ToolBar ]
        /// <summary>
        /// Returns the caption and renames the first tab; an unhandled menu code returns an empty
        /// caption and leaves the header unchanged.
        /// </summary>
        public string GetTitle()
        {
            string lcformCaption = string.Empty;
            if (MenuName == "brSystemSupp672")
            {
                lcformCaption = "Operator Firm Level Security System";
                ((DXTabItem)TabControl.Items[0]).Header = "Firm Level Security System";
            }
            else if (MenuName == "brSystemSupp835")
            {
                lcformCaption = "Master Label Identifier";
                ((DXTabItem)TabControl.Items[0]).Header = "Master Label Identifier";
            }

            return lcformCaption;
        }
        #endregion
        #region IBaseControl Members
        /// <summary>
        /// The operator lookup gets initial focus on both screens, even though the label screen
        /// hides its layout.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return leOperator; }
        }

        #endregion
        /// <summary>
        /// Unsubscribes the client's completion handlers, aborts the client, detaches the grid and
        /// browse handlers, then drops references to the lists, editors and layout parts. After
        /// this the control cannot be used again, because the methods above read these fields
        /// without null checks.
        /// </summary>
        public void Dispose()
        {
            {
                if (mClient != null)
                {
                    mClient.getFirmLvlSecDetailsCompleted -= new EventHandler<getFirmLvlSecDetailsCompletedEventArgs>(mClient_getFirmLvlSecDetailsCompleted);
                    mClient.getFirmrightsCompleted -= new EventHandler<getFirmrightsCompletedEventArgs>(mClient_getFirmrightsCompleted);
                    mClient.getMasterLabelidentifierCompleted -= new EventHandler<getMasterLabelidentifierCompletedEventArgs>(mClient_getMasterLabelidentifierCompleted);
                    mClient.updateMasterlabelCompleted -= new EventHandler<updateMasterlabelCompletedEventArgs>(mClient_updateMasterlabelCompleted);
                    mClient.Abort();
                    mClient = null;
                }
                tblFLSecurity.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(tblFLSecurity_CellValueChanged);
                tblFLSecurity.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(tblFLSecurity_CellValueChanging);
                mGridGenrater.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mGridGenrater_GridDoubleClickHandler);
                grdFirmLvlSecu.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(grdFirmLvlSecu_CurrentItemChanged);
                mGridGenrater = null;
                _FirmGrd = null;
                _OPLookupList = null;
                _MastLbl = null;
                lolist = null;
                cbDel = null;
                grdFirmLvlSecu = null;
                tblFLSecurity = null;
                BtnBasic = null;
                txtnstrfrom = null;
                dtsatrt = null;
                CurrCRUDState = null;
                MenuName = null;
                oUpload = null;
                ccboMasterselection = null;
                leOperator = null;
                LayoutRoot = null;
                LayMastSel = null;
                LayOperator = null;
                layoutGroup1 = null;
                layoutItem2 = null;
            }
        }
    }
}
