/*
 * Lets the user pick a bank receipt file, uploads it to a server handler, and has the utility
 * service convert it into receipt entries that are shown in a grid. From there the rows can be
 * passed to a receipt import tab or exported to Excel. The constructor builds the grid columns,
 * starts an asynchronous load of the lookup lists, and wires the toolbar callbacks. Ok runs the
 * chain: file dialog, then UploadFile, then the upload-completed handler, which copies the option
 * checkboxes into param and calls GetBankReceiptDataAsync, then the completed handler, which fills
 * mList and _SCReceipttImport. param, the BankRecFileSC bound as mainlayout's DataContext, is the
 * shared state that bindings and handlers write into and that is sent to the service.
 */
using AppControls;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.GeneralUtilities.Export;
using FenraTo.Import;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.UtilityServiceProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Threading;
using TalteTra;
using System.Reflection;

namespace FenraTo.GeneralUtilities.Export
{
    public partial class BankRecFile : BaseControl, IBaseControl, IComponentConnector, IStyleConnector
    {
        /// <summary>
        /// Reads and writes the DataContext of mainlayout; the getter yields null whenever that
        /// DataContext is not a BankRecFileSC, so handlers that touch param rely on the assignment
        /// made at the end of the constructor.
        /// </summary>
        public BankRecFileSC param
        {
            get { return mainlayout.DataContext as BankRecFileSC; }
            set { mainlayout.DataContext = value; }
        }

        /// <summary>
        /// The service clients are recreated on each call that uses them; Dispose aborts and
        /// detaches loUtility and mOptionHistory, but not mClient.
        /// </summary>
        UtilityServiceClient loUtility = null;
        AddonServiceClient mOptionHistory = null;
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// These six pipe-delimited strings run in parallel and are read position by position by
        /// SearchBox.Generate, so each must hold the same number of entries (eleven in
        /// GridColumngenerator).
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcNarratcode = string.Empty;
        /// <summary>
        /// Holds the latest account search result; its first entry supplies the default
        /// missing-transfer code and account name.
        /// </summary>
        List<GetSetupAccountsSearch> ListSearchComp = null;

        /// <summary>
        /// Holds only the short file name returned by UploadFile, not the full path, and is the
        /// name handed to GetBankReceiptDataAsync once the upload completes.
        /// </summary>
        string lcFileName = string.Empty;
        string sRepHdr = string.Empty;
        string tcFiletoimport = string.Empty;
        List<GetProductMaster> lstProduct = null;
        List<getExchangemaster> lstExch = null;
        List<getSeriesmaster> lstSeries = null;
        List<getNarrationmaster> lstNarration = null;
        /// <summary>
        /// Holds the latest service results; mList backs grSecond, and _SCReceipttImport is what
        /// ExportClick passes on to the import tab.
        /// </summary>
        List<ListContainer> mContainer = new List<ListContainer>();
        List<BankRecFileSC> mList = new List<BankRecFileSC>();
        List<ScReciptImport> _SCReceipttImport = new List<ScReciptImport>();
        SearchBox grdcolumnGenerate = null;
        Microsoft.Win32.OpenFileDialog objDialog = null;
        UploadControl UploadVar1 = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Set by SearchClick_Click so that the next search result rebinds the account dropdown;
        /// nothing shown resets it, so it stays true for the life of the control after the first
        /// click.
        /// </summary>
        bool IsRefresh = false;
        /// <summary>
        /// Columns are generated before any data arrives, and FillDetails only starts the lookup
        /// load, so its completion handler runs later on the dispatcher, after param has been
        /// assigned here.
        /// </summary>
        public BankRecFile()
        {
            InitializeComponent();
            GridColumngenerator();
            FillDetails();
            CrudCall();
            ShortCutBind();
            param = new BankRecFileSC();
        }

