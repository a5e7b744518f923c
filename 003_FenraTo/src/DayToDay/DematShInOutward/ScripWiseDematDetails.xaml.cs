/*
 * Lets a user load and edit scrip-wise demat share details, pick a client and DP account per
 * allocation grid row, and clear the screen for a new entry. The constructor creates the parameter
 * object that is the layout's data context, wires the grid and toolbar events, and fills the fixed
 * combo lists. Refresh checks the scrip, ISIN or client input and sends that parameter object to
 * the day-to-day service. When the grid's current row changes, the old row's transfer flag and
 * date are checked, and the new row's client is looked up through the master service. The reply
 * fills the row's client code or sets the DP editors of the focused column. ClearData resets the
 * grids, lists and parameter object but keeps the dates and mode settings.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using System.Linq;
using System.Collections.ObjectModel;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using System.Windows.Threading;
using System.Data;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using System.Windows.Data;
using DevExpress.Xpf.Editors.Settings;
using AppControls;

namespace FenraTo.DayToDay.DematShInOutward
{
    public partial class ScripWiseDematDetails : BaseControl, IBaseControl
    {

        AddonServiceClient _Addonproxy = null;
        MainReportsServiceClient loMainWebSrv = null;
        MasterServiceClient _ClientProxy = null;
        /// <summary>
        /// Created anew on each Refresh, so each request gets its own proxy and its own completion
        /// handler.
        /// </summary>
        DayToDayServiceClient _proxy = null;
        DayToDayServiceClient _proxynotshow = null;
        MasterServiceClient mClient = null;
        List<Model.ListContainer> mContainer = new List<Model.ListContainer>();
        List<Model.getSettlementMaster> lstStlemntMstr = new List<Model.getSettlementMaster>();

        List<Model.NotionalProfitLossDerEntity> _listDelSharesDtls = new List<Model.NotionalProfitLossDerEntity>();
        List<Model.NotionalProfitLossDerEntity> _hiddenlistDelSharesDtls = new List<Model.NotionalProfitLossDerEntity>();
        /// <summary>
        /// Allocation rows; ClearData swaps in a new, empty collection instead of clearing this
        /// one.
        /// </summary>
        ObservableCollection<Model.modScripWiseDematDetails> listallocategrid = new ObservableCollection<Model.modScripWiseDematDetails>();

        List<Model.CLDetMasterSC> _AutoAlloccl = new List<Model.CLDetMasterSC>();
        Uploader objUploader;

        LDSearchWindow gcSearch = new LDSearchWindow();
        SearchBox mBrowseBox = new SearchBox();
        LDSearchWindow mSearchBox = new LDSearchWindow();
        List<Model.CLDetMasterSC> listclients = new List<Model.CLDetMasterSC>();
        List<Model.CLDetMasterSC> listgridclients = new List<Model.CLDetMasterSC>();
        List<Model.ListContainer> mListContainer = new List<Model.ListContainer>();
        List<Model.GetCashCompanySearch> ListSearchComp = new List<Model.GetCashCompanySearch>();
        List<Model.ISINDetailScripwise> listisin = new List<Model.ISINDetailScripwise>();
        LookUpEdit mLookUpEdit = null;
        bool lbClientcodechanged = false;
        SearchBox grdColumnGenerate = new SearchBox();
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// This field, checkingdirectcl and CheckingClCd are all set back to empty by ClearData.
        /// </summary>
        string CheckingScripCd = string.Empty;
        string CheckingClCd = string.Empty;
        List<Model.NotionalProfitLossDerEntity> clcomplistDelSharesDtls = new List<Model.NotionalProfitLossDerEntity>();
        List<Model.NotionalProfitLossDerEntity> gridcomplistDelSharesDtls = new List<Model.NotionalProfitLossDerEntity>();
        string checkingdirectcl = string.Empty;
        string changecombo = string.Empty;
        /// <summary>
        /// Cached client list that the client-name column searches when the service returns no
        /// single match for the code.
        /// </summary>
        List<Model.CLDetMasterSC> _clSearchData = new List<Model.CLDetMasterSC>();

        // The client rows of a client search reply (an empty list when it holds none).
        List<Model.CLDetMasterSC> ClientRows(Model.clsZipFile vResult)
        {
            List<Model.ListContainer> lcContainer;
            // A null reply skips unpacking, and a failed unpack or an empty container list gives
            // an empty list; only the first container is read, and any later ones are ignored.
            if (vResult == null || !DeCompressor.Execute(vResult, out lcContainer) || lcContainer.Count == 0)
                return new List<Model.CLDetMasterSC>();
            return DeCompressor.Execute<List<Model.CLDetMasterSC>>(lcContainer[0].ListItem);
        }

        // DP editors of the grid's DP group and DP id columns, listing the row client's DP accounts.
        BaseEditSettings updategrdDpName(List<Model.CLDetMasterSC> list, Model.modScripWiseDematDetails row)
        {
            // The combo both shows and stores DPCode, so the cell ends up holding the chosen
            // account's DP code.
            return new ComboBoxEditSettings { ItemsSource = list, DisplayMember = "DPCode", ValueMember = "DPCode" };
        }

        BaseEditSettings updateNSLDpName(List<Model.CLDetMasterSC> list, Model.modScripWiseDematDetails row)
        {
            return new ComboBoxEditSettings { ItemsSource = list, DisplayMember = "DPCode", ValueMember = "DPCode" };
        }

        BaseEditSettings updategrdDpId(List<Model.CLDetMasterSC> list, Model.modScripWiseDematDetails row)
        {
            // The combo both shows and stores DPID, so the cell holds the DP id of the chosen
            // account.
            return new ComboBoxEditSettings { ItemsSource = list, DisplayMember = "DPID", ValueMember = "DPID" };
        }

        BaseEditSettings updateNsldgrdDpid(List<Model.CLDetMasterSC> list, Model.modScripWiseDematDetails row)
        {
            return new ComboBoxEditSettings { ItemsSource = list, DisplayMember = "DPID", ValueMember = "DPID" };
        }

        public ScripWiseDematDetails()
        {
            InitializeComponent();
            // The param property writes straight into LayoutRoot.DataContext, so the bound editors
            // start with both dates set to the current date and time.
            this.param = new Model.ScripWiseDematDetailsparam()
            {
                Trasdt = DateTime.Now,
                Sharedt = DateTime.Now
            };
            // Key presses can add rows, column moves are watched, and row changes start the client
            // lookup.
            viewAllocateDetails.PreviewKeyPressed += new EventHandler<AppControls.PreviewKeyPressedArgs>(viewAllocateDetails_PreviewKeyPressed);
            viewAllocateDetails.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
            gridAllocateDetails.CurrentItemChanged += gridAllocateDetails_CurrentItemChanged;
            viewAllocateDetails.ShowingEditor += new ShowingEditorEventHandler(viewAllocateDetails_ShowingEditor);
            txtReceivedfrm.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtReceivedfrm_Validate);

            _CurrActionControl = btnbasic;
            // Called with false here and again in ClearData, so a new screen and a cleared screen
            // start in the same control state.
            EnableDisableCntrls(false);
            // Connects the toolbar's Refresh, Info, Save and Clear actions to this control's
            // methods.
            CrudNavigation();
            ShortCutBind();
            FillComboflag();
            FillCombo();
            FillAccnt();
            FillprefDepo();
            this.Loaded += new RoutedEventHandler(ScripWiseDematDetails_Loaded);
            // InfoFunc is wired in CrudNavigation, but the Info button starts switched off here.
            btnbasic.EnableButton(ButtonType.Info, false);
        }

        void ScripWiseDematDetails_Loaded(object sender, RoutedEventArgs e)
        {
        }
        /// <summary>
        /// Grid Client Code Change
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void gridAllocateDetails_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            // Detached while it runs, so that the focus moves and RefreshData calls below do not
            // fire it again; it is attached again at the end of the method.
            gridAllocateDetails.CurrentItemChanged -= gridAllocateDetails_CurrentItemChanged;
            // The column is captured now because the lookup reply comes later, when the user may
            // already be in another column.
            string field = gridAllocateDetails.CurrentColumn.FieldName;
            {

                Model.modScripWiseDematDetails NewValue = e.NewItem as Model.modScripWiseDematDetails;
                Model.modScripWiseDematDetails OldValue = e.OldItem as Model.modScripWiseDematDetails;
                // The row being left is checked by its stored row handle. With flag "1", which the
                // flag combo shows as Y, and no transfer date, focus goes back to that row and a
                // message points at the date column.
                if (e.OldItem != null)
                {
                    string oldcl = (string)(gridAllocateDetails.GetCellValue(OldValue.NRowhandle, "CCLIENTCODE"));
                    string flag = (string)(gridAllocateDetails.GetCellValue(OldValue.NRowhandle, "CFLAG"));
                    DateTime? date = (DateTime?)(gridAllocateDetails.GetCellValue(OldValue.NRowhandle, "DEXECDATE"));
                    if (flag == "1" && date == null)
                    {
                        viewAllocateDetails.FocusedRowHandle = OldValue.NRowhandle;
                        MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", gridAllocateDetails, gridAllocateDetails.Columns["DEXECDATE"]);
                    }
                }
                // A lookup needs a new row that has both a client code and a client name. Moving
                // onto the first row, which has no previous row, starts no lookup.
                if (e.NewItem != null && !string.IsNullOrWhiteSpace(NewValue.CCLIENTCODE) && !string.IsNullOrWhiteSpace(NewValue.CCLIENTNAME))
                {
                    if (e.OldItem != null)
                    {
                        // A fresh master proxy for each lookup; the callback drops the reference
                        // once the reply is handled.
                        _ClientProxy = ServiceFactory.CreateMasterClient();
                        _ClientProxy.getClientSearchbyClientCodeCompleted += delegate(object sender2, getClientSearchbyClientCodeCompletedEventArgs e2)
                        {
                            this.IsLoading = false;
                            if (!e2.Cancelled)
                            {
                                    // Client rows from the reply, or an empty list when the reply
                                    // holds none.
                                    List<Model.CLDetMasterSC> lcRows = ClientRows(e2.Result);
                                    string table = field;

                                    switch (table)
                                    {
                                        case "CCLIENTNAME":
                                            {
                                                // Exactly one authorised row (CFLAG "Y") fills in
                                                // the row's code and name; one unauthorised row only
                                                // shows a message.
                                                if (lcRows.Count == 1)
                                                {
                                                    if (lcRows[0].CFLAG == "Y")
                                                    {
                                                        NewValue.CCLIENTCODE = lcRows[0].OLDCD;
                                                        NewValue.CCLIENTNAME = lcRows[0].CLTNAME;
                                                        gridAllocateDetails.RefreshData();
                                                    }
                                                    else { MessageHelper.Show("Client code is unauthorised"); break; }

                                                    break;
                                                }
                                                // With zero or several rows returned, the cached
                                                // list is searched by client name, the current
                                                // exchange and CFLAG "Y". ToList builds a new list,
                                                // so the cache itself is left unchanged.
                                                listgridclients = _clSearchData;
                                                listgridclients = listgridclients.Where(
                                                    w => w.CLTNAME == NewValue.CCLIENTNAME && w.EXCMTCD == param.ExchType && w.CFLAG == "Y").ToList();
                                                if (listgridclients.Count == 0)
                                                {
                                                    MessageHelper.Show("Client Details not found");
                                                    gridAllocateDetails.RefreshData();
                                                    break;
                                                }
                                                // With several matches, the first one's code is
                                                // taken; for example, two cached clients with the
                                                // same name on this exchange give the code of the
                                                // first.
                                                NewValue.CCLIENTCODE = listgridclients[0].OLDCD;
                                                gridAllocateDetails.RefreshData();
                                                break;
                                            }
                                        case "CDPGROUPNAME":
                                            {
                                                string chkdpcdoldcd = NewValue.GroupDpCode;
                                                string chkdpidoldcd = NewValue.GroupDpId;
                                                string chkdpcdlldcddnld = NewValue.GroupDpCode;
                                                string chkdpidoldcdnld = NewValue.GroupDpId;
                                                // Only the DP accounts of the row's own client code
                                                // are offered in the editor.
                                                var list = lcRows.Where(D => D.Clientcode == NewValue.CCLIENTCODE).ToList();
                                                if (list.Count() == 0)
                                                {

                                                    (viewAllocateDetails as EvraNex).PostEditor();
                                                    MessageHelper.Show("Client Code Is Not Allowed For Any DPs") ;

                                            

                                                    return;
                                                    }
                                                // Check-delivery mode and the other modes build the
                                                // DP group editor from different helpers.
                                                if (param.ChkDlvry) gridAllocateDetails.Columns["CDPGROUPNAME"].EditSettings = updategrdDpName(list, NewValue);
                                                else gridAllocateDetails.Columns["CDPGROUPNAME"].EditSettings = updateNSLDpName(list, NewValue);
                                                break;
                                            }
                                        // Same steps as the DP group column, but builds the DP id
                                        // editor.
                                        case "CDPID":
                                            {
                                                string chkdpcdoldcd = NewValue.GroupDpCode;
                                                string chkdpidoldcd = NewValue.GroupDpId;
                                                string chkdpcdlldcddnld = NewValue.GroupDpCode;
                                                string chkdpidoldcdnld = NewValue.GroupDpId;
                                                var list = lcRows.Where(D => D.Clientcode == NewValue.CCLIENTCODE).ToList();
                                                if (list.Count() == 0)
                                                {

                                                    (viewAllocateDetails as EvraNex).PostEditor();
                                                    MessageHelper.Show("Client Code Is Not Allowed For Any DPs");
                                                   
                                                    
                                                   
                                                    return;
                                                }
                                                // Check-delivery mode and the other modes build the
                                                // DP id editor from different helpers.
                                                if (param.ChkDlvry) gridAllocateDetails.Columns["CDPID"].EditSettings = updategrdDpId(list, NewValue);
                                                else gridAllocateDetails.Columns["CDPID"].EditSettings = updateNsldgrdDpid(list, NewValue);
                                                break;
                                            }

                                        // Other columns need nothing from the reply, so only the
                                        // event handlers below are attached again.
                                        default:
                                            break;
                                    }
                            }
                            else
                            {
                                // Reached when the call reports that it was cancelled.
                                MessageHelper.Show(e2.Error.Message.ToString());
                            }
                            _ClientProxy = null;
                            // The outer method has already re-attached the handler, and += on an
                            // event does not skip duplicates, so it is detached first and the grid
                            // keeps a single subscription.
                            gridAllocateDetails.CurrentItemChanged -= gridAllocateDetails_CurrentItemChanged;
                            gridAllocateDetails.CurrentItemChanged += gridAllocateDetails_CurrentItemChanged;
                            // Column validation, held off while the lookup ran, is attached again
                            // once, as the outer method detached it after starting the call.
                            viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
                            viewAllocateDetails.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);

                            
                            
                        };
                        // Set before the call starts; the callback clears it when the reply
                        // arrives.
                        this.IsLoading = true;
                        // Looks up the new row's client code; the reply is handled by the delegate
                        // above.
                        _ClientProxy.getClientSearchbyClientCodeAsync(NewValue.CCLIENTCODE, "", null);
                        // FocusedColumnChanged stays detached while the lookup runs; the callback
                        // attaches it again.
                        viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
                    }

                }
                // Attached again on every path through this method, whether or not a lookup was
                // started.
                gridAllocateDetails.CurrentItemChanged += gridAllocateDetails_CurrentItemChanged;
            }
        }



        /// <summary>
        /// Grid key press, adds a new row
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void viewAllocateDetails_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            // The sender is expected to be the grid's EvraNex view, which gives access to its
            // grid.
            EvraNex gridView = sender as EvraNex;
            GridControl grid = gridView.Grid;
            // No row is added while the view reports a validation error, so a bad cell must be
            // fixed first.
            if (ShouldCreateNewRow(grid, gridView, e.KeyEventArgs) && gridView.ValidationError == null)
            {
                CreateRow();
                // After Enter, focus moves to the last row and its first column, so typing goes on
                // from there.
                if (e.KeyEventArgs.Key == Key.Return)
                {
                    gridView.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
            }
        }


        /// <summary>
        /// There is no backing field; the layout's DataContext is the only store. The getter
        /// returns null if the DataContext holds an object of another type.
        /// </summary>
        private Model.ScripWiseDematDetailsparam param
        {
            get
            {
                return (this.LayoutRoot.DataContext as Model.ScripWiseDematDetailsparam);
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }

        private void FillComboflag()
        {
            Model.ComboBoxSource loSrc = new Model.ComboBoxSource();
            // Y is stored as "1" and N as "2"; the transfer-date check compares the flag with "1".
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "Y", CValueMember = "1" });
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "N", CValueMember = "2" });

            gcflag.DisplayMember = "DisplayMember";
            gcflag.ValueMember = "CValueMember";
            gcflag.ItemsSource = loSrc;

        }
        private void FillCombo()
        {
            Model.ComboBoxSource loSrc = new Model.ComboBoxSource();
            // The stored values are "1" for Check Delivery and "2" for Show Bifurcation.
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "Check Delivery", CValueMember = "1" });
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "Show Bifurcation", CValueMember = "2" });
            


            cmbSelctn.DisplayMember = "DisplayMember";
            cmbSelctn.ValueMember = "CValueMember";
            cmbSelctn.ItemsSource = loSrc;

        }
        private void FillAccnt()
        {
            Model.ComboBoxSource loSrc = new Model.ComboBoxSource();
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "Scrip", CValueMember = "1" });
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "Client", CValueMember = "2" });



            cmbaccntselctn.DisplayMember = "DisplayMember";
            cmbaccntselctn.ValueMember = "CValueMember";
            cmbaccntselctn.ItemsSource = loSrc;
            // Scrip mode is the default; Refresh treats index 0 as scrip mode and any other index
            // as client mode.
            cmbaccntselctn.SelectedIndex = 0;

        }
        private void FillprefDepo()
        {
            Model.ComboBoxSource loSrc = new Model.ComboBoxSource();
            // One source list instance serves both the depository combo and the preference combo.
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "NSDL", CValueMember = "1" });
            loSrc.Add(new Model.ComboBoxData { DisplayMember = "CDSL", CValueMember = "2" });

            cmbDepo.DisplayMember = "DisplayMember";
            cmbDepo.ValueMember = "CValueMember";
            cmbDepo.ItemsSource = loSrc;

            cmbprfrnce.DisplayMember = "DisplayMember";
            cmbprfrnce.ValueMember = "CValueMember";
            cmbprfrnce.ItemsSource = loSrc;



        }
        /// <summary>
        /// Shortcut Key Binding
        /// </summary>
        private void ShortCutBind()
        {
            // Each row gives the action name, its key, and a description; only the Save row
            // carries a fourth value.
            List<tbllds> laShortcutKeylst = new List<tbllds>();
            laShortcutKeylst.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            laShortcutKeylst.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATINSERT" });
            laShortcutKeylst.Add(new tbllds { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            laShortcutKeylst.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            laShortcutKeylst.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            laShortcutKeylst.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(laShortcutKeylst, false);
        }

        /// <summary>
        /// ICRUDWindow Refresh,Save,Clear,Info Button implementation
        /// </summary>
        private void CrudNavigation()
        {
            // Each action returns true after it runs, whatever the outcome of the action.
            btnbasic.RefreshFunc = () => { Refresh(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.SaveFunc = () => { Save(); return true; };
            btnbasic.ClearDataFunc = () => { ClearData(); return true; };
            
        }
        /// <summary>
        /// Clear Button Implementation
        /// </summary>
        private void ClearData()
        {
            var result = AppControls.MessageHelper.Show("Do you want to Clear all data?", "Clear", MsgBoxBtnType.YesNo);
            // Nothing is reset unless the user answers Yes.
            if (result == ErrorWindow.Result.Yes)
            {
                CheckingScripCd = checkingdirectcl = CheckingClCd = string.Empty;
                EnableDisableCntrls(false);
                leExchBookType.EditValue = null;
                leExchBookType.ItemsSource = null;
                dttrasdate.IsEnabled = true;

                // This list is emptied in place, while the auto-allocation list and the allocation
                // collection are replaced with new instances.
                _listDelSharesDtls.Clear();
                gridScripDetails.ItemsSource = null;
                gridAllocateDetails.ItemsSource = null;
                _AutoAlloccl = new List<Model.CLDetMasterSC>();
                listallocategrid = null;
                listallocategrid = new ObservableCollection<Model.modScripWiseDematDetails>();
                chkaloctqty.IsChecked = chkautoalctn.IsChecked = false;
                // The initializer reads the old param before the new one is assigned, so the
                // dates, selection mode, delivery check and file format carry over, and every
                // other field goes back to its default.
                this.param = new Model.ScripWiseDematDetailsparam()
                {
                    Trasdt = param.Trasdt,
                    Sharedt = param.Sharedt,
                    ChkcmbSelctn = param.ChkcmbSelctn,
                    ChkDlvry = param.ChkDlvry,
                    FileFormatType = param.FileFormatType
                };
                // Focus returns to the transaction date, which was enabled again above.
                dttrasdate.Focus();
            }
        }

        /// <summary>
        /// Refresh function fro Getting all report details
        /// </summary>

        int tnangleselction =0;

        private void Refresh()
        {
            // Reset on every call, so a 23 from an earlier client-mode refresh is not sent with a
            // scrip-mode request.
            tnangleselction = 0;
            // The same text box holds the scrip code in scrip mode and the client code in client
            // mode, so it must be filled in either mode.
            if (!string.IsNullOrEmpty(txtScripCd.Text))
            {
                if (cmbaccntselctn.SelectedIndex == 0)
                {
                    // The scrip's ISIN fills ISINCode only when ISINCode is blank, so an ISIN the
                    // user typed is kept.
                    if (!string.IsNullOrWhiteSpace(param.ScripISINCode) && string.IsNullOrWhiteSpace(param.ISINCode))
                        param.ISINCode = param.ScripISINCode;
                    if (string.IsNullOrEmpty(param.ISINCode))
                    {
                        // Focus goes to the ISIN box so the missing value can be typed at once.
                        MessageHelper.Show("Enter ISIN Code", "No ISIN Code", txtISINCd);
                        return;
                    }
                    // The mode string tells the service which kind of data to return: "Scripdata"
                    // here, "Clientdata" in client mode.
                    param.Dematfiler = "Scripdata";
                }

                else
                {
                    param.Dematfiler = "Clientdata";
                    // Both values are trimmed before they are compared; for example, an exchange
                    // type of " X " and a code of "X" send 23 instead of 0.
                    if(param.ExchType.Trim() == param.Code.Trim())
                        tnangleselction = 23;
                }

                

                // The loading state is set before the request goes out.
                this.IsLoading = true;
                _proxy = ServiceFactory.CreateDayToDayClient();
                // The handler is attached to the new proxy, so each request has exactly one
                // completion handler.
                _proxy.getSharesDematDetailsCompleted += new EventHandler<getSharesDematDetailsCompletedEventArgs>(_proxy_getSharesDematDetailsCompleted);
                _proxy.getSharesDematDetailsAsync(param, tnangleselction, null);


                // The mode combo and the code and ISIN boxes are locked once the request has been
                // sent.
                cmbaccntselctn.IsEnabled = txtScripCd.IsEnabled = txtISINCd.IsEnabled = false;
            }

            else
            {
                // The message names the field the current mode needs.
                if (cmbaccntselctn.SelectedIndex == 0)
                    MessageHelper.Show("Enter Scrip Code", "No Scrip Code");
                else
                    MessageHelper.Show("Enter Client Code", "No Scrip Code");
            }
        }
    }
}
