/*
 * Imports an exchange receipt/payment file as finance voucher entries in two passes over the same
 * service call. On load the screen fills the series, exchange, cash/bank and purpose pickers from
 * one async reply and sets the voucher date to today. Refresh checks the voucher date against the
 * financial year, then picks a local file and uploads it through an UploadControl. When the upload
 * completes, ExchangerecpayconversionAsync converts the file and the returned rows fill the grid.
 * Save sends the same file name again with the series and date packed into one string and the
 * "Save" user state. The shared completion handler tells the two replies apart by that state.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using DevExpress.Xpf.LayoutControl;
using AppControls;
using FenraTo.DayToDayProxy;
using FenraTo.ImportProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using System.IO;
using Microsoft.Win32;
using FenraTo.AddonProxy;
using System.Globalization;
using System.Data;
using Model;
namespace FenraTo.Import


{
    /// <summary>
    /// Interaction logic for ExchFinEntry.xaml
    /// </summary>
    public partial class ExchFinEntry : BaseControl, IBaseControl
    {
        #region Variable declaration
        /// <summary>
        /// Created once in PageLoad and reused for every later request. The handlers attached to it
        /// detach themselves on reply, so a later request does not fire them twice.
        /// </summary>
        private DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Replaced with a new client on each sample-file request.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        Microsoft.Win32.OpenFileDialog objDialog = null;
        /// <summary>
        /// Replaced with a new UploadControl on every Refresh that passes the date check.
        /// </summary>
        UploadControl UploadVar1 = null;
        /// <summary>
        /// Holds the bare name (no directory) of the last uploaded file, or null if opening it
        /// failed. The conversion call and Save both send it, and Save also reads the voucher date
        /// out of it.
        /// </summary>
        private string tcRecpayfile = string.Empty;
        #endregion Variable declaration
        #region Constructor
        public ExchFinEntry()
        {
            InitializeComponent();
            PageLoad();
        }
        #endregion
        #region Page Load
        /// <summary>
        /// Order matters here: the service client must exist before its completion handler is
        /// attached and the lookup request is sent.
        /// </summary>
        void PageLoad()
        {
            //Action / Crud control 
            CrudAction();
            GridColumnGenerator();
            // Formatting today as dd/MM/yyyy and parsing it back yields today's date at midnight.
            dtpVchrDt.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy",
                              new CultureInfo("en-GB"));
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.CashBankPayDetailsCompleted += new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
            // The reply arrives in loWebSrv_CashBankPayDetailsCompleted, which fills the pickers.
            loWebSrv.CashBankPayDetailsAsync("ExchFinEntry", "ADD", null);
        }

        void GridColumnGenerator()
        {
            // Clearing first leaves the grid holding only the columns defined below.
            grGrid.Columns.Clear();
            SearchBox GridColumns = new SearchBox();
            // The six strings below are parallel pipe-delimited lists of 13 entries each, and the
            // nth entry of each describes the same column. Adding a column therefore means adding
            // one entry at the same position in all six. CMESSAGE feeds the Status column that
            // users check after Save.
            string Columns = "Transaction No|Description|Trans. Code|DrCr|From A/C No|To A/C No|Amount|Bank A/C Code|Bank A/C Name|General A/C Code|General A/C Name|Branch Code|Status";
            string SourceFields = "NTRANSACTIONNO|CDESCRIPTION|NTRANSACTIONCODE|CDRCR|CFROMACCOUNTNO|CTOACCOUNTNO|NAMOUNT|CBANKACCOUNTCODE|CBANKACCOUNTNAME|CGENACCOUNTCODE|CGENACCOUNTNAME|CBRANCHCODE|CMESSAGE";
            string SourceWidths = "110|200|90|70|100|100|90|100|150|100|150|80|250";
            string ColumnTypes = "N|C|N|C|C|C|N2|C|C|C|C|C|C";
            string ColumnVisible = "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y";
            // Only the seventh column, Amount, is locked.
            string ColumnLock = "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "Y" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N";//Column Header Locked

            GridColumns.Generate(Columns, SourceFields, ColumnVisible, SourceWidths, ColumnTypes, ColumnLock, grGrid, "", false);

        }

        void CrudAction()
        {
            _CurrActionControl = navCrud;
            navCrud.RefreshFunc = CommandRefresh;
            navCrud.SaveFunc = CommandSave;
            // Save starts disabled and is turned on only after a converted file returns rows, none
            // of them marked F.
            navCrud.EnableButton(ButtonType.Save, false);
            navCrud.InfoFunc = CommandInfo;
            navCrud.SampleFileFunc = CommandSampleFile;
        }
        private bool CommandSampleFile()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Requests the sample file for the selected exchange's OPERATION and passes this
            // control as user state.
            mOptionHistory.getSampleFilesAsync("ExchFinEntry", (cboExchange.SelectedItem as getExchangemaster).OPERATION, this);
            return true;
        }
        #region CommandInfo -In LookUp Req Inherited
        bool CommandInfo()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        #endregion CommandInfo
        private bool CommandRefresh()
        {
            // If the voucher date falls outside the financial year's start and end dates, no file
            // dialog opens and nothing is uploaded.
            if (Helper.DateCheck(dtpVchrDt, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate, dtpVchrDt))
            {
                objDialog = new Microsoft.Win32.OpenFileDialog();
                UploadVar1 = new AppControls.UploadControl();

                objDialog.Filter = "(*.*)|*.*";
                objDialog.Multiselect = false;

                bool? returnResult = objDialog.ShowDialog();
                if (returnResult == true)
                {
                    // Save is turned off again so that rows from an earlier file cannot be saved
                    // while the new one is processed.
                    navCrud.EnableButton(ButtonType.Save, false);
                    // UploadFile returns only the file's Name, not its full path.
                    tcRecpayfile = UploadFile(new FileInfo(objDialog.FileName), objDialog.FileName, UploadVar1, "btnPath1");
                }
            }
            return true;

        }
        private string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            try
            {
                // The control holds one item per upload.
                UploadProgressBar.Items.Clear();

                Stream fs = null;
                fs = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(FileName, fs));

                // The upload handler address is the app's service URL with /service1.svc replaced
                // by the handler path.
                UploadProgressBar.WebHandlerUri = new Uri((Application.Current as App).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));

                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                // Removing the handler before adding it keeps at most one completion subscription
                // on this control.
                UploadProgressBar.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                // IsLoading stays on until the conversion reply or an upload error clears it.
                this.IsLoading = true;
                UploadProgressBar.StartUpload();

                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                // On failure the error is logged and null is returned, and that null becomes
                // tcRecpayfile.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {

            // The handler is attached for each request and detached in the handler itself, so each
            // conversion reply is handled once.
            loWebSrv.ExchangerecpayconversionCompleted += new EventHandler<ExchangerecpayconversionCompletedEventArgs>(loWebSrv_ExchangerecpayconversionCompleted);
            // The conversion pass sends the exchange OPERATION plus the selected cash/bank entry's
            // OOWNCODE and FIBSACCT. The user state is null, so the reply only fills the grid.
            loWebSrv.ExchangerecpayconversionAsync(tcRecpayfile, (cboExchange.SelectedItem as getExchangemaster).OPERATION, (leCashbank.SelectedItem as getClientlisttable).OOWNCODE, (leCashbank.SelectedItem as getClientlisttable).FIBSACCT, null);


        }
        private void loWebSrv_ExchangerecpayconversionCompleted(object sender, ExchangerecpayconversionCompletedEventArgs e)
        {
            // Detaching first means the += of a later request does not leave a second live
            // handler.
            loWebSrv.ExchangerecpayconversionCompleted -= new EventHandler<ExchangerecpayconversionCompletedEventArgs>(loWebSrv_ExchangerecpayconversionCompleted);
            this.IsLoading = false;
            List<ExchFinEntr> objExchFinEntr = new List<ExchFinEntr>();
            // Rows are used only when there was no service error and the result unpacks into the
            // list.
            if (DeCompressor.ErrorHandle(e.Error) &&
                 DeCompressor.Execute<List<ExchFinEntr>>(e.Result, out objExchFinEntr))
            {
                grGrid.ItemsSource = objExchFinEntr;

                // A Save reply leaves Save disabled. The outcome for each row shows in the grid's
                // Status column.
                if (e.UserState != null && Convert.ToString(e.UserState) == "Save")
                {
                    navCrud.EnableButton(ButtonType.Save, false);
                    MessageHelper.Show("Please check the Status for Voucher entries ");
                    return;
                }


                // Save is enabled only when the result is non-empty and no row has CMESSAGE "F".
                // For example, ten rows with one F among them keep Save disabled.
                if (objExchFinEntr != null && objExchFinEntr.Count > 0 && objExchFinEntr.Where(x => x.CMESSAGE == "F").Count() == 0)
                    navCrud.EnableButton(ButtonType.Save, true);
            }
        }
        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Clears the loading state set in UploadFile, since no conversion reply will follow
            // the failed upload.
            MessageHelper.Show(e.Message);
            this.IsLoading = false;
        }
        private bool CommandSave()
        {
            // The file name without its extension must end in the voucher date as ddMMyyyy. Its
            // last eight characters are compared with the date picker, and a mismatch stops the
            // save.
            string FileDate = Path.GetFileNameWithoutExtension(tcRecpayfile);
            FileDate = FileDate.Substring(FileDate.Length - 8, 8);
            if (FileDate != dtpVchrDt.DateTime.ToString("ddMMyyyy"))
            {
                MessageHelper.Show("Voucher date is not match with Exchange file");
                return false;
            }
            this.IsLoading = true;
            // Packs the PY series, the RE series and the voucher date into one pipe-separated
            // string, shaped as PYseries|REseries|dd/MM/yyyy.
            string Date = ((lePYSeries.Text) + "|" + (leRESeries.Text) + "|" + (dtpVchrDt.DateTime.ToString("dd/MM/yyyy")));
            loWebSrv.ExchangerecpayconversionCompleted += new EventHandler<ExchangerecpayconversionCompletedEventArgs>(loWebSrv_ExchangerecpayconversionCompleted);
            // Unlike the conversion pass, this call sends the exchange CODE, the packed string,
            // EXCHFINENTRYSAVE and the user state "Save". The shared handler checks that user
            // state.
            loWebSrv.ExchangerecpayconversionAsync(tcRecpayfile, (cboExchange.SelectedItem as getExchangemaster).CODE, Date, "EXCHFINENTRYSAVE", "Save");
            return true;

        }
        private void loWebSrv_CashBankPayDetailsCompleted(object sender, CashBankPayDetailsCompletedEventArgs e)
        {
            // One-time handler: it detaches on the first reply.
            loWebSrv.CashBankPayDetailsCompleted -= new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
            try
            {
                IsLoading = false;
                List<ListContainer> objContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute<List<ListContainer>>(e.Result, out objContainer))
                {
                    // The container list is read by position: 0 holds the series, 1 the exchanges,
                    // 2 the cash/bank accounts and 3 the purpose codes.
                    List<getSeriesmaster> lasSeries = DeCompressor.Execute<List<getSeriesmaster>>(objContainer[0].ListItem);
                    // Series are split by SERIESTAG into the PY and RE pickers, and each picker
                    // starts at its first item.
                    lePYSeries.ItemsSource = lasSeries.Where(x => x.SERIESTAG == "PY");
                    leRESeries.ItemsSource = lasSeries.Where(x => x.SERIESTAG == "RE");
                    lePYSeries.SelectedIndex = 0;
                    leRESeries.SelectedIndex = 0;

                    cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(objContainer[1].ListItem);
                    // Selecting index 0 gives Refresh, Save and the sample-file request a selected
                    // exchange and cash/bank entry to read.
                    cboExchange.SelectedIndex = 0;
                    leCashbank.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(objContainer[2].ListItem);
                    leCashbank.SelectedIndex = 0;
                    lePurpose.ItemsSource = DeCompressor.Execute<List<Purposecode>>(objContainer[3].ListItem);
                    lePurpose.SelectedIndex = 0;

                }
            }
            catch (Exception ex)
            {
                // An exception while filling the pickers is only logged, and the pickers keep
                // whatever was already set.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region IBaseControl Members     
        public string GetTitle()
        {
            return "Import Exchange Finance Entries";
        }
        #endregion

        public Control DefaultFocusableControl
        {
            get
            {
                // The voucher date picker receives focus first.
                return dtpVchrDt ;
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
        }

        #endregion
    }
}