        /// <summary>
        /// Each toolbar delegate returns true; InfoClick returns nothing, so it is wrapped in a
        /// lambda to fit the bool-returning delegate.
        /// </summary>
        void CrudCall()
        {
            btnBasic.OkFunc = OkClick;
            btnBasic.ExportToExcelFunc = ExcelClick;
            btnBasic.ExportFunc = ExportClick;
            btnBasic.SampleFileFunc = CommandSampleFile;
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// The sample file key is built from the bank type text, e.g. bank type "X" gives
        /// "BankFile-X", and is sent together with the file type text and this control as user
        /// state.
        /// </summary>
        bool CommandSampleFile()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync("BankFile-" + ccboBankType.Text, ccboFileType.Text, this);
            return true;
        }

        #region **************** Export Files ****************

        /// <summary>
        /// Only has data after a successful GetBankReceiptData call has filled _SCReceipttImport;
        /// the rows are boxed to objects and opened in a new PaymentImport tab, otherwise a message
        /// is shown. Any exception is logged, and true is still returned.
        /// </summary>
        bool ExportClick()
        {
            try
            {
                if (_SCReceipttImport != null && _SCReceipttImport.Count > 0)
                {
                    var objPaymentImport = new PaymentImport(_SCReceipttImport.Cast<object>().ToList<object>(), "ImportUtil744", "", null, false);
                    this.AddTabItem(objPaymentImport, "Receipt Entry Import");

                }
                else
                    MessageBox.Show("No Data Found to Export", "Export");
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); }
            return true;
        }

        #endregion

        #region *********** Create Columns for Grid *************

