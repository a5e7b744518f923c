/*
 * Loads the scrips eligible for a pledge into an editable grid and saves the edited list back to
 * the master service. The constructor picks one of two modes from its option type. In the
 * "brGeneralMas2882" mode the user picks a DP code / DP id from a pledge-details lookup plus an
 * application date, and a role check gates Save. In the other mode a pledge code is picked from
 * the pledge master lookup. Refresh fills the shared `_PledgeScrip` list and binds it to the grid,
 * and Import overwrites values in that same list from a pipe-delimited file. Save first uploads
 * the compressed list, then asks the service to save it under the uploaded name.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using Microsoft.Win32;
using Model;

#endregion

namespace FenraTo.Master.GeneralMaster
{
    public partial class BankPledgeScrip : BaseControl, IBaseControl
    {
        #region Global Variable

        /// <summary>
        /// Replaced by a new client on every refresh, master load and save, so Dispose only aborts
        /// and detaches the most recently created one.
        /// </summary>
        MasterServiceClient mClient = null;
        List<GetBankPledgeMaster> _PledgeMst = null;
        /// <summary>
        /// Set by either scrip-load handler and bound to the grid. Import changes its items in
        /// place, so grid edits and imported values end up in the same objects that Save reads.
        /// </summary>
        List<GetBankPledgeScrip> _PledgeScrip;
        
        List<tbllds> lstShortcutInfo = null;
        bool SortingFlag = true;        
        string tcMainstring = string.Empty;
        string OptionCalledFor = string.Empty;
        string lcPledgeCode = string.Empty;
        string lcPledgeName = string.Empty;
        string lcFileNm = string.Empty;
        string lcExchFle = string.Empty;
        string text = string.Empty;
        string ErrMesg = string.Empty;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string _Title = string.Empty;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        DXWindow dxWindow = null;
        BillPrintOption usrCourierReport = null;
        LDSearchWindow mSearchBox = new LDSearchWindow();
        Uploader objUploader = null;
        StreamReader loBankPledgeScripImport = null;
        SearchBox mBrowseBox = new SearchBox();
        OpenFileDialog objOFD = null;
        SearchBox grdColumnGenerate = null;
        string lcOptionType = "";
        DayToDayServiceClient proxyday = null;
        List<ListContainer> mContainer = new List<ListContainer>();
        List<PledgeDetails> listPledgeDetails = new List<PledgeDetails>();
        /// <summary>
        /// Supplies `Current_Url`, which CheckRole uses as the addon client's endpoint.
        /// </summary>
        App app = (App)Application.Current;
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Holds the role result from CheckRole so the POA load handler can re-apply it, rather
        /// than always enabling Save after a load.
        /// </summary>
        bool lOptionEnable = false;

        #endregion Global Variable

        #region Constructor


        /// <summary>
        /// Builds the toolbar, then shows only the layout group for the chosen mode and starts that
        /// mode's asynchronous lookup load.
        /// </summary>
        public BankPledgeScrip(string tcOptionType)
        {
            InitializeComponent();
            lcOptionType = tcOptionType;
            _CurrActionControl = btnBasic;

            ShortCutBind();
            Actionfunction();
            // Save and Print stay off until a scrip load succeeds; in POA mode the role check can
            // also turn Save on.
            btnBasic.EnableButton(ButtonType.Save, false);
            btnBasic.EnableButton(ButtonType.Print, false);
            if (lcOptionType == "brGeneralMas2882")
            {
                lytGrp1.Visibility = Visibility.Collapsed;
                lytGrp2.Visibility = lyAppDt.Visibility = Visibility.Visible;
                // Initialises the application date to today, which is sent with the POA scrip
                // request.
                dtpAppDt.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                FillPledgeDetails();
                CheckRole();
            }
            else
            {
                this.lytGrp2.Visibility = Visibility.Collapsed;
                FillDetails();
            }
        }

        /// <summary>
        /// Creates the addon client only once, pointed at the application's current URL, and asks
        /// for the role detail whose code matches the Save shortcut registered in ShortCutBind.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                var endpointAddress = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endpointAddress;
            }
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            _AddonProxy.GetRolesDetailsAsync(lcOptionType == "brGeneralMas2882" ? "POAPLEDGEELISCRIPS" : "BANKPLEDGEELISCRIPS", "", "", null);
        }

        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Detaches itself first, so a later CheckRole call does not leave a second
            // subscription that runs this handler twice.
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // Only the first result element counts: a value that converts to true enables
                // Save. An empty result leaves both the flag and the button false.
                lOptionEnable = Convert.ToBoolean(e.Result[0]);
                btnBasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));


            }
        }

        /// <summary>
        /// The Save entry carries the same mode-dependent role code that CheckRole sends, in its
        /// fourth field.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Ctrl + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Ctrl + S", STr3 = "Save Data", STr4 = lcOptionType == "brGeneralMas2882" ? "POAPLEDGEELISCRIPS" : "BANKPLEDGEELISCRIPS" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion Constructor

        /// <summary>
        /// Each toolbar delegate only starts its action and returns true at once; the service calls
        /// finish later in their completion handlers.
        /// </summary>
        private void Actionfunction()
        {
            btnBasic.RefreshFunc = delegate
                {
                    RefreshClick();
                    return true;
                };
                btnBasic.SaveFunc = delegate
                {
                    SaveClick();
                    return true;
                };
                btnBasic.ImportFunc = delegate
                {
                    ImportClick();
                    return true;
                };
                btnBasic.InfoFunc = delegate
                {
                    InfoClick();
                    return true;
                };
        }
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Both branches validate the lookup text before setting IsLoading, so an empty selection
        /// shows a message without starting a call.
        /// </summary>
        private void RefreshClick()
        {
            if (lcOptionType == "brGeneralMas2882")
            {
                if (String.IsNullOrWhiteSpace(lePledDpdetails.Text))
                {
                    MessageHelper.Show("No DP Code / DP Id Selected");
                    return;
                }


                IsLoading = true;
                string cdpcode = string.Empty;
                string cdpid = string.Empty;
                PledgeDetails plddpcodeid = new PledgeDetails();
                // If the lookup has text but no `PledgeDetails` item is selected, the request goes
                // out with empty DP code and id and an exchange margin of 0.
                plddpcodeid = lePledDpdetails.SelectedItem as PledgeDetails;
                int nexc = 0;
                if (plddpcodeid != null)
                {
                    cdpcode = plddpcodeid.CDPCODE;
                    cdpid = plddpcodeid.CDPID;
                    nexc = plddpcodeid.NEXCHANGEMARGIN;
                }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getPOAPledgeeScripCompleted += new EventHandler<getPOAPledgeeScripCompletedEventArgs>(mClient_getPOAPledgeeScripCompleted);
                mClient.getPOAPledgeeScripAsync(cdpcode,cdpid,nexc,dtpAppDt.DateTime);
            }
            else
            {
                if (String.IsNullOrWhiteSpace(lkpPledgeCode.Text))
                {
                    MessageHelper.Show("Pledge Code Not Selected");
                    return;
                }


                IsLoading = true;
                lcPledgeCode = lkpPledgeCode.Text;

                // Bank mode sends the typed pledge code with segment 0.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBankPledgeScripCompleted += new EventHandler<getBankPledgeScripCompletedEventArgs>(mClient_getBankPledgeScripCompleted);
                int cseg = 0;
                mClient.getBankPledgeScripAsync(lcPledgeCode, cseg);
            }
        }

        void mClient_getPOAPledgeeScripCompleted(object sender, getPOAPledgeeScripCompletedEventArgs e)
        {
            mClient.getBankPledgeScripCompleted -= new EventHandler<getBankPledgeScripCompletedEventArgs>(mClient_getBankPledgeScripCompleted);
            // Loading is cleared before the result is checked, so the busy state ends on both
            // success and failure.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                    && DeCompressor.Execute<List<GetBankPledgeScrip>>(e.Result, out _PledgeScrip)
                    )
            {
                // Rows are bound and the NVALFACTOR and NELIGIBLE columns made editable only when
                // data came back. An empty result leaves the previous grid contents in place, but
                // Save and Print are still enabled below.
                if (_PledgeScrip.Count > 0)
                {
                    grConHoldingSt.ItemsSource = _PledgeScrip;
                    grConHoldingSt.Columns["NVALFACTOR"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // "n7" shows the valuation factor with seven decimals; NELIGIBLE below is
                    // shown with one.
                    grConHoldingSt.Columns["NVALFACTOR"].EditSettings.DisplayFormat = "n7";
                    grConHoldingSt.Columns["NELIGIBLE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConHoldingSt.Columns["NELIGIBLE"].EditSettings.DisplayFormat = "n1";
                }
                 // In POA mode Save follows the role result from CheckRole, so a user without the
                 // role can view and print but not save.
                 this.btnBasic.EnableButton(ButtonType.Save, lcOptionType == "brGeneralMas2882" ? lOptionEnable : true);
                this.btnBasic.EnableButton(ButtonType.Print, true);
            }
        }

        /// <summary>
        /// The cast assumes the grid is bound to a `List&lt;GetBankPledgeScrip&gt;`, which is what
        /// both load handlers and Import assign.
        /// </summary>
        private void SaveClick()
        {
            if (grConHoldingSt.ItemsSource == null)
            {
                MessageHelper.Show("No Record Found To Save");
                return;
            }
            var lValobj = (List<GetBankPledgeScrip>)grConHoldingSt.ItemsSource;
            byte[] origBytes = DeCompressor.ExecuteCompressInByte<List<GetBankPledgeScrip>>(lValobj);

            IsLoading = true;
            // A fresh GUID names each upload; the upload-completed handler passes that name to the
            // save service so the server can find this payload.
            objUploader = new Uploader(System.Guid.NewGuid().ToString(), origBytes);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }

        /// <summary>
        /// Rows are matched against the list from the last Refresh, so scrips must be loaded before
        /// importing.
        /// </summary>
        private void ImportClick()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.OptionHistoryAsync("GeneralUtilities", "SEBI Inspection Reports - Bank Pledge Eligible Scrips - Import Click", 2631, null);

            lcFileNm = String.Empty;
            lcExchFle = String.Empty;
            objOFD = new OpenFileDialog();
            objOFD.Multiselect = false;
            objOFD.Filter = "All files (*.*)|*.*";
            if (objOFD.ShowDialog() == true)
            {
                FileInfo f = new FileInfo(objOFD.FileName);
                lcFileNm = f.FullName;
                loBankPledgeScripImport = new StreamReader(lcFileNm);
                try
                {
                // A file with no lines returns at once; the finally block still closes the reader.
                text = loBankPledgeScripImport.ReadLine();
                if (text == null)
                    return;
                do
                {
                    IsLoading = true;
                    // Each line is validated before it is applied, so a bad line stops the import
                    // with a message. Values from earlier lines are already written into the list,
                    // but the grid is not refreshed.
                    ErrMesg = FileCheck(text);
                    if (!String.IsNullOrWhiteSpace(ErrMesg))
                    {
                        MessageHelper.Show(ErrMesg);
                        IsLoading = false;
                        return;
                    }
                    string[] lcStr = new string[4];
                    // Fields are scrip code, valuation factor, eligible flag and maximum limit.
                    // For example, "ABC|0.25|1|50000" sets NVALFACTOR 0.25, NELIGIBLE 1 and
                    // NMAXLIMIT 50000 on every row whose trimmed CSCRIPCODE is "ABC".
                    lcStr = text.Split(new string[] { "|" }, StringSplitOptions.None);
                    // Codes not present in the loaded list are skipped silently. If a code appears
                    // on several lines, the last line wins.
                    foreach (GetBankPledgeScrip Y in _PledgeScrip.Where(x => x.CSCRIPCODE.Trim() == lcStr[0].Trim()).Select(Y => Y).ToList())
                    {

                        Y.NVALFACTOR = Convert.ToDouble(lcStr[1]);
                        Y.NELIGIBLE = Convert.ToInt32(lcStr[2]);
                        Y.NMAXLIMIT = Convert.ToDouble(lcStr[3]);
                    }
                    // Reading stops at end of file or at the first blank or whitespace-only line;
                    // anything after that line is ignored.
                    text = loBankPledgeScripImport.ReadLine();
                }
                while (!String.IsNullOrWhiteSpace(text));
                grConHoldingSt.ItemsSource = _PledgeScrip;
                grConHoldingSt.RefreshData();
                IsLoading = false;
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message);
                    IsLoading = false;
                }
                finally
                {
                    loBankPledgeScripImport.Close();
                }
            }
        }

        /// <summary>
        /// Returns an empty string when the line is acceptable, otherwise the message to show. For
        /// example, "A|1|1" splits into three fields and is rejected, and "A|1|1|5|" has five
        /// fields because the trailing separator adds an empty one.
        /// </summary>
        string FileCheck(string ReadLine)
        {
            if (ReadLine.IndexOf("|") < 0) return "Not a valid File";
            string[] lcStr = new string[4];
            lcStr = ReadLine.Split(new string[] { "|" }, StringSplitOptions.None);
            if (lcStr.Length != 4)
                return "File is not in Correct Type";
            return "";
        }

        /// <summary>
        /// The pipe-separated strings are parallel lists: position i in each describes the same
        /// column. For example, the third column has header "Val. Factor", field NVALFACTOR, width
        /// 110 and type N4.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Scrip Code|Scrip Name|Val. Factor|Eligible";
                lnColumnWidth = "90|180|110|80";
                lcDataType = "C|C|N4|N";
                lcFieldName = "CSCRIPCODE|CSCRIPNAME|NVALFACTOR|NELIGIBLE";
                lcColumnVisible = "Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConHoldingSt, "", false, "", "");

            }
            catch (Exception excep)
            {
                MessageHelper.Show("01~Error Description : " + excep.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fills the DP code / DP id lookup used by POA mode, passing an empty string as the
        /// service argument.
        /// </summary>
        public void FillPledgeDetails()
        {
            IsLoading = true;
            proxyday = ServiceFactory.CreateDayToDayClient();
            proxyday.GetPledgeDetailsCompleted += new EventHandler<GetPledgeDetailsCompletedEventArgs>(mClient_getPledgeMaserCompleted);
            proxyday.GetPledgeDetailsAsync("");

        }

        void mClient_getPledgeMaserCompleted(object sender, GetPledgeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            proxyday.GetPledgeDetailsCompleted -= new EventHandler<GetPledgeDetailsCompletedEventArgs>(mClient_getPledgeMaserCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // The payload is a list of containers, and only the first container's ListItem
                    // is decompressed into pledge details. An empty container list throws here and
                    // is logged by the catch rather than shown.
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                    {
                        listPledgeDetails = DeCompressor.Execute<List<PledgeDetails>>(mContainer[0].ListItem, "");
                        if (listPledgeDetails.Count > 0)
                            lePledDpdetails.ItemsSource = listPledgeDetails;
                        else MessageHelper.Show("No Pledgee Account Data Found", "No Record Found");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Loads the pledge master list for the bank-mode lookup; a failure while creating or
        /// calling the client is logged and clears the busy state.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBankPledgeMasterCompleted += new EventHandler<getBankPledgeMasterCompletedEventArgs>(mClient_getBankPledgeMasterCompleted);
                mClient.getBankPledgeMasterAsync(null, true, false, "", "Normal");
            }
            catch (Exception excep)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(excep.Message, excep.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }


        /// <summary>
        /// Copies the pledgee name of the chosen master row into the name box; bank-mode Save sends
        /// that text along with the code.
        /// </summary>
        private void lkpCSCBrokCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (lkpPledgeCode.SelectedItem != null)
                    ctxtPledgeName.Text = (lkpPledgeCode.SelectedItem as GetBankPledgeMaster).CPLDEGEENAME;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }

        }

        /// <summary>
        /// Runs after the compressed list has been uploaded. IsLoading stays true until the save
        /// call returns.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            IsLoading = true;
            int seg = 0;
            // POA mode sends single-space code and name with segment 55. Bank mode sends the
            // lookup text, the name box text and segment 0.
            if (lcOptionType == "brGeneralMas2882")
            {
                lcPledgeCode = " ";
                lcPledgeName = " ";
                seg = 55;
            }
            else
            {
                lcPledgeCode = this.lkpPledgeCode.Text;
                lcPledgeName = this.ctxtPledgeName.Text;
                seg = 0;
            }

            mClient = ServiceFactory.CreateMasterClient();
            mClient.BankPledgeScripSaveCompleted += new EventHandler<BankPledgeScripSaveCompletedEventArgs>(mClient_BankPledgeScripSaveCompleted);
            mClient.BankPledgeScripSaveAsync(e.ItemInfo.Name, lcPledgeCode, lcPledgeName, seg);
        }

        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // The error handler unsubscribes itself and clears IsLoading.
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        void mClient_BankPledgeScripSaveCompleted(object sender, BankPledgeScripSaveCompletedEventArgs e)
        {
            IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else
            {
                // A result starting with "99" counts as success: the grid and pledge fields are
                // cleared so the next save needs a fresh load. Any other result is shown from its
                // fourth character on, so "01~Bad data" displays "Bad data".
                if (e.Result.Substring(0, 2) == "99")
                {
                    grConHoldingSt.ItemsSource = null;
                    lkpPledgeCode.Text = "";
                    ctxtPledgeName.Text = "";

                    MessageHelper.Show("Data Saved Sucessfully");
                }
                else
                    MessageHelper.Show(e.Result.Substring(3));
            }
        }

        void mClient_getBankPledgeMasterCompleted(object sender, getBankPledgeMasterCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                   && DeCompressor.Execute<List<GetBankPledgeMaster>>(e.Result, out _PledgeMst)
                   )
            {
                // The lookup gets items only when at least one master row came back.
                if (_PledgeMst.Count > 0)
                    lkpPledgeCode.ItemsSource = _PledgeMst;


            }
        }

        /// <summary>
        /// Bank-mode counterpart of the POA handler; here Save is enabled after every successful
        /// load, with no role check.
        /// </summary>
        void mClient_getBankPledgeScripCompleted(object sender, getBankPledgeScripCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                    && DeCompressor.Execute<List<GetBankPledgeScrip>>(e.Result, out _PledgeScrip)
                    )
            {
                if (_PledgeScrip.Count > 0)
                {
                    grConHoldingSt.ItemsSource = _PledgeScrip;
                    grConHoldingSt.Columns["NVALFACTOR"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConHoldingSt.Columns["NVALFACTOR"].EditSettings.DisplayFormat = "n7";
                    grConHoldingSt.Columns["NELIGIBLE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConHoldingSt.Columns["NELIGIBLE"].EditSettings.DisplayFormat = "n1";
                }
                this.btnBasic.EnableButton(ButtonType.Save, true);
                this.btnBasic.EnableButton(ButtonType.Print, true);
            }
        }

        /// <summary>
        /// Sets both the stored title and the first tab's header to the mode's caption, and returns
        /// the caption.
        /// </summary>
        public string GetTitle()
        {
            if (lcOptionType == "brGeneralMas2882")
            {
                _Title = "POA Pledgee Eligible Scrip";
                ((DXTabItem)TabControl.Items[0]).Header = "POA Pledgee Eligible Scrip";
                return _Title;
            }
            else
            {
                _Title = "Bank Pledge Eligible Scrips";
                ((DXTabItem)TabControl.Items[0]).Header = "Bank Pledge Eligible Scrips";

                return _Title;
            }
        }

        /// <summary>
        /// Returns the pledge code lookup in both modes, even though POA mode collapses that
        /// lookup's group.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return lkpPledgeCode;
            }
        }
        /// <summary>
        /// Aborts the active service clients and detaches their handlers before releasing the
        /// remaining references.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.BankPledgeScripSaveCompleted -= new EventHandler<BankPledgeScripSaveCompletedEventArgs>(mClient_BankPledgeScripSaveCompleted);
                mClient.getBankPledgeMasterCompleted -= new EventHandler<getBankPledgeMasterCompletedEventArgs>(mClient_getBankPledgeMasterCompleted);
                mClient.getBankPledgeScripCompleted -= new EventHandler<getBankPledgeScripCompletedEventArgs>(mClient_getBankPledgeScripCompleted);
                mClient.getPOAPledgeeScripCompleted -= new EventHandler<getPOAPledgeeScripCompletedEventArgs>(mClient_getPOAPledgeeScripCompleted);
                mClient = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }
            tcMainstring = null;
            OptionCalledFor = null;
            lcPledgeCode = null;
            lcPledgeName = null;
            lcFileNm = null;
            lcExchFle = null;
            text = null;
            ErrMesg = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            _Title = null;
            // Grid sources are cleared before their controls are set to null below; the reverse
            // order would dereference null.
            grConHoldingSt.ItemsSource = null;
            mSearchBox.GridControl.ItemsSource = null;
            _PledgeMst = null;
            _PledgeScrip = null;
            lstShortcutInfo = null;
            _PrintOptionsSC = null;
            btnBasic = null;
            dxWindow = null;
            grConHoldingSt = null;
            grVwHoldingSt = null;
            layoutGroup2 = null;
            lytGrid = null;
            lytSelectionCriteria = null;
            mainlayout = null;
            mSearchBox = null;
            OptionCalledFor = null;
            SortingFlag = false;
            tcMainstring = null;
            usrCourierReport = null;
           
            objOFD = null;
            grdColumnGenerate = null;

            
            lePledDpdetails = null;
        }
    }
}
