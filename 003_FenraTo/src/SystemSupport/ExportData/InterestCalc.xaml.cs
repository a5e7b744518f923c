/*
 * Runs an interest calculation over ledger balances and turns the result into journal entries. The
 * user picks dates, an account, firms, branches, products, exchange, narration and option flags,
 * and Ok_Click sends them all to the system-support service in one InterestCalcAsync call. Combo
 * lists arrive asynchronously from getDetails and from the branch, firm and product loaders; the
 * getDetails reply can also carry saved settings, which AssignSetting restores. Results fill two
 * grids and may open an import tab or offer a zip file to save. The toolbar also imports a
 * client-code CSV, deletes records through SaveIntCalcAsync, and saves the current settings as an
 * uploaded layout. Each request replaces the shared mClient field, and most completion handlers
 * detach themselves from it before reading the reply.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Input;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.PdfViewer;

using FenraTo.SystemSupportProxy;
using FenraTo.MISReportProxy;
using Model;
using AppControls;
using System.Collections.ObjectModel;
using System.IO;

using System.Data;
using System.Dynamic;
using Microsoft.Win32;
using System.Windows.Interop;
using DevExpress.Xpf.Docking;
using FenraTo.Import;
using System.Diagnostics;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Data;
using System.Reflection;
namespace FenraTo.SystemSupport.ExportData
{
    public partial class InterestCalc : BaseControl, IBaseControl
    {

        #region Private Members
        App app = (App)Application.Current;
        /// <summary>
        /// Service client for the latest request. Every call site creates a new client and stores
        /// it here, so completion handlers detach from whichever client is stored at the time they
        /// run.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Firms loaded when chkFirm is unchecked. NSELECT marks each firm chosen in cboFirm, and
        /// Ok_Click reads that flag to build the firm filters.
        /// </summary>
        List<InterestCalcSC> listFirm = null;
        List<getExchangemaster> listExchange = null;
        List<GetBranchMaster> listBranch = null;
        MISReportsServiceClient _MISReportProxy = null;
        List<GetProductMaster> listProduct = null;
        /// <summary>
        /// Narration templates from getDetails. SetNarration looks rows up by CNARRCODE and copies
        /// their four narration lines.
        /// </summary>
        List<InterestCalcSC> listNarr;
        List<getSeriesmaster> listVoucherSer = null;
        /// <summary>
        /// Accounts returned for the account search window. The radio filter in
        /// mSearchBox_RadioButtonChecked narrows this list in memory and does not ask the service
        /// again.
        /// </summary>
        List<Model.getClientlisttable> listClient = null;
        /// <summary>
        /// Account search dialog shared by several account boxes. tcClientCode tells
        /// mSearchBox_SearchDone which text box receives the picked code.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Column builder for mSearchBox. The constructor creates it before SearchColumnGenerator
        /// runs, because that method calls Generate on it.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Market choices bound to cboallmarkets by FillData.
        /// </summary>
        List<tblld> _Selectioncrit = new List<tblld>();
        /// <summary>
        /// Semicolon-joined names of the checked criteria, built at save time and stored into
        /// _benoperation.tcselection.
        /// </summary>
        string tcSelect = string.Empty;
        /// <summary>
        /// Client picker used either for a name range (From and To) or for a UDS list of ticked
        /// client codes, depending on chkRangeUDS.
        /// </summary>
        LDSearchWindow lo_UdsWnd = new LDSearchWindow();
        PaymentImport JvImportWindow = null;
        PaymentImport loJvobj = null;
        /// <summary>
        /// Option flags from here on are 0 or 1. cboSelectionCriteria_PopupClosed sets each one by
        /// checking whether the criteria text contains the matching option name, and Ok_Click
        /// passes them unchanged to InterestCalcAsync.
        /// </summary>
        int lnProductInterest = 0;
        int lnFileGen = 0;
        int lnIgnoreFamily = 0;
        private int lnCreditInterest = 0;
        /// <summary>
        /// Market type: 1 All, 2 Cash, 3 Derivatives, 4 Currency. It stays 0 until
        /// cboallmarkets_SelectedIndexChanged recognises one of those names in the combo text.
        /// </summary>
        int tnMarkettype = 0;
        int lnSetOffCashAcc = 0;
        private int lnExcludeDerivative = 0;
        private int lnSetOffExch = 0;
        private int lnIgnoreInactive = 0;
        private int lnclearbalance = 0;
        private int lnIgnoreMutualfund = 0;
        private int lnReciptonrealized = 0;
        string tcBlockomgeo = string.Empty;
        /// <summary>
        /// Name of the account box that mSearchBox fills. It is cleared when a search opens and set
        /// from the client-list reply's UserState; an empty value routes the pick to
        /// ctxtFromClient.
        /// </summary>
        string tcClientCode = string.Empty;
        /// <summary>
        /// SQL condition for the UDS window's letter filter. It is rebuilt from empty on every
        /// radio click and passed to getClientlisttableAsync.
        /// </summary>
        string tcMainstring = string.Empty;
        /// <summary>
        /// Criteria options bound to cboSelectionCriteria. FillData nulls this field after binding,
        /// and the combo keeps its own reference to the list.
        /// </summary>
        List<tblld> _Criteria = new List<tblld>();
        /// <summary>
        /// Uploader for both the settings save and the CSV import. Each upload start replaces this
        /// field, so only the latest upload is reachable from it.
        /// </summary>
        Uploader objUploader = null;

        /// <summary>
        /// 0 means import and 1 means delete. The toolbar handlers set it before calling
        /// ImpDelFunc, and the value is sent to the service as tnBeneficiaryTransfer.
        /// </summary>
        int tnDel = 0;
        #endregion
        #region Init
        /// <summary>
        /// Order matters here: the toolbar is wired before data loads, getDetails starts the
        /// asynchronous load of combo data, and FillData binds the fixed option lists. The search
        /// windows' event handlers are attached once here, and their Closed handlers reattach
        /// SearchDone after each use.
        /// </summary>
        public InterestCalc()
        {

            InitializeComponent();
            this._CurrActionControl = ActControl;

            // The start date goes through Convert.ToDateTime and is stored as dd/MM/yyyy text. The
            // end and voucher dates are parsed from fixed dd/MM/yyyy text with the en-GB culture.
            // All three default to the financial year bounds of the current company.
            deStartDate.EditValue = Convert.ToDateTime(CurrentCompany.FinStartdate).ToString("dd/MM/yyyy");
            deEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            deJVDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // Branch, firm and product combos stay disabled while their "all" checkbox applies.
            // Unchecking a box loads its list and enables the combo.
            cboBranch.IsEnabled = false;
            cboFirm.IsEnabled = false;
            cboProduct.IsEnabled = false;
            ActionControl();
            ShortCutBind();
            // Returns at once; the exchange, narration, voucher series, state and saved-setting
            // data arrive later in mClient_getDetailsCompleted.
            getDetails();
            ActControl.ShowSettings = true;
            FillData();
            // Default threshold; Ok_Click parses this text and falls back to 0 if it is not a
            // number.
            txtChngIntAbove.Text = "0.00";
            grdColumnGenerate = new SearchBox();
            // Needs grdColumnGenerate from the previous line, because the account search columns
            // are generated through it.
            SearchColumnGenerator();
            mSearchBox.Closed += mSearchBox_Closed;
            mSearchBox.SearchDone += mSearchBox_SearchDone;
            chkRangeUDS.SelectedIndexChangedHandler += chkRangeUDS_SelectedIndexChangedHandler;
            lo_UdsWnd.Closed += lo_UdsWnd_Closed;
            lo_UdsWnd.SearchDone += lo_UdsWnd_SearchDone;
            GridColumnGenerator();


        }

        /// <summary>
        /// Builds the columns of the result grid grIntCal and the client grid grExpCl. Each
        /// pipe-separated string holds one attribute per column, so the k-th entry of every string
        /// describes the same column. For example, the first entries give a Client Code column
        /// bound to CCLIENTCODE, 100 wide, type C, visible and not fixed. A new column needs an
        /// entry at the same position in all six strings.
        /// </summary>
        private void GridColumnGenerator()
        {
            SearchBox objSearch = new SearchBox();
            string vsColumnName = "Client Code|Date Of Tran.|Product|Client Name|Branch|Family|Sub Family|Dealer|Team Leader|Introducer|Relationship|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Family Name|Sub Family Name|Dealer Name|Teram Leader Name|Introduer Name|Relationship Name|National Head Code|National Head Name|Regional Header Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager|Branch Manager Name|Cluster Head|Cluster Head Name|Term Manager|Team Manager Name|Ledger Balance|Income|Obligation|No Of Days|Charge Interest percentage|Obligation Interest|CGST Percent|SCST Percent|IGST Percent|UGST Percent|Obligation DPC|Income Int.";
            string vsWidthList = "100|100|40|150|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|50|100|100|100|80|80|80|100|100";
            string vsDataType = "C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            string vsField = "CCLIENTCODE|DTRANDATE|NPRODUCTCODE|CLIENTNAME|CBRANCHCODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NLEDBALANCE|NINCOME|NOBLIGATIONINCOME|NNOOFDAYS|NCHARGEINTERESTPER|NOBLIGATIONINT|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NOBLIINTSUM|NINCOMEINT";
            string vsVisibility = "Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
            string vsFixedColumn = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y";
            // Generate takes visibility before width, which differs from the order in which the
            // strings are declared above.
            objSearch.Generate(vsColumnName, vsField, vsVisibility, vsWidthList, vsDataType, vsFixedColumn, grIntCal);

            // The same builder is reused for the three-column client grid grExpCl.
            vsColumnName = "Client Code|Client Name|Branch Code";
            vsWidthList = "100|250|80";
            vsDataType = "C|C|C";
            vsField = "CCLIENTCODE|CLIENTNAME|CBRANCHCODE";
            vsVisibility = "Y|Y|Y";
            vsFixedColumn = "N|N|N";
            objSearch.Generate(vsColumnName, vsField, vsVisibility, vsWidthList, vsDataType, vsFixedColumn, grExpCl);
            objSearch = null;
        }




        /// <summary>
        /// Maps the toolbar's OK, info, import, delete and settings buttons to this screen's
        /// handlers.
        /// </summary>
        public void ActionControl()
        {
            ActControl.OkFunc = Ok_Click;
            ActControl.InfoFunc = Info_Click;
            ActControl.ImportFunc = Import_Click;
            ActControl.DeleteDataFunc = Delete_Click;
            // The settings action reports true whether the user confirmed the save or declined it.
            ActControl.SettingsFunc = new Func<bool>(() =>
            {
                CommandSaveSetting();
                return true;
            });

        }
        /// <summary>
        /// tnDel must be set before ImpDelFunc, because both that method and the later upload and
        /// service replies read it to choose delete over import.
        /// </summary>
        private bool Delete_Click()
        {
            tnDel = 1;
            ImpDelFunc();
            return true;
        }


        /// <summary>
        /// Saves the current option choices as a named layout. The settings object is serialized,
        /// wrapped in a LayoutSC, serialized again, compressed and uploaded as a file. Once the
        /// upload completes, the file name is passed to SaveLayoutGridAsync. Only a Yes answer
        /// starts this chain; No and Cancel change nothing.
        /// </summary>
        private bool CommandSaveSetting()
        {
            if (MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel) == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                List<tblld> source = (List<tblld>)cboSelectionCriteria.ItemsSource;
                IList selectedValue = (ObservableCollection<object>)cboSelectionCriteria.SelectedItems;
                tcSelect = string.Empty;
                // Builds text such as "Ignore Family Accounts;Product Interest;" from the checked
                // criteria. AssignSetting later writes this back as the combo text, and the option
                // flags are derived from it by Contains checks.
                foreach (var item in selectedValue)
                    tcSelect += ((tblld)item).Str1 + ";";
                if (tcSelect != "") tcSelect = tcSelect.Substring(0, tcSelect.Length);
                _benoperation.tcselection = tcSelect;

                _benoperation.tcstate = ((List<StateSC>)cboStateLookup.ItemsSource).Where(obj => (obj.cstate == " ")).ToList();

                _benoperation.tcChngIntAbove = txtChngIntAbove.Text;
                // A blank market selection is stored as a single space, not as null or empty.
                _benoperation.tcmarkettype = !string.IsNullOrWhiteSpace(cboallmarkets.Text) ? cboallmarkets.Text : " ";


                // Layout record with software type AS, report code 1 and name InterestCalculation
                // for the current user. It carries the serialized settings in LayoutStream.
                LayoutSC _loll = new LayoutSC();
                _loll.cSoftwaretype = "AS";
                _loll.gcUserName = ((App)(Application.Current)).gcUserid;
                _loll.NReportCode = 1;
                _loll.LayoutName = "InterestCalculation";
                _loll.Status = "S";
                _loll.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);
                byte[] loll = ServerSerialization.Client.Serialize(_loll);


                byte[] compressedBytes = DeCompressor.GetCompressedByteArray(loll);
                Random rnd1 = new Random();
                // The upload name is a random number from 1 to 999999 followed by the digits of
                // the UTC time of day. For example, 4821 at 10:15:30.1234567 gives
                // "48211015301234567.txt".
                string fileupname = String.Format("{0}{1}", rnd1.Next(1, 1000000),
                Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                objUploader = new Uploader(fileupname, compressedBytes);
                // Both handlers are attached before StartUpload, so an early failure or completion
                // is still observed.
                objUploader.UploadError += objUploader_UploadError;

                objUploader.FileUploadCompleted += objUploader_FileUploadCompleted_1;
                objUploader.StartUpload();
            }
            return true;
        }

        /// <summary>
        /// Only an item in the Uploaded state starts the layout save. The service receives the
        /// uploaded file's name, not the settings bytes.
        /// </summary>
        private void objUploader_FileUploadCompleted_1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += _MISReportProxy_SaveLayoutGridCompleted;
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
            }
        }
        /// <summary>
        /// Clears the busy state and detaches itself. When no error is reported, it shows the text
        /// the service returned.
        /// </summary>
        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            IsLoading = false;
            _MISReportProxy.SaveLayoutGridCompleted -= _MISReportProxy_SaveLayoutGridCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }

        }

        /// <summary>
        /// Upload failure path: detaches, clears the busy state set by the save, and shows the
        /// uploader's message.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Import or delete, chosen by tnDel. Import reads client codes from a CSV, removes
        /// duplicates, compresses and uploads them, and lets objUploader_FileUploadCompleted call
        /// SaveIntCalcAsync with the uploaded name. Delete calls SaveIntCalcAsync directly with no
        /// file. Both paths end in mClient_SaveIntCalcCompleted.
        /// </summary>
        private void ImpDelFunc()
        {


            if (tnDel == 0)
            {

                if (MessageHelper.Show("Do you want to Import record ?", "Import Record ", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
                {
                    List<ModSubCharStatus> LstMod1 = new List<ModSubCharStatus>();
                    // Only one .csv file can be picked; cancelling the dialog ends the import with
                    // no message.
                    OpenFileDialog dlg = new OpenFileDialog()
                    {
                        Filter = "(*.csv)|*.csv",
                        Multiselect = false

                    };
                    if (dlg.ShowDialog() == true)
                    {
                        var strmReader = new StreamReader(dlg.OpenFile());
                        string strLine = string.Empty;
                        while (!strmReader.EndOfStream)
                        {
                            strLine = strmReader.ReadLine();
                            if (strLine == null)
                            {
                                MessageHelper.Show("This is not a valid file", "Error");
                                return;
                            }
                            // Only the first comma-separated field is used, trimmed, as the client
                            // code; lines whose first field is blank are skipped.
                            string[] strFields = strLine.Split(',');
                            if (!string.IsNullOrWhiteSpace(strFields[0].Trim()))
                            {
                                LstMod1.Add(new ModSubCharStatus
                                {
                                    CCLIENTCODE = strFields[0].Trim(),
                                });

                            }
                        }
                        byte[] compressedBytes = null;
                        string fileupname = string.Empty;
                        // An empty result, for example a file of blank lines, stops here with a
                        // message and uploads nothing.
                        if (LstMod1 != null && LstMod1.Count > 0)
                        {
                            // Keeps the first row for each client code. Lines "A1,x", " A1 ,y",
                            // ",z" and "B2" yield A1 and B2.
                            List<ModSubCharStatus> loLst = LstMod1.GroupBy(p => new { p.CCLIENTCODE }).
                          Select(g => g.First()).ToList<ModSubCharStatus>();
                            compressedBytes = DeCompressor.ExecuteCompressInByte<List<ModSubCharStatus>>(loLst);
                            // A fresh GUID gives each import upload its own file name.
                            fileupname = "IntCal_" + System.Guid.NewGuid().ToString() + ".txt";
                        }
                        else
                        {
                            MessageHelper.Show("No data found for Import", "No Data");
                            return;
                        }


                        if (compressedBytes != null && !string.IsNullOrWhiteSpace(fileupname))
                        {
                            IsLoading = true;
                            objUploader = new Uploader(fileupname, compressedBytes);
                            // The import continues in objUploader_FileUploadCompleted once the
                            // server has the file.
                            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();

                        }
                    }

                }

            }
            else
            {
                // Delete sends an empty tcXmlFile with tnBeneficiaryTransfer set to 1. No file is
                // uploaded for this path.
                if (MessageHelper.Show("Do you want to Delete record ?", "Delete Record ", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    mClient.SaveIntCalcCompleted += mClient_SaveIntCalcCompleted;
                    ModBreakupParamSC moPara = new ModBreakupParamSC();
                    moPara.tcXmlFile = string.Empty;
                    moPara.tnBeneficiaryTransfer = tnDel;
                    mClient.SaveIntCalcAsync(moPara);

                }
   

            }

        }

       

        /// <summary>
        /// Sets import mode before ImpDelFunc reads tnDel.
        /// </summary>
        private bool Import_Click()
        {
            tnDel = 0;
            ImpDelFunc();
            return true;
        }
        /// <summary>
        /// Second step of the import. It detaches, then passes the uploaded file's name and the
        /// current tnDel (0 for import) to SaveIntCalcAsync.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.SaveIntCalcCompleted += mClient_SaveIntCalcCompleted;
            ModBreakupParamSC moPara = new ModBreakupParamSC();
            moPara.tcXmlFile = e.ItemInfo.Name;
            moPara.tnBeneficiaryTransfer = tnDel;
            mClient.SaveIntCalcAsync(moPara);

        }

        /// <summary>
        /// Shared reply for import and delete. It clears the busy state and shows the service's
        /// text when no error is reported.
        /// </summary>
        void mClient_SaveIntCalcCompleted(object sender, SaveIntCalcCompletedEvenArgs e)
        {
            mClient.SaveIntCalcCompleted -= mClient_SaveIntCalcCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                MessageHelper.Show(e.Result);
        }
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;

        }
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Fills the shortcut help grid with the keys for Ok, Import and Delete. The list is nulled
        /// afterwards because the grid has already been filled from it.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "INTERESTCALCULATION" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + Q" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }
        /// <summary>
        /// Shows the selected product codes joined by commas, for example "3,5" for products 3 and
        /// 5. Ok_Click reads this text to build the product number it sends.
        /// </summary>
        private void cboProduct_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            cboProduct.Text = string.Join(",", listProduct.Where(x => x.NSelect).Select(y => y.NPRODUCTCODE));

        }
        /// <summary>
        /// Settings that are saved and restored. CommandSaveSetting fills and serializes it, and
        /// mClient_getDetailsCompleted replaces it with the saved copy when one exists.
        /// </summary>
        benoperation _benoperation =new benoperation();
        /// <summary>
        /// Maps the market name in the combo text to tnMarkettype. Events raised before FillData
        /// binds the combo are ignored because ItemsSource is still null.
        /// </summary>
        private void cboallmarkets_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboallmarkets.ItemsSource != null)
                {
                    if (cboallmarkets.Text.Contains("All Market")) tnMarkettype = 1;
                    else if (cboallmarkets.Text.Contains("Cash Market")) tnMarkettype = 2;
                    else if (cboallmarkets.Text.Contains("Derivatives Market")) tnMarkettype = 3;
                    else if (cboallmarkets.Text.Contains("Currency Market")) tnMarkettype = 4;
                }
            }
            catch (Exception ex)
            {
                // Errors are logged, not shown to the user, and tnMarkettype keeps its previous
                // value.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Validates the form, builds the filters and starts the calculation. A false return means
        /// a validation message was shown and no request was sent. On success the reply is handled
        /// by mClient_InterestCalcCompleted.
        /// </summary>
        private bool Ok_Click()
        {
            // Takes the first ten characters of each date's text and parses them as dd/MM/yyyy.
            // This relies on the current culture writing dates in that day-first form.
            DateTime JvStartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime JvEndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime JvDate = DateTime.ParseExact(Convert.ToString(deJVDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            string tcClientMain = ctxtFromClient.Text;
            // The voucher date must fall on or after both the start date and the end date; equal
            // dates pass because the comparisons are strict.
            if (JvDate < JvStartDate)
            {
                MessageHelper.Show("Voucher Date cannot be Less than Start Date", "Voucher Date", deJVDate);
                return false;
            }
            if (JvDate < JvEndDate)
            {
                MessageHelper.Show("Voucher Date cannot be Less than End Date", "Voucher Date", deJVDate);
                return false;
            }
            // The main account code is required; its text is sent as tcClientMain.
            if (string.IsNullOrEmpty(tcClientMain))
            {
                MessageHelper.Show("Account Code cannot be left Empty.", "Account Code", ctxtFromClient);
                return false;
            }

            // Checked boxes become 1, meaning all branches, firms or products; unchecked boxes
            // become 0, meaning use the combo's selection.
            int xAll = Convert.ToInt32(chkBranch.IsChecked);
            int FirAll = Convert.ToInt32(chkFirm.IsChecked);
            int PrdAll = Convert.ToInt32(chkProduct.IsChecked);

            // With all branches chosen, an empty branch text is sent.
            string tcBranch = xAll == 1 ? "" : cboBranch.Text;
            double tnChngIntAbove = 0;
            // Text that does not parse leaves the threshold at 0.
            double.TryParse(txtChngIntAbove.Text, out tnChngIntAbove);
            string tcVouSeries = cboVouSeries.Text;
            string tcNarr1 = txtNarr1.Text;
            string tcNarr2 = txtNarr2.Text;
            string tcNarr3 = txtNarr3.Text;
            string tcNarr4 = txtNarr4.Text;
            string tcExchCode = cboExchange.Text;
            string tcintercalc = cboInterestFreq.Text;
            string tcfirmSql = string.Empty;
            string Firsql = string.Empty;
            // A specific product is required when "all products" is unchecked.
            if (PrdAll == 0 && string.IsNullOrWhiteSpace(cboProduct.Text))
            {
                MessageHelper.Show("Product code has not been selected");
                return false;
            }
            // Converts the first character of the product text to a number, so "3,5" yields 3.
            // With all products chosen, 0 is sent.
            int tcProduct = PrdAll == 1 ? 0 : Convert.ToInt32(cboProduct.Text.Substring(0, 1));

            List<InterestCalcSC> LstFirm = null;
            // With firms chosen individually, the firms flagged NSELECT are used. Otherwise only
            // the current company's firm number is used.
            if (FirAll == 0)
            {
                LstFirm = new List<InterestCalcSC>();
                LstFirm = listFirm.Where(p => p.NSELECT == true).ToList();
            }
            else
            {
                LstFirm = new List<InterestCalcSC>();
                LstFirm.Add(new InterestCalcSC { CFIRMNUM = CurrentCompany.Firmnumber });
            }
          
            int Conditioncount = 0;
            string clildecondition = string.Empty;
            // Builds two OR-joined SQL conditions with single quotes doubled. Firms 01 and 02 give
            // " and (  Ledger.Firmnumber='01' or Ledger.Firmnumber='02'  )" for tcfirmSql, and the
            // same shape on tblProduct.cFirmnumber for Firsql. The "or" is left off the last firm
            // because Conditioncount then equals the list count.
            foreach (InterestCalcSC Firm in LstFirm)
            {
                Conditioncount++;
                clildecondition = Conditioncount == LstFirm.Count ? string.Empty : "or";
                string tcFirmNum = (Firm.CFIRMNUM ?? string.Empty).Replace("'", "''");
                tcfirmSql = tcfirmSql + " Ledger.Firmnumber='" + tcFirmNum + "' " + clildecondition;
                Firsql = Firsql + " tblProduct.cFirmnumber='" + tcFirmNum + "' " + clildecondition;
                clildecondition = string.Empty;
            }

            tcfirmSql = " and ( " + tcfirmSql + " )";
            Firsql = " and ( " + Firsql + " )";
            // GST option as 0 or 1, sent together with the four GST account codes.
            int tlgcst1 = chkGCST.IsChecked.Value == true ? 1 : 0;
            string Productstring = cboProduct.Text;
            string tcUds = txtUdsSelection.Text;
            string tcstrange = txtFrom.Text;
            string tcendrange = txtTo.Text;
            string tcnameEndrange = txtFromName.Text;
            string tcnametrange = txtToName.Text;
            // State code of the selected state row, or empty when none is selected.
            string stClient = cboStateLookup.SelectedItem != null ? (cboStateLookup.SelectedItem as StateSC).cstate : "";
            // The Payment Stop flag is computed here from the criteria text; the popup handler
            // does not set it.
            int tnreceiptstoal = cboSelectionCriteria.Text.Contains("Payment Stop to be Used") ? 1 : 0;
            // Refreshes every option flag from the current criteria text, so the flags match even
            // if the popup was never closed, for example after AssignSetting restored the text.
            cboSelectionCriteria_PopupClosed(null, null);
            IsLoading = true;

            // The arguments are positional and must stay in the order the service method declares.
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.InterestCalcCompleted += mClient_InterestCalcCompleted;
            mClient.InterestCalcAsync(JvDate, JvStartDate, JvEndDate, tnChngIntAbove, tcVouSeries, tcClientMain, xAll, tcBranch, lnSetOffExch, tcExchCode, lnExcludeDerivative, FirAll, tcfirmSql, lnSetOffCashAcc, PrdAll, tcProduct, lnCreditInterest, tcNarr1, tcNarr2,
                tcNarr3, tcNarr4, lnIgnoreFamily, lnFileGen, lnProductInterest, Firsql, tcintercalc, lnIgnoreInactive, lnclearbalance, lnIgnoreMutualfund, tcBlockomgeo,
                ctxtGCST.Text, ctxtSGST.Text, ctxtIGST.Text, ctxtUGST.Text, tlgcst1, Productstring, tcUds, tcstrange, tcendrange, tcnameEndrange, tcnametrange, stClient, ctxtIncomeClient.Text, lnReciptonrealized,tnMarkettype,tnreceiptstoal);
            return true;

        }

        /// <summary>
        /// Binds the fixed option lists. The criteria combo starts at index 5, "Ignore Family
        /// Accounts", counting from 0 for "Credit Balance Interest to be given". The markets combo
        /// starts at "All Market".
        /// </summary>
        private void FillData()
        {
            _Criteria.Add(new Model.tblld { Str1 = "Credit Balance Interest to be given" });
            _Criteria.Add(new Model.tblld { Str1 = "Set Off Balances against Exchange" });
            _Criteria.Add(new Model.tblld { Str1 = "Exclude Derivatives Segment" });
            _Criteria.Add(new Model.tblld { Str1 = "Ignore Mutual Fund" });
            _Criteria.Add(new Model.tblld { Str1 = "Set Off Cash Margin Account" });
            _Criteria.Add(new Model.tblld { Str1 = "Ignore Family Accounts" });
            _Criteria.Add(new Model.tblld { Str1 = "Ignore Inactive Client" });
            _Criteria.Add(new Model.tblld { Str1 = "Bill Tagging Method" });
            _Criteria.Add(new Model.tblld { Str1 = "Product Interest" });
            _Criteria.Add(new Model.tblld { Str1 = "File Generation" });
            _Criteria.Add(new Model.tblld { Str1 = "Clear Balance" });
            _Criteria.Add(new Model.tblld { Str1 = "Receipt on Realized" });
            _Criteria.Add(new Model.tblld { Str1 = "Payment Stop to be Used" });
            cboSelectionCriteria.DisplayMember = "Str1";
            cboSelectionCriteria.ValueMember = "Str1";
            cboSelectionCriteria.ItemsSource = _Criteria;
            cboSelectionCriteria.SelectedIndex =5;
            _Criteria = null;

            // The Space key opens the markets popup; see cboallmarkets_KeyDown.
            cboallmarkets.KeyDown += new KeyEventHandler(cboallmarkets_KeyDown);
            _Selectioncrit = new List<tblld>();
            _Selectioncrit.Add(new Model.tblld { Str1 = "All Market" });
            _Selectioncrit.Add(new Model.tblld { Str1 = "Cash Market" });
            _Selectioncrit.Add(new Model.tblld { Str1 = "Derivatives Market" });
            _Selectioncrit.Add(new Model.tblld { Str1 = "Currency Market" });
            cboallmarkets.DisplayMember = "Str1";
            cboallmarkets.ValueMember = "Str1";
            cboallmarkets.ItemsSource = _Selectioncrit;
            cboallmarkets.SelectedIndex = 0;
        }
        /// <summary>
        /// Recomputes each option flag as 1 when the criteria text contains the option's name and 0
        /// otherwise. Text "Product Interest;File Generation;" sets lnProductInterest and lnFileGen
        /// to 1 and clears the others. Ok_Click also calls this directly with nulls before sending.
        /// </summary>
        private void cboSelectionCriteria_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            lnCreditInterest = cboSelectionCriteria.Text.Contains("Credit Balance Interest to be given") ? 1 : 0;
            lnSetOffExch = cboSelectionCriteria.Text.Contains("Set Off Balances against Exchange") ? 1 : 0;
            lnExcludeDerivative = cboSelectionCriteria.Text.Contains("Exclude Derivatives Segment") ? 1 : 0;
            lnIgnoreMutualfund = cboSelectionCriteria.Text.Contains("Ignore Mutual Fund") ? 1 : 0;
            lnSetOffCashAcc = cboSelectionCriteria.Text.Contains("Set Off Cash Margin Account") ? 1 : 0;
            lnIgnoreFamily = cboSelectionCriteria.Text.Contains("Ignore Family Accounts") ? 1 : 0;
            lnIgnoreInactive = cboSelectionCriteria.Text.Contains("Ignore Inactive Client") ? 1 : 0;
            lnProductInterest = cboSelectionCriteria.Text.Contains("Product Interest") ? 1 : 0;
            lnFileGen = cboSelectionCriteria.Text.Contains("File Generation") ? 1 : 0;
            lnclearbalance = cboSelectionCriteria.Text.Contains("Clear Balance") ? 1 : 0;
            lnReciptonrealized = cboSelectionCriteria.Text.Contains("Receipt on Realized") ? 1 : 0;
           

        }
        #region Events
        /// <summary>
        /// Enables the four narration boxes and fills them from the first template whose code
        /// equals NarrCode. With no match, the boxes keep their current text.
        /// </summary>
        private void SetNarration(string NarrCode)
        {

            txtNarr1.IsEnabled = true;
            txtNarr2.IsEnabled = true;
            txtNarr3.IsEnabled = true;
            txtNarr4.IsEnabled = true;
            var LstDetail = listNarr.Where(p => p.CNARRCODE == NarrCode).ToList();
            if (LstDetail != null && LstDetail.Count > 0)
            {
                txtNarr1.Text = LstDetail[0].CNARRATION1;
                txtNarr2.Text = LstDetail[0].CNARRATION2;
                txtNarr3.Text = LstDetail[0].CNARRATION3;
                txtNarr4.Text = LstDetail[0].CNARRATION4;

            }
            LstDetail = null;
        }

        #region methods

        /// <summary>
        /// One request loads exchanges, narrations, voucher series, states and any saved settings.
        /// The busy state lasts until mClient_getDetailsCompleted.
        /// </summary>
        private void getDetails()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getDetailsCompleted += mClient_getDetailsCompleted;
            mClient.getDetailsAsync();
        }
        /// <summary>
        /// Opens the account search modally with no rows. The rows appear when the client list
        /// reply arrives. The radio filter handler is attached on each opening and removed again in
        /// mSearchBox_Closed.
        /// </summary>
        private void Searchrecord()
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;
            mSearchBox.ShowDialog();
        }

        #endregion
        #region Column Generator

        /// <summary>
        /// Defines the account search columns. OOWNCODE and FIBSACCT are the fields
        /// mSearchBox_SearchDone copies into the account boxes.
        /// </summary>
        void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                string vsColumnName = "Account Code|Account Name|Terminal Code|Branch Code|Pan number";
                string vsField = "OOWNCODE|FIBSACCT|CTERMINALID|BRCODE|PANNumber";
                string vsVisibility = "Y|Y|Y|Y|Y";
                string vsWidthList = "100|250|120|100|120";
                string vsDataType = "C|C|C|C|C";
                string vsFixedColumn = "N|N|N|N|N";
                grdColumnGenerate.Generate(vsColumnName, vsField, vsVisibility, vsWidthList, vsDataType, vsFixedColumn, mSearchBox.GridControl);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        #endregion

        #endregion
        /// <summary>
        /// Filters the cached listClient by the clicked radio button's caption. "All" shows every
        /// row; any other caption keeps accounts whose OOWNCODE starts with that caption, so "A"
        /// keeps codes beginning with A.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mSearchBox.GridControl.ItemsSource = null;
                string lcFilter = ((ContentControl)sender).Content.ToString();

                if (lcFilter.Equals("All"))
                {
                    lcFilter = string.Empty;
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = listClient;
                }
                else
                {
                    List<Model.getClientlisttable> LstSearch = new List<Model.getClientlisttable>();
                    LstSearch = listClient.Where(p => p.OOWNCODE.StartsWith(lcFilter)).ToList();
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = LstSearch;
                    LstSearch = null;
                }

                lcFilter = null;
            }
            catch (Exception ex)
            {
                // On failure the loading panel is hidden and the error is logged, not shown.
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Picking a narration code from the popup fills the four narration lines.
        /// </summary>
        private void cboNarration_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            SetNarration(cboNarration.Text);
        }

        private void cboallmarkets_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboallmarkets.ShowPopup();
            }
        }
        /// <summary>
        /// Leaving the combo also applies the narration, so a typed code takes effect too.
        /// </summary>
        private void cboNarration_LostFocus(object sender, RoutedEventArgs e)
        {
            SetNarration(cboNarration.Text);
        }
        /// <summary>
        /// Copies the selected account into the box named by tcClientCode: an empty value or
        /// ctxtFromClient fills the main account and its name, ctxtIncomeClient fills the income
        /// account and its name, and the four GST names fill their code boxes. The window is
        /// hidden, not closed, so it can be reused.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    Model.getClientlisttable loBud = (mSearchBox.GridControl.SelectedItem as Model.getClientlisttable);
                    if (string.IsNullOrWhiteSpace(tcClientCode) || tcClientCode == "ctxtFromClient")
                    {
                        ctxtFromClient.Text = loBud.OOWNCODE;
                        txtAccName.Text = loBud.FIBSACCT;
                    }
                    else if (string.IsNullOrWhiteSpace(tcClientCode) || tcClientCode == "ctxtIncomeClient")
                    {
                        ctxtIncomeClient.Text = loBud.OOWNCODE;
                        txtIncomeAccName.Text = loBud.FIBSACCT;
                    }
                    else if (tcClientCode == "ctxtGCST")
                        ctxtGCST.Text = loBud.OOWNCODE;
                    else if (tcClientCode == "ctxtSGST")
                        ctxtSGST.Text = loBud.OOWNCODE;
                    else if (tcClientCode == "ctxtIGST")
                        ctxtIGST.Text = loBud.OOWNCODE;
                    else if (tcClientCode == "ctxtUGST")
                        ctxtUGST.Text = loBud.OOWNCODE;

                    mSearchBox.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Removes the radio handler that Searchrecord attaches on each opening, and detaches and
        /// reattaches SearchDone so the next search still reports its selection.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= mSearchBox_SearchDone;
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.SearchDone += mSearchBox_SearchDone;
        }

        /// <summary>
        /// Clears the target box name, requests the client list with the clicked search edit's
        /// name, and opens the dialog at once. The loading panel shows until
        /// mClient_getClientListCompleted supplies rows and sets tcClientCode.
        /// </summary>
        private void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            tcClientCode = string.Empty;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getClientListCompleted += new EventHandler<getClientListCompletedEventArgs>(mClient_getClientListCompleted);
            mClient.getClientListAsync(((MySearchEdit)sender).Name);
            Searchrecord();

        }

        /// <summary>
        /// Updates the firm combo text from the NSELECT flags. When every firm is selected, it
        /// shows the first firm's number; otherwise it lists the selected numbers, such as "01 ; 02
        /// ; ". When none are selected, the current company's firm is flagged again and the text is
        /// left as it was.
        /// </summary>
        private void cboFirm_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<InterestCalcSC> Selecteditem = listFirm.Where(p => p.NSELECT.Equals(true)).ToList();
            if (Selecteditem != null && Selecteditem.Count > 0)
            {

                if (Selecteditem.Count.Equals(listFirm.Count))
                {
                    cboFirm.Text = listFirm[0].CFIRMNUM;
                }

                else
                {
                    string Firm = string.Empty;
                    foreach (InterestCalcSC lost in Selecteditem)
                    {
                        Firm = Firm + lost.CFIRMNUM + " ; ";
                    }
                    cboFirm.Text = Firm;
                    Firm = null;
                }
            }
            else
            {
                listFirm.Single(x => x.CFIRMNUM == CurrentCompany.Firmnumber).NSELECT = true;
            }
            Selecteditem = null;
        }
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            cboBranch.IsEnabled = false;
        }

        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            // Each uncheck requests the branch list again; the reply binds the combo and
            // preselects its first branch.
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getIntCalcBranchCompleted += mClient_getIntCalcBranchCompleted;
            mClient.getIntCalcBranchAsync();
            cboBranch.IsEnabled = true;
        }

        private void chkProduct_Checked(object sender, RoutedEventArgs e)
        {
            cboProduct.IsEnabled = false;
        }

        private void chkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            // Each uncheck reloads the product list; the reply binds it and shows the first
            // product code.
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getIntCalcProductCompleted += mClient_getIntCalcProductCompleted;
            mClient.getIntCalcProductAsync();
            cboProduct.IsEnabled = true;
        }

        /// <summary>
        /// Flags every loaded firm and disables the combo. If the firm list was never loaded, the
        /// combo text simply shows the company's firm number. Ok_Click sends only the company firm
        /// whenever this box is checked.
        /// </summary>
        private void chkFirm_Checked(object sender, RoutedEventArgs e)
        {
            if (listFirm != null)
            {
                if (listFirm.Count > 0)
                {
                    listFirm.ForEach(x => x.NSELECT = true);
                    listFirm.Single(x => x.CFIRMNUM == CurrentCompany.Firmnumber).NSELECT = true;
                    cboFirm.IsEnabled = false;
                }
            }
            else
                cboFirm.Text = CurrentCompany.Firmnumber;
        }

        private void chkFirm_Unchecked(object sender, RoutedEventArgs e)
        {
            // Loads the firm list; the reply flags the current company's firm as the default
            // selection.
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getIntCalcFirmCompleted += mClient_getIntCalcFirmCompleted;
            mClient.getIntCalcFirmAsync();
            cboFirm.IsEnabled = true;
        }


        private void ctxtFromClient_LostFocus(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// Looks up the name for the typed account code when the name box gains focus.
        /// </summary>
        private void txtAccName_GotFocus(object sender, RoutedEventArgs e)
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getClientNameCompleted += mClient_getClientNameCompleted;
            mClient.getClientNameAsync(ctxtFromClient.Text);
        }

        /// <summary>
        /// Re-enables the name box so its GotFocus lookup can run again after a code change.
        /// </summary>
        private void ctxtFromClient_GotFocus(object sender, RoutedEventArgs e)
        {
            txtAccName.IsEnabled = true;

        }

        /// <summary>
        /// A non-empty name fills the name box and locks it. An empty reply warns "Account Code Not
        /// Found", clears the name and leaves the box editable.
        /// </summary>
        void mClient_getClientNameCompleted(object sender, getClientNameCompletedEventArgs e)
        {
            mClient.getClientNameCompleted -= mClient_getClientNameCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                string tcClientName = e.Result.ToString();
                if (!string.IsNullOrEmpty(tcClientName))
                {
                    txtAccName.Text = tcClientName;
                    txtAccName.IsEnabled = false;
                }
                else
                {
                    MessageHelper.Show("Account Code Not Found", Title, ctxtFromClient);
                    txtAccName.Text = "";
                    txtAccName.IsEnabled = true;

                }
                tcClientName = null;
            }
        }

        /// <summary>
        /// Rebinds the firm combo and flags the current company's firm. This expects exactly one
        /// firm row with that number in the reply.
        /// </summary>
        void mClient_getIntCalcFirmCompleted(object sender, getIntCalcFirmCompletedEventArgs e)
        {
            IsLoading = false;
            listFirm = new List<InterestCalcSC>();
            mClient.getIntCalcFirmCompleted -= mClient_getIntCalcFirmCompleted;
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<InterestCalcSC>>(e.Result, out listFirm, true))
            {
                if (listFirm.Count > 0)
                {
                    cboFirm.ItemsSource = listFirm;
                    listFirm.Single(x => x.CFIRMNUM == CurrentCompany.Firmnumber).NSELECT = true;
                }
            }
        }
        /// <summary>
        /// Binds the branch list and shows the first branch code; an empty reply leaves the combo
        /// unbound.
        /// </summary>
        void mClient_getIntCalcBranchCompleted(object sender, getIntCalcBranchCompletedEventArgs e)
        {
            IsLoading = false;
            listBranch = new List<GetBranchMaster>();
            mClient.getIntCalcBranchCompleted -= mClient_getIntCalcBranchCompleted;
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<GetBranchMaster>>(e.Result, out listBranch, true))
            {
                if (listBranch.Count > 0)
                {
                    cboBranch.ItemsSource = listBranch;
                    cboBranch.Text = listBranch[0].BRANCHCODE;
                }
            }
        }

        /// <summary>
        /// Binds the product list and shows the first product's code; an empty reply leaves the
        /// combo unbound.
        /// </summary>
        void mClient_getIntCalcProductCompleted(object sender, getIntCalcProductCompletedEventArgs e)
        {
            IsLoading = false;
            listProduct = new List<GetProductMaster>();
            mClient.getIntCalcProductCompleted -= mClient_getIntCalcProductCompleted;
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<GetProductMaster>>(e.Result, out listProduct, true))
            {
                if (listProduct.Count > 0)
                {
                    cboProduct.ItemsSource = listProduct;
                    cboProduct.Text = listProduct[0].NPRODUCTCODE.ToString();
                }
            }

        }

        /// <summary>
        /// Hides the loading panel, stores the decoded accounts for the radio filter, and records
        /// the reply's UserState as the target box name.
        /// </summary>
        void mClient_getClientListCompleted(object sender, getClientListCompletedEventArgs e)
        {
            mSearchBox.GridControl.ShowLoadingPanel = false;
            mClient.getClientListCompleted -= mClient_getClientListCompleted;
            listClient = new List<getClientlisttable>();
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClient, true))
            {
                tcClientCode = Convert.ToString(e.UserState);
                mSearchBox.ItemsSource = listClient;
            }
        }
        /// <summary>
        /// Handles the calculation reply in one of two shapes. With GST interest details (a zip
        /// name that decodes), the detail rows fill grIntCal, the journal rows open in a new Jv
        /// Import tab, and the first result list fills grExpCl. Otherwise the second result list
        /// fills grExpCl, and the file details drive an optional Payment Import tab and a zip save
        /// prompt.
        /// </summary>
        void mClient_InterestCalcCompleted(object sender, InterestCalcCompletedEventArgs e)
        {


            IsLoading = false;
            mClient.InterestCalcCompleted -= mClient_InterestCalcCompleted;
            List<ListContainer> lsItem = null;
            List<clsZipFile> lstzip = null;
            if (DeCompressor.ErrorHandle(e.Error) && e.GstIntDet != null && !string.IsNullOrWhiteSpace(e.GstIntDet.ZipName)
                && DeCompressor.Execute<List<clsZipFile>>(e.GstIntDet, out lstzip, true))
            {
                // The detail rows are unpacked from the zip entries in the GstIntDet payload.
                grIntCal.ItemsSource = DeCompressor.DeSerializeLarge<InterestCalcGridSC>(lstzip, true);

                List<ScJvImport> loJvFileImport = new List<ScJvImport>();
                DeCompressor.Execute<List<ScJvImport>>(e.JvImport, out loJvFileImport, false);
                // A new import tab is added on every run that returns this shape; earlier tabs are
                // not reused.
                loJvobj = new PaymentImport(null as List<object>, "ImportUtil742", "", null, false);
                AddTabItem(loJvobj, "Jv Import");
                loJvobj.grdPaymentImport.ItemsSource = loJvFileImport;

                DeCompressor.Execute(e.Result, out lsItem, false);
                grExpCl.ItemsSource = DeCompressor.Execute<List<InterestCalcGridSC>>(lsItem[0].ListItem);
                return;

            }
            else if (DeCompressor.ErrorHandle(e.Error) && e.Result != null
                && DeCompressor.Execute<List<ListContainer>>(e.Result, out lsItem, false))
            {
                /*Load data into Grid start*/
                grExpCl.ItemsSource = DeCompressor.Execute<List<InterestCalcGridSC>>(lsItem[1].ListItem);
                /*Load data into Grid end*/

                /*Save file from memory stream start*/
                if (e.vFileDetail != null)
                {
                    // The Payment Import tab opens only when "File Generation" is among the chosen
                    // criteria and file bytes were returned.
                    if (cboSelectionCriteria.Text.Contains("File Generation") && lsItem[0].ListItem != null)
                    {
                        byte[] lb_Data = null;
                        lb_Data = lsItem[0].ListItem;
                        loJvobj = new PaymentImport(lb_Data, "ImportUtil742", true, null);
                        AddTabItem(loJvobj, "Payment Import");
                    }
                    if (MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog writer = new SaveFileDialog();
                        writer.DefaultExt = "*.zip";
                        writer.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        // Suggests the server's zip name with ".dat" replaced by ".Zip", so
                        // "Int.dat" becomes "Int.Zip".
                        writer.FileName = e.vFileDetail.ZipName.Replace(".dat", ".Zip");
                        writer.FilterIndex = 1;
                        if (writer.ShowDialog() == true)
                        {
                            BinaryWriter BinWriter = new BinaryWriter(writer.OpenFile());
                            BinWriter.Write(e.vFileDetail.ZipStream);
                            BinWriter.Close();
                            var result = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            // If the confirmation returns OpenFile, the saved zip is unpacked and
                            // opened.
                            if (result == ErrorWindow.Result.OpenFile)
                            {
                                DeCompressor.UnZipFileOpen(writer.FileName);
                            }
                            // The narration boxes are locked once the file has been saved;
                            // SetNarration unlocks them again.
                            txtNarr1.IsEnabled = false;
                            txtNarr2.IsEnabled = false;
                            txtNarr3.IsEnabled = false;
                            txtNarr4.IsEnabled = false;
                        }
                    }
                }
                else
                {
                    // No file details means no data matched the criteria.
                    MessageHelper.Show("No Details Exist For Selected Criteria");
                    IsLoading = false;
                    return;
                }
                /*Save file from memory stream end*/
            }

        }

        /// <summary>
        /// Applies role rights, then fills the combos from the reply's containers in fixed order: 0
        /// exchanges, 1 narrations, 2 voucher series, 3 states, and 4 saved settings. The fixed
        /// lists are reset first, so a failed reply leaves them empty, not null.
        /// </summary>
        private void mClient_getDetailsCompleted(object sender, getDetailsCompletedEventArgs e)
        {

            IsLoading = false;
            mClient.getDetailsCompleted -= mClient_getDetailsCompleted;
            List<ListContainer> lsItem = new List<ListContainer>();
            /*save button check for roll rights start*/

            if (e.RoleButton != null)
            {
                // The first role flag enables or disables the PrintByCA button.
                if (e.RoleButton.Count > 0)
                    ActControl.EnableButton(ButtonType.PrintByCA, Convert.ToBoolean(e.RoleButton[0]));
            }

            /*save button check for roll rights end*/
            listExchange = new List<getExchangemaster>();
            listVoucherSer = new List<getSeriesmaster>();
            listNarr = new List<InterestCalcSC>();
            listClient = new List<getClientlisttable>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lsItem, true))
            {
                listExchange = DeCompressor.Execute<List<getExchangemaster>>(lsItem[0].ListItem);
                listNarr = DeCompressor.Execute<List<InterestCalcSC>>(lsItem[1].ListItem);
                listVoucherSer = DeCompressor.Execute<List<getSeriesmaster>>(lsItem[2].ListItem);
                cboStateLookup.ItemsSource = DeCompressor.Execute<List<StateSC>>(lsItem[3].ListItem);
                // The first state is preselected; Ok_Click sends the selected state's code.
                cboStateLookup.SelectedIndex = 0;

                if (listExchange.Count > 0)
                    cboExchange.ItemsSource = listExchange;
                if (listVoucherSer.Count > 0)
                {
                    cboVouSeries.ItemsSource = listVoucherSer;
                    cboVouSeries.SelectedIndex = 0;
                }

                if (listNarr.Count > 0)
                {
                    cboNarration.ItemsSource = listNarr;
                    cboNarration.ValueMember = "CNARRCODE";
                    cboNarration.DisplayMember = "CNARRCODE";
                }
                // Settings are restored only when the saved-layout container holds bytes;
                // otherwise the defaults set in the constructor and FillData remain.
                if (lsItem[4].ListItem != null && lsItem[4].ListItem.Length >0)
                {
                    _benoperation = ServerSerialization.Client.Deserialize(lsItem[4].ListItem) as Model.benoperation;
                   
                    AssignSetting();
                }

            }
            lsItem = null;

        }
        /// <summary>
        /// Copies saved values back into the form: the criteria text, the interest-change threshold
        /// and the market text. Fields that are null are skipped, so older saves with missing
        /// values keep the current defaults.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                if (_benoperation.tcselection != null)
                {
                    // Only the text is restored here; the option flags follow from it at the next
                    // popup close or in Ok_Click.
                    cboSelectionCriteria.Text = _benoperation.tcselection;
                }

                if (_benoperation.tcstate != null)
                {
                    List<StateSC> loo = (List<StateSC>)cboStateLookup.ItemsSource;
                    foreach (var item in _benoperation.tcstate)
                    {
                        var moo = loo.Where(x => x.cstate == item.cstate).FirstOrDefault();
                        if (moo != null)
                            moo.cstate = item.cstate;
                    }

                }
                if (_benoperation.tcChngIntAbove != null)
                    txtChngIntAbove.Text = _benoperation.tcChngIntAbove;

                if (_benoperation.tcmarkettype != null)
                    cboallmarkets.Text = _benoperation.tcmarkettype;

            }

        }
        /// <summary>
        /// Switches to an alphabetical range: shows the From and To layout, hides the name and UDS
        /// layouts, and clears their entries so only one selection mode is sent.
        /// </summary>
        private void chkAlphSele_Checked(object sender, RoutedEventArgs e)
        {
            this.lyAlpha.Visibility = System.Windows.Visibility.Visible;
            this.lyAccName.Visibility = this.lyAccUDS.Visibility = System.Windows.Visibility.Collapsed;
            txtFromName.Text = string.Empty;
            txtToName.Text = string.Empty;
            txtUdsSelection.Text = string.Empty;
        }

        /// <summary>
        /// Clears the range and lets chkRangeUDS_SelectedIndexChangedHandler restore either the
        /// name layout or the UDS layout.
        /// </summary>
        private void chkAlphSele_Unchecked(object sender, RoutedEventArgs e)
        {

            this.txtFrom.Text = this.txtTo.Text = string.Empty;
            this.lyAlpha.Visibility = System.Windows.Visibility.Collapsed;
            chkRangeUDS_SelectedIndexChangedHandler(null);
        }

        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            // "From" starts a new name range, so LoadUDSWindow clears both name boxes; "To" and
            // "UDS" keep them.
            LoadUDSWindow("From");
        }

        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("To");
        }

        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("UDS");
        }

        /// <summary>
        /// UDS shows the UDS list and clears the name range; any other choice shows the name range
        /// and clears the UDS text. The alphabetical layout is hidden in both cases.
        /// </summary>
        private void chkRangeUDS_SelectedIndexChangedHandler(object SelectedOption)
        {
            
            this.lyAlpha.Visibility = System.Windows.Visibility.Collapsed;
            if(chkRangeUDS.SelectedItem=="UDS")
            {
                this.lyAccUDS.Visibility = System.Windows.Visibility.Visible;
                this.lyAccName.Visibility = System.Windows.Visibility.Collapsed;
                this.txtFromName.Text = string.Empty;
                this.txtToName.Text = string.Empty;
            }
            else
            {
                this.txtUdsSelection.Text = string.Empty;
                this.lyAccUDS.Visibility = System.Windows.Visibility.Collapsed;
                this.lyAccName.Visibility = System.Windows.Visibility.Visible;
            }
           
        }

        /// <summary>
        /// Prepares the client picker: clears the UDS text, keys selections by CCLIENTCODE, starts
        /// with an empty selection dictionary so earlier ticks do not carry over, and regenerates
        /// columns for the current mode. The radio handler attached here is removed by SearchDone
        /// or Closed.
        /// </summary>
        private void LoadUDSWindow(string vButtonName)
        {
            if (vButtonName == "From")
            {
                this.txtFromName.Text = string.Empty;
                this.txtToName.Text = string.Empty;
            }
            this.txtUdsSelection.Text = string.Empty;
            lo_UdsWnd.msUniqueColumn = "CCLIENTCODE";
            lo_UdsWnd.molSelectedItems = new Dictionary<string, object>();
            lo_UdsWnd.FlowDirection = FlowDirection.LeftToRight;
            lo_UdsWnd.RadioButtonChecked += new EventHandler(lo_UdsWnd_RadioButtonChecked);
            UDSGridColumnGenerator();
            lo_UdsWnd.ShowDialog();
        }
        /// <summary>
        /// Chooses picker columns by mode. UDS adds a tickable Select column bound to NSelect,
        /// which lo_UdsWnd_SearchDone reads. If neither mode is selected, empty strings are passed
        /// to Generate.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                string vsColumnName = string.Empty;
                string vsField = string.Empty;
                string vsWidth = string.Empty;
                string vsFixed = string.Empty;
                string vsType = string.Empty;
                string vsVisible = string.Empty;
                SearchBox objSearch = new SearchBox();
                lo_UdsWnd.Columns.Clear();
                lo_UdsWnd.Title = "Client Master Uds Window";
                objSearch.GridView.ShowGroupPanel = false;




                if (chkRangeUDS.SelectedItem == "UDS")
                {
                    vsColumnName = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Sub Family Code";
                    vsWidth = "70|90|300|100|100|100|100";
                    vsField = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBFAMILY";
                    vsVisible = "Y|Y|Y|Y|Y|Y|Y";
                    vsFixed = "N|N|N|N|N|N|N";
                    vsType = "K|C|C|C|C|C|C";
                }
                if (chkRangeUDS.SelectedItem == "Range")
                {
                    vsColumnName = "Client Code|Client Name|Branch Code|Terminal Code|Family Code|Sub Family";
                    vsWidth = "90|300|100|100|100|100";
                    vsField = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBFAMILY";
                    vsVisible = "Y|Y|Y|Y|Y|Y";
                    vsFixed = "N|N|N|N|N|N";
                    vsType = "C|C|C|C|C|C";
                }

                objSearch.Generate(vsColumnName, vsField, vsVisible, vsWidth, vsType, vsFixed, lo_UdsWnd.GridControl);
                vsType = null;
                vsFixed = null;
                vsVisible = null;
                vsField = null;
                vsWidth = null;
                vsColumnName = null;
                objSearch = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        private void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // Range mode: the first pick fills From. Later picks fill To, but only when
                    // the picked name does not sort before From; "Alpha" picked after From "Beta"
                    // is rejected and To is cleared.
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        GetClientMaster loBud = (lo_UdsWnd.GridControl.SelectedItem as GetClientMaster);
                        if (txtFromName.Text == string.Empty)
                        {
                            txtFromName.Text = loBud.FIBSACCT;
                        }
                        else if (txtFromName.Text != null)
                        {
                            if (String.Compare(txtFromName.Text, loBud.FIBSACCT) > 0)
                            {
                                MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                txtToName.Text = string.Empty;
                            }
                            else
                            {
                                txtToName.Text = loBud.FIBSACCT;
                            }
                        }
                    }
                    else if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        // UDS mode: gathers every stored row across the selection dictionary and
                        // keeps the ticked ones' client codes. Codes are appended with a single
                        // comma between entries, so existing "A1" plus picks B2 and C3 gives
                        // "A1,B2,C3", and existing "A1," gives the same result.
                        string tcUdsSelection = "";
                        IList<GetClientMaster> erty = new List<GetClientMaster>();
                        for (short i = 0; i < lo_UdsWnd.molSelectedItems.Count; i++)
                        {
                            KeyValuePair<string, object> kvp = lo_UdsWnd.molSelectedItems.ElementAt(i);

                            foreach (var obj in (IList<object>)kvp.Value)
                            {
                                erty.Add(obj as GetClientMaster);
                            }
                        }

                        foreach (GetClientMaster rtr in erty)
                        {
                            if (rtr.NSelect)
                            {
                                tcUdsSelection = tcUdsSelection + rtr.OOWNCODE + ",";
                            }
                        }
                        if (tcUdsSelection.Length > 0)
                        {
                            if (txtUdsSelection.Text == string.Empty) { txtUdsSelection.Text = tcUdsSelection.Substring(0, tcUdsSelection.Length - 1); }
                            else
                            {
                                if (txtUdsSelection.Text.EndsWith(","))
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + tcUdsSelection.Substring(0, tcUdsSelection.Length - 1);
                                }
                                else
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + "," + tcUdsSelection.Substring(0, tcUdsSelection.Length - 1);
                                }
                            }
                        }
                        erty.Clear();
                        tcUdsSelection = "";

                    }
                 
                    // Hides the picker for reuse, clears its data context and removes the radio
                    // handler attached in LoadUDSWindow.
                    lo_UdsWnd.Hide();
                    completedWork = false;
                    lo_UdsWnd.DataContext = null;
                    lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Turns the clicked caption into a SQL condition on the account name and reloads the
        /// picker rows. "Refresh" and "Confirm" are ignored, "All" adds no condition, "0-9" keeps
        /// names whose first character's code lies outside 65 to 90 (upper-case A to Z), and a
        /// letter such as "B" gives "And ldfibs.fibsacct like 'B%'" with quotes doubled.
        /// </summary>
        private void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcMainstring = string.Empty;
                lo_UdsWnd.DataContext = null;
                var asf = ((ContentControl)sender).Content.ToString();
                if (asf != "Refresh" && asf != "Confirm")
                {
                    if (asf == "All")
                        tcMainstring = string.Empty;
                    else if (asf == "0-9")
                        tcMainstring = " And (ascii(substr(ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(ldfibs.fibsacct, 1,1)) > 90) ";
                    else
                        tcMainstring = tcMainstring + "And ldfibs.fibsacct like '" + asf.Replace("'", "''") + "%'";

                    GetClientData(tcMainstring);
                }
            }
            catch (Exception ex)
            {
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Requests client rows matching the condition; the reply goes to
        /// mClient_getClientlisttableCompleted.
        /// </summary>
        private void GetClientData(string tcMainStr)
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getClientlisttableCompleted += mClient_getClientlisttableCompleted;
            mClient.getClientlisttableAsync(tcMainStr);
        }
        /// <summary>
        /// The picker rows are replaced only when the reply decodes; otherwise they stay as they
        /// were.
        /// </summary>
        private void mClient_getClientlisttableCompleted(object sender, getClientlisttableCompletedEventArgs e)
        {
            List<GetClientMaster> loUdsList = new List<GetClientMaster>();
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<GetClientMaster>>(e.Result, out loUdsList, true))
            {
                lo_UdsWnd.ItemsSource = loUdsList;
            }
            loUdsList = null;
        }
        /// <summary>
        /// Hides the picker, removes the per-opening radio handler, and detaches and reattaches
        /// SearchDone so the next opening still reports its result.
        /// </summary>
        private void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.Hide();
            lo_UdsWnd.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
            lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
            lo_UdsWnd.SearchDone += new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
        }
        public string GetTitle()
        {
            return "Interest Calculation Journal Entries";
        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Control that receives focus when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return cboInterestCalc; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Detaches the control, search window and service handlers, aborts the current service
        /// client, and clears list and control references. Item sources and member bindings are
        /// cleared before each combo reference is nulled, because the combos are used again after
        /// their handlers are removed.
        /// </summary>
        public void Dispose()
        {
            this.chkAlphSele.Checked -= chkAlphSele_Checked;
            this.chkAlphSele.Unchecked -= chkAlphSele_Unchecked;
            this.chkBranch.Checked -= chkBranch_Checked;
            this.chkBranch.Unchecked -= chkBranch_Unchecked;
            this.chkProduct.Checked -= chkProduct_Checked;
            this.chkProduct.Unchecked -= chkProduct_Unchecked;
            this.chkFirm.Checked -= chkFirm_Checked;
            this.chkFirm.Unchecked -= chkFirm_Unchecked;
            this.cboNarration.LostFocus -= cboNarration_LostFocus;
            this.cboNarration.PopupClosed -= cboNarration_PopupClosed;
            this.ctxtFromClient.SearchClicked -= ctxtFromClient_SearchClicked;
            this.cboFirm.PopupClosed -= cboFirm_PopupClosed;
            this.cboSelectionCriteria.PopupClosed -= cboSelectionCriteria_PopupClosed;

            this.ctxtFromClient.LostFocus -= ctxtFromClient_LostFocus;
            this.txtAccName.GotFocus -= txtAccName_GotFocus;
            this.ctxtFromClient.GotFocus -= ctxtFromClient_GotFocus;
            _Criteria = null;
            _CurrActionControl = null;
            ActControl = null;
            this.DataContext = null;
            this.Content = null;
            MainLayout = null;
            lstShortcutInfo = null;
            if (mClient != null)
            {
                // Aborts any request still running before its completion handlers are removed.
                mClient.Abort();
                mClient.InterestCalcCompleted -= mClient_InterestCalcCompleted;
                mClient.getClientNameCompleted -= mClient_getClientNameCompleted;
                mClient.getIntCalcFirmCompleted -= mClient_getIntCalcFirmCompleted;
                mClient.getIntCalcBranchCompleted -= mClient_getIntCalcBranchCompleted;
                mClient.getIntCalcProductCompleted -= mClient_getIntCalcProductCompleted;
                mClient.getClientListCompleted -= mClient_getClientListCompleted;
                mClient.getDetailsCompleted -= mClient_getDetailsCompleted;
                mClient = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= mSearchBox_SearchDone;
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mSearchBox.Closed -= mSearchBox_Closed;
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.dxSearchWindow = null;
                mSearchBox = null;
            }
            if (cboallmarkets != null)
            {
                cboallmarkets.KeyDown -= cboallmarkets_KeyDown;
                cboallmarkets.SelectedIndexChanged -= cboallmarkets_SelectedIndexChanged;
                cboallmarkets = null;
            }
            if (cboProduct != null)
            {
                cboProduct.PopupClosed -= cboProduct_PopupClosed;
                cboProduct = null;
            }
            if (grIntCal != null)
            {
                grIntCal.Columns.Clear();
                grIntCal.ItemsSource = null;
                grIntCal = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader = null;
            }
            listFirm = null;
            listExchange = null;
            listBranch = null;
            listProduct = null;
            listNarr = null;
            listVoucherSer = null;
            listClient = null;
            mSearchBox = null;
            _Selectioncrit = null;
            grdColumnGenerate = null;
            lnProductInterest = 0;
            lnFileGen = 0;
            lnIgnoreFamily = 0;
            lnCreditInterest = 0;
            tnMarkettype = 0;
            lnSetOffCashAcc = 0;
            lnExcludeDerivative = 0;
            lnSetOffExch = 0;
            lnIgnoreInactive = 0;
            tcBlockomgeo = null;

            app = null;
            btnFromName = btnToName = btnUDS = null;

            // Bindings are cleared while the combos are still referenced; the references
            // themselves are nulled below.
            cboNarration.ItemsSource = null;
            cboBranch.ItemsSource = null;
            cboVouSeries.ItemsSource = null;
            cboFirm.ItemsSource = null;

            cboNarration.DisplayMember = null;
            cboBranch.DisplayMember = null;
            cboVouSeries.DisplayMember = null;

            cboNarration.ValueMember = null;
            cboBranch.ValueMember = null;
            cboVouSeries.ValueMember = null;


            cboNarration = null;
            cboBranch = null;
            cboVouSeries = null;
            cboFirm = null;
            cboInterestFreq.Items.Clear();
            cboInterestCalc.Items.Clear();
            cboExchange.ItemsSource = null;
            cboInterestFreq.ItemsSource = null;
            cboInterestCalc.ItemsSource = null;

            cboSelectionCriteria.ItemsSource = null;
            cboSelectionCriteria.DisplayMember = null;
            cboSelectionCriteria.ValueMember = null;

            cboStateLookup.ItemsSource = null;
            cboStateLookup.DisplayMember = null;
            cboStateLookup.ValueMember = null;


            cboStateLookup = null;
            cboInterestCalc = null;
            cboSelectionCriteria = null;
            cboInterestFreq = null;
            cboExchange = null;
            chkAlphSele = null;
            chkBranch = null;
            chkFirm = null;
            chkGCST = null;
            chkProduct = null;
            chkRangeUDS = null;

            ctxtFromClient = null;
            ctxtIncomeClient = null;
            ctxtIGST = null;
            ctxtGCST = null;
            ctxtSGST = null;
            ctxtUGST = null;

            deStartDate = null;
            deJVDate = null;
            deEndDate = null;

            grpProduct = null;
            grpGCST = null;
            grpFirm = null;
            grpBranch = null;
            grpAccout = null;
            lo_UdsWnd = null;
            grVwIntCal = null;
            lyAlpha = null;
            lyAccUDS = lyAccName = null;
            lblproduct = null;
            lblfirm = null;
            lblbranch = null;
            lytUdsRange = null;
            lytToName = null;
            lytTo = null;
            lytFromName = null;
            lytFrom = null;
            tcClientCode = null;
            tcMainstring = null;
            txtUdsSelection = null;
            txtToName = null;
            txtFromName = null;
            txtNarr4 = null;
            txtNarr3 = null;
            txtNarr2 = null;
            txtNarr1 = null;
            txtIncomeAccName = null;
            txtTo = null;
            txtFrom = null;
            txtChngIntAbove = null;
            txtAccName = null;
            loJvobj = null;

        }
        #endregion
    }

}