        /// <summary>
        /// Position i in each string describes column i, e.g. position 6 gives header "Credit
        /// Amount", field NCRAMOUNT, width 100 and type N2. Adding a column means appending to all
        /// six strings in the same position. Only grSecond receives columns; grfirst is just
        /// cleared.
        /// </summary>
        public void GridColumngenerator()
        {
            try
            {
                grfirst.Columns.Clear();
                grSecond.Columns.Clear();
                grdcolumnGenerate = new SearchBox();
                lcFieldHeader = "Voucher Date|Drawee Name|Client Code|Client Name|Entry ID|Credit Amount|S/F|Drawee Bank|Client Bank A/c|Cheque No.|Reasons-Description";
                lcColumnWidth = "80|200|80|200|110|100|60|150|150|100|400";
                lcFieldName = "DVOUCHERDATE|CDRAWEENAME|CCLIENTCODE|CCLIENTNAME|CENTRYID|NCRAMOUNT|CSF|CDRAWEEBANK|CACCOUNTNO|CCHEQUENO|CREASON";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcDataType = "D|C|C|C|C|N2|C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                grdcolumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grSecond, "", false, "", "");


            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); }
        }
        #endregion

        #region ****************** Bind Details  *********************

        /// <summary>
        /// The completion handler is subscribed before the async call so the result cannot arrive
        /// unobserved; IsLoading stays true until that handler runs.
        /// </summary>
        public void FillDetails()
        {
            IsLoading = true;
            loUtility = ServiceFactory.CreateUtilityServiceClient();
            loUtility.GetDetailsforBankRecFileCompleted += new EventHandler<GetDetailsforBankRecFileCompletedEventArgs>(loUtility_GetDetailsforBankRecFileCompleted);
            loUtility.GetDetailsforBankRecFileAsync(null);
            ccboRecVouSer.SelectedIndexChanged += new RoutedEventHandler(ccboRecVouSer_SelectedIndexChanged);
            this.ccboRevNarration.PopupClosed += ccboRevNarration_PopupClosed;
        }

        #endregion

        /// <summary>
        /// The first container item holds the account list. When IsRefresh is set, the dropdown is
        /// rebound and its first row is selected. In every non-empty result, the first account
        /// becomes the missing-transfer code and its name is shown. An empty or failed result
        /// leaves the previous values in place.
        /// </summary>
        void mClient_SearchSetupAccountMasterCompleted(object sender, SearchSetupAccountMasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> loContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer,true))
                {
                    ListSearchComp = DeCompressor.Execute<List<GetSetupAccountsSearch>>(loContainer[0].ListItem);
                    if (ListSearchComp != null && ListSearchComp.Count > 0)
                    {
                        if (IsRefresh)
                        {
                            this.txtAccCode.ItemsSource = ListSearchComp;
                            this.txtAccCode.SelectedIndex = 0;
                        }
                        param.tcMissingtransfercode = ListSearchComp[0].OOWNCODE;
                        this.txtAccName.Text = ListSearchComp[0].FIBSACCT;
                    }
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); }
        }
        #region **************** Export Button Click ****************

        /// <summary>
        /// Any file type may be chosen. The full path is kept in param.lcMainFileName, while
        /// lcFileName keeps FileInfo.Name, e.g. path "C:\data\rec.txt" gives "rec.txt". Cancelling
        /// the dialog leaves all state unchanged.
        /// </summary>
        bool OkClick()
        {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            UploadVar1 = new UploadControl();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            if (objDialog.ShowDialog() == true)
            {
                param.lcMainFileName = objDialog.FileName;
                if (string.IsNullOrEmpty(objDialog.FileName))
                    AppControls.MessageHelper.Show("01~ File cannot be Left Empty");
                else
                    lcFileName = UploadFile(new FileInfo(objDialog.FileName), objDialog.FileName, UploadVar1, "btnPath1");
            }
            return true;
        }

        #endregion

        #region ************* Excel Button Click ****************

        /// <summary>
        /// The option-history call is made before the export and its handler unsubscribes itself.
        /// The export only runs once grSecond has an ItemsSource, which is set only when a
        /// conversion returned rows.
        /// </summary>
        bool ExcelClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("GeneralUtilities", "Export Utilities - Bank Receipt Files - Excel Click", 1419);
            sRepHdr = string.Empty;
            sRepHdr = "Bank Receipt File";
            if (grSecond.ItemsSource != null)
                ExportToExcel.ExportDataGrid(grSecond, "BankReceiptFile", "BankReceipt", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
            else
                MessageBox.Show("No Data Found", "Excel");
            return true;
        }

        #endregion

        #region ************Info Click - Headers ***********

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #endregion

        #region ******************* Short Cut *****************************

        /// <summary>
        /// Fills the shortcut help grid with two rows, one each for the Excel and Ok actions.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Export Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        #endregion

        #region *********************** File Upload Function ****************************

        /// <summary>
        /// The upload target is derived from the application's service URL by replacing
        /// "/service1.svc", e.g. ".../service1.svc" becomes ".../Handler/ImportHairCut.ashx".
        /// Handlers are subscribed on the UploadControl that OkClick creates fresh each time, so
        /// they do not pile up on one instance. The short name is returned as soon as StartUpload
        /// is called, or null if an exception is logged, and that value becomes lcFileName.
        /// </summary>
        string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                System.IO.Stream vStream = null;
                vStream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, vStream));
                UploadProgressBar.WebHandlerUri = new Uri(((App)(App.Current)).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                IsLoading = true;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); return null; }
        }

        #endregion

        /// <summary>
        /// Copies the chosen series code into param; a null selection makes the cast result null,
        /// and the resulting exception is only logged.
        /// </summary>
        private void ccboRecVouSer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                param.CSERIESCODE = (ccboRecVouSer.SelectedItem as getSeriesmaster).SERIESCODE.ToString();
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); }
        }

        #region *************************** File Uplod Support Methods ********************

        /// <summary>
        /// Shows the upload error and clears the busy state, so no conversion is requested.
        /// </summary>
        void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            AppControls.MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        /// <summary>
        /// lnImport is always 1 here. Each checkbox is sent as 0 or 1: Convert.ToInt32 on a boxed
        /// bool? gives 1 for true and 0 for false or null.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            IsLoading = false;
            int lnImport = 1;
            tcFiletoimport = string.Empty;
            loUtility = ServiceFactory.CreateUtilityServiceClient();
            IsLoading = true;
            param.NIGNORETHIRDPARTY = Convert.ToInt32(chkIg3PartCheq.IsChecked);
            param.tnAccountnumberpluscode = Convert.ToInt32(chkAcNo.IsChecked);
            param.tnUsebanknarration = Convert.ToInt32(chkUseBankNarr.IsChecked);
            param.tnUsebackofficecode = Convert.ToInt32(chkusebackofcode.IsChecked);
            param.tcReverseline1 = this.cTxtRevNarr1.Text;
            param.tcReverseline2 = this.cTxtRevNarr2.Text;
            param.tcReverseline3 = this.cTxtRevNarr3.Text;
            param.tcReverseline4 = this.cTxtRevNarr4.Text;
            // Purpose is required; without a selection, the busy state is cleared and the method
            // returns before any service call, so the uploaded file is not converted.
            var loPurpose = lePurpose.SelectedItem as Purposecode;
            if (loPurpose == null)
            {
                IsLoading = false;
                AppControls.MessageHelper.Show("01~ Purpose cannot be Left Empty");
                return;
            }
            param.tnPurpose = Convert.ToInt32(loPurpose.NCODE);
            // The completion handler removes itself on arrival, so subscribing here on each upload
            // adds only one handler per request.
            loUtility.GetBankReceiptDataCompleted += new EventHandler<GetBankReceiptDataCompletedEventArgs>(loUtility_GetBankReceiptDataCompleted);
            loUtility.GetBankReceiptDataAsync(lcFileName, lnImport, param);
        }

        #endregion

        /// <summary>
        /// Shows the account name of the selected bank code in the read-only name box.
        /// </summary>
        private void leBankCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (mylookupBankCode.SelectedItem != null)
            {
                var aa = mylookupBankCode.SelectedItem as getClientlisttable;
                txtBankname.EditValue = aa.FIBSACCT;
            }
        }

        /// <summary>
        /// Reloads the four reverse narration lines for the code typed or picked in the reverse
        /// narration combo.
        /// </summary>
        private void ccboRevNarration_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            FillNarration(this.ccboRevNarration.Text, "RevNarration");
        }

        /// <summary>
        /// Keeps lcNarratcode in step with the narration combo before filling the four narration
        /// lines.
        /// </summary>
        private void ccboNarration_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            lcNarratcode = this.ccboNarration.Text;
            FillNarration(lcNarratcode, "Narration");
        }

        /// <summary>
        /// Takes the first narration whose CODE equals the given code and copies its four lines
        /// into either the narration boxes or the reverse narration boxes. If nothing matches, the
        /// boxes keep their text, and an OptType other than the two names does nothing.
        /// lstNarration must already be loaded by the details callback.
        /// </summary>
        private void FillNarration(string lcNarratcode, string OptType = "Narration")
        {
            List<getNarrationmaster> list;
            if (OptType == "Narration")
            {
                list = lstNarration.Where(p => p.CODE.Equals(lcNarratcode)).ToList<getNarrationmaster>();
                if (list.Count > 0)
                {
                    this.cTxtNarr1.Text = list[0].NARRATION1;
                    this.cTxtNarr2.Text = list[0].NARRATION2;
                    this.cTxtNarr3.Text = list[0].NARRATION3;
                    this.cTxtNarr4.Text = list[0].NARRATION4;
                }
            }
            else if (OptType == "RevNarration")
            {
                list = lstNarration.Where(p => p.CODE.Equals(lcNarratcode)).ToList<getNarrationmaster>();
                if (list.Count > 0)
                {
                    this.cTxtRevNarr1.Text = list[0].NARRATION1;
                    this.cTxtRevNarr2.Text = list[0].NARRATION2;
                    this.cTxtRevNarr3.Text = list[0].NARRATION3;
                    this.cTxtRevNarr4.Text = list[0].NARRATION4;
                }
            }
        }

        /// <summary>
        /// Space opens the popup of any editable popup editor this handler is attached to;
        /// read-only editors ignore it.
        /// </summary>
        private void ccboNarration_KeyDown(object sender, KeyEventArgs e)
        {
            var popupEdit = sender as DevExpress.Xpf.Editors.PopupBaseEdit;
            if ((e.Key == Key.Space) && popupEdit != null && !popupEdit.IsReadOnly)
            {
                popupEdit.ShowPopup();
            }
        }

        #region ************* Option History Click *****************

        /// <summary>
        /// One-shot handler: the history call is fire-and-record, so it only detaches itself so the
        /// client does not keep this control referenced.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }


        /// <summary>
        /// Container slot 0 holds the grid rows and slot 1 the import rows. The grid is only
        /// rebound when rows came back, so an empty result leaves the old rows on screen while
        /// _SCReceipttImport is still replaced.
        /// </summary>
        private void loUtility_GetBankReceiptDataCompleted(object sender, GetBankReceiptDataCompletedEventArgs e)
        {
            IsLoading = false;
            loUtility.GetBankReceiptDataCompleted -= loUtility_GetBankReceiptDataCompleted;
            mContainer = new List<ListContainer>();
            mList = new List<BankRecFileSC>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer,true))
                {
                    mList = DeCompressor.Execute<List<BankRecFileSC>>(mContainer[0].ListItem);
                    _SCReceipttImport = DeCompressor.Execute<List<ScReciptImport>>(mContainer[1].ListItem);
                    if (mList != null && mList.Count > 0)
                        grSecond.ItemsSource = mList;

                    // When the service also returns a reversal file, it is unzipped in memory as
                    // .dat text and offered for saving; the default name swaps ".zip" for ".dat",
                    // e.g. "rev.zip" becomes "rev.dat".
                    if (e.loReversalfile != null)
                    {
                        MemoryStream ms = new MemoryStream(DeCompressor.UnZip(e.loReversalfile, true, ".dat", ".dat",false));
                        StreamReader reader = new StreamReader(ms);
                        string FileName = e.loReversalfile.ToString();
                        SaveFileDialog dialog = new SaveFileDialog();
                        dialog.DefaultExt = "*.dat";
                        dialog.Filter = "All files (*.dat)|*.dat";
                        dialog.FileName = e.loReversalfile.ZipName.Replace(".zip", ".dat");
                        if (dialog.ShowDialog() == true)
                        {
                            StreamWriter writer = new StreamWriter(dialog.OpenFile());
                            writer.Write(reader.ReadToEnd());
                            writer.Close();
                            // After the text is written, the message box result decides whether
                            // the saved file is opened.
                            AppControls.ErrorWindow.Result _Downloaded = AppControls.MessageHelper.Show("File Downloaded Successfully", "Message", AppControls.MsgBoxBtnType.Ok);
                            if (_Downloaded == AppControls.ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(dialog.FileName);
                        }

                    }
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// The bank type combo is reset before the result is checked, so it happens even on
        /// failure. Container slots are positional: 0 bank codes, 1 products, 2 series, 3
        /// narrations, 4 exchanges, 5 purposes. Each list is expected to be non-empty, because the
        /// first entry of each is dereferenced; an empty one throws, the catch logs it, and the
        /// remaining assignments are skipped.
        /// </summary>
        private void loUtility_GetDetailsforBankRecFileCompleted(object sender, GetDetailsforBankRecFileCompletedEventArgs e)
        {
            loUtility.GetDetailsforBankRecFileCompleted -= loUtility_GetDetailsforBankRecFileCompleted;
            mContainer = new List<ListContainer>();
            IsLoading = false;
            ccboBankType.SelectedIndex = 0;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer,true))
                {
                    List<getClientlisttable> BankCode = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem).ToList<getClientlisttable>();
                    mylookupBankCode.ItemsSource = BankCode;
                    txtBankname.EditValue = BankCode.FirstOrDefault().FIBSACCT;
                    lstProduct = DeCompressor.Execute<List<GetProductMaster>>(mContainer[1].ListItem).ToList<GetProductMaster>();
                    lstSeries = DeCompressor.Execute<List<getSeriesmaster>>(mContainer[2].ListItem).ToList<getSeriesmaster>();
                    lstNarration = DeCompressor.Execute<List<getNarrationmaster>>(mContainer[3].ListItem).ToList<getNarrationmaster>();
                    lstExch = DeCompressor.Execute<List<getExchangemaster>>(mContainer[4].ListItem).ToList<getExchangemaster>();
                    ccboProdCategory.ItemsSource = lstProduct;
                    // The loop does not stop at a match, so the combo ends on the last product
                    // whose code is "0"; with none, the selection is left as the combo set it.
                    if (lstProduct.Count > 0)
                    {
                        var trac = ((List<GetProductMaster>)ccboProdCategory.ItemsSource);
                        for (int i = 0; i <= lstProduct.Count - 1; i++)
                        {
                            if (trac[i].NPRODUCTCODE.ToString() == "0")
                            {
                                ccboProdCategory.SelectedIndex = i;
                            }

                        }
                    }
                    ccboRecVouSer.ItemsSource = lstSeries;
                    ccboNarration.ItemsSource = lstNarration;
                    ccboRevNarration.ItemsSource = lstNarration;
                    ccboExchange.ItemsSource = lstExch;
                    // Series, exchange and narration combos show and store their code fields, so
                    // the default text below must be a code from the same lists.
                    ccboRecVouSer.ValueMember = ccboRecVouSer.DisplayMember = "SERIESCODE";
                    ccboExchange.ValueMember = ccboExchange.DisplayMember = "CODE";
                    ccboNarration.ValueMember = ccboNarration.DisplayMember = "CODE";
                    ccboRecVouSer.Text = lstSeries.FirstOrDefault().SERIESCODE;
                    ccboNarration.Text = lstNarration.FirstOrDefault().CODE;
                    ccboExchange.Text = lstExch.FirstOrDefault().CODE;
                    mylookupBankCode.Text = BankCode.FirstOrDefault().OOWNCODE;
                    lcNarratcode = this.ccboNarration.Text;
                   

                    // The first purpose is selected by default, so the purpose check in the upload
                    // handler only fails if this list is empty or the user clears the selection.
                    lePurpose.ItemsSource = DeCompressor.Execute<List<Purposecode>>(mContainer[5].ListItem).ToList<Purposecode>();
                    lePurpose.SelectedIndex = 0;

                    // Runs after lcNarratcode has taken the default code, so the narration boxes
                    // start out matching the preselected narration.
                    FillNarration(lcNarratcode, "Narration");
                }
                // Focus is queued on the dispatcher rather than set directly, so it runs after
                // this handler returns; it sits outside the success check and runs on failed loads
                // too.
                this.Dispatcher.BeginInvoke(() => { this.ccboExchange.Focus(); });
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); }
        }
        #endregion

        /// <summary>
        /// Tab title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Conversion of Receipt Entries";
        }

        #region ******************* User Context Menu *****************

        /// <summary>
        /// Control that receives focus by default, the same one the details load focuses.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ccboExchange; }
        }

        /// <summary>
        /// Aborts and detaches the utility and history clients, then drops every cached list and
        /// named element, so the control cannot be used after this call. Only lePurpose is
        /// null-checked before being cleared.
        /// </summary>
        public void Dispose()
        {
            if (loUtility != null)
            {
                loUtility.Abort();
                loUtility.GetBankReceiptDataCompleted -= loUtility_GetBankReceiptDataCompleted;
                loUtility.GetDetailsforBankRecFileCompleted -= loUtility_GetDetailsforBankRecFileCompleted;
                loUtility = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            lcFieldHeader = null;
            lcColumnWidth = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcDataType = null;
            lcColumnSummary = null;

            lcNarratcode = null;
            lcFileName = null;
            sRepHdr = null;
            tcFiletoimport = null;
            lstProduct = null;
            lstExch = null;
            lstSeries = null;
            lstNarration = null;
            mContainer = null;
            mList = null;
            _SCReceipttImport = null;
            lstShortcutInfo = null;
            ccboExchange.ItemsSource = null;
            ccboProdCategory.ItemsSource = null;
            ccboFileType.ItemsSource = null;
            mylookupBankCode.ItemsSource = null;
            grfirst.ItemsSource = null;
            grSecond.ItemsSource = null;
            grdcolumnGenerate = null;
            objDialog = null;
            UploadVar1 = null;
            this.mainlayout = null;
            this.lgSelection = null;
            this.ccboExchange = null;
            this.ccboProdCategory = null;
            this.ccboFileType = null;
            this.chkIg3PartCheq = null;
            this.mylookupBankCode = null;
            this.txtBankname = null;
            this.ccboBankType = null;
            this.NarCode = null;
            this.ccboNarration = null;
            this.cTxtNarr1 = null;
            this.cTxtNarr2 = null;
            this.cTxtNarr3 = null;
            this.cTxtNarr4 = null;
            this.btnBasic = null;
            this._CurrActionControl = null;
            this.grfirst = null;
            this.grVwfirst = null;
            this.grSecond = null;
            this.grVwSecond = null;
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }
            this.Content = null;
            this.DataContext = null;
        }

        #endregion

        /// <summary>
        /// A non-empty typed code is stored at once as the missing-transfer code and then looked
        /// up. Whether the dropdown is rebound by the result depends on IsRefresh. Empty text sends
        /// nothing.
        /// </summary>
        private void txtAccCodeZoom_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (!string.IsNullOrEmpty(this.txtAccCodeZoom.Text))
                {
                    IsLoading = true;
                    param.tcMissingtransfercode = this.txtAccCodeZoom.Text;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.SearchSetupAccountMasterCompleted += mClient_SearchSetupAccountMasterCompleted;
                    mClient.SearchSetupAccountMasterAsync(this.txtAccCodeZoom.Text, "", "Button");
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Checking enables the three account fields, sets tnMissingtransfer to 1 and seeds the
        /// code from param.OOWNCODE. Unchecking disables them, sets 0, and clears both the code and
        /// the three account text boxes.
        /// </summary>
        private void CheckEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            var chk = (DevExpress.Xpf.Editors.CheckEdit)sender;
            if (chk.IsChecked == true)
            {
                this.layAcCode.IsEnabled = this.lytItm1.IsEnabled = this.layoutItem2.IsEnabled = true;
                param.tnMissingtransfer = 1;
                param.tcMissingtransfercode = param.OOWNCODE;
            }
            else
            {
                this.layAcCode.IsEnabled = this.lytItm1.IsEnabled = this.layoutItem2.IsEnabled = false;
                param.tnMissingtransfer = 0;
                param.tcMissingtransfercode = string.Empty;
                this.txtAccCode.Text = string.Empty;
                this.txtAccName.Text = string.Empty;
                this.txtAccCodeZoom.Text = string.Empty;
            }
        }

        /// <summary>
        /// Swaps the typed code box for the dropdown and runs the search with empty text; IsRefresh
        /// makes the completion handler bind the result to the dropdown and select its first row.
        /// </summary>
        private void SearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            IsRefresh = true;
            this.txtAccCode.Visibility = Visibility.Visible;
            this.txtAccCodeZoom.Visibility = Visibility.Collapsed;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.SearchSetupAccountMasterCompleted += new EventHandler<SearchSetupAccountMasterCompletedEventArgs>(mClient_SearchSetupAccountMasterCompleted);
            mClient.SearchSetupAccountMasterAsync(string.Empty, "", "Button");
        }

        /// <summary>
        /// A negative index means no selection and is ignored. Otherwise the picked account's code
        /// fills both OOWNCODE and the missing-transfer code, along with its name and branch.
        /// </summary>
        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (txtAccCode.SelectedIndex >= 0)
            {
                var ss = txtAccCode.SelectedItem as GetSetupAccountsSearch;
                param.OOWNCODE = param.tcMissingtransfercode = ss.OOWNCODE;
                param.FIBSACCT = ss.FIBSACCT;
                param.tcBranchCode = ss.BRANCHCODE;
                txtAccName.Text = ss.FIBSACCT;
            }
        }

    }
}
