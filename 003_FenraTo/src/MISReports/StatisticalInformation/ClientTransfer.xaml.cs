/*
 * Shows a grid of per-client beneficiary stock rows in which a "Stock Pickup" quantity can be
 * entered, and sends those rows to the MIS reports service. Construction starts an asynchronous
 * load of exchanges and book types, builds the grid columns from pipe-delimited descriptors, and
 * wires the action bar to Ok in editable mode or to Save otherwise. On the save path, leaving the
 * settlement spinner looks up the settlement; saveFiles checks the transfer date against it,
 * compresses the header and the rows with a positive pickup, uploads them, and on completion calls
 * InsertClientTransfer and raises stockSaved. On the edit path, CreateBradeLinFiles uploads all
 * rows with the caller's file list, then calls BradeLinfindemexport with the stored parameters and
 * replaces the grid rows with the returned set. Completion handlers detach themselves from the
 * current proxy or uploader, and Dispose aborts the proxy and clears all state.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using FenraTo.MISReportProxy;
using FenraTo.LDErrorWriter;
using System.Windows.Input;
using TalteTra;
using System.Globalization;
using DevExpress.Xpf.Controls;
using Model;

namespace FenraTo.MISReports.StatisticalInformation
{
	/// <summary>
	/// Interaction logic for ClientTransfer.xaml
	/// </summary>
	public partial class ClientTransfer : BaseControl, IBaseControl
	{
		/// <summary>
		/// Must be assigned by the caller before the exchange-details and export responses arrive,
		/// because both handlers read its CODE.
		/// </summary>
		public getExchangemaster oExchange { get; set; }
		/// <summary>
		/// Raised after a successful insert, and also when no row has a positive pickup, so the
		/// host is told in both cases.
		/// </summary>
		public event EventHandler stockSaved;
		/// <summary>
		/// Raised after the export call has replaced the grid rows.
		/// </summary>
		public event EventHandler stockChanged;
		/// <summary>
		/// Replaced by a fresh client for each request; completion handlers detach from whichever
		/// client this field holds when they run.
		/// </summary>
		private MISReportsServiceClient proxy = null;

        private SearchBox grdColumnGenerate = null;
        private Uploader objUploader;
        private Random RandomNumber = null;
		/// <summary>
		/// Stays null until a settlement lookup response arrives, and saveFiles refuses to save
		/// while it is null; only the first entry's dates are used.
		/// </summary>
		List<getSettlementMaster> mListSettlement = null;
        /// <summary>
        /// File names supplied by the caller, packed with the grid rows in CreateBradeLinFiles and
        /// passed again to the export call.
        /// </summary>
        List<string> BradeLinFiles;
        private DateTime startDate;
        private DateTime VoucherDate;
        private DateTime MarketDate;
        private DateTime dtpPayinDate;
        public DateTime dtpVarDate,tdPledgedate;
        /// <summary>
        /// Except tnBatchnumber, these come from the constructor and are forwarded unchanged;
        /// tnBatchnumber is set from the export response.
        /// </summary>
        public  int tnScripvarmargin,tnPrintFinStat,tnPrintDematStat,tnBatchnumber,tnPledgeignore,applyHairCut,tnExcludeFutureoffmarket,tnIgnoreSebimtfproduct,tnIgnoreCusaAccount;
        private int clearStock, collateralAdd;
        private short tnConsideralldone;
        private string dataCriteria;
        List<TransferParam> listTransferParam = null;
        List<BenTransfer> listBenTransfer = null;
        ListContainerObj mListContainer = null;
        ListContainerObj oListContainer = null;
        List<BenTransfer> listBen = new List<BenTransfer>();
        List<ListContainer> mLstContainer = null;
        List<ListContainer> mList = null;
        private List<getExchangemaster> _lo = new List<getExchangemaster>();
        private List<Booktype> _Booktype = new List<Booktype>();
        private List<Booktype> mobj = new List<Booktype>();
        /// <summary>
        /// Chooses between Ok and Save on the action bar, and decides whether the pickup column can
        /// be edited.
        /// </summary>
        private bool _isEditable = false;

        /// <summary>
        /// Most of these parameters are stored only to be passed on unchanged to
        /// BradeLinfindemexportAsync after an edit is uploaded.
        /// </summary>
        public ClientTransfer(bool IsEditable, List<string> FileName, DateTime startDate, DateTime VoucherDate, DateTime MarketDate, string dataCriteria, int clearStock, int collateralAdd, int applyHairCut, short tnConsideralldone, int tnScripvarmargin, int tnPrintFinStat, int tnPrintDematStat, DateTime dtpVarDate, int tnIgnoreSebimtfproduct, int tnPledgeignore, DateTime tdPledgedate, int tnExcludeFutureoffmarket, int tnIgnorecusaaccount, DateTime dtpPayinDate)
        {
            try
            {
			InitializeComponent();
			_CurrActionControl = myActionCtrl;
            this.tnConsideralldone = tnConsideralldone;
			// Set before GridColumnGenerator runs below, because it reads this flag to unlock the
			// pickup column.
			_isEditable = IsEditable;
            BradeLinFiles = FileName;
			proxy = ServiceFactory.CreateMISReportsClient();
			// The handler is attached before the call starts; the reply fills both combos and the
			// transfer date.
			proxy.getExchangeDetailsWithBookTypeCompleted += loWebSrv1_getExchangeDetailsWithBookTypeCompleted;
			proxy.getExchangeDetailsWithBookTypeAsync();
			GridColumnGenerator();
            this.startDate = startDate;
            this.VoucherDate = VoucherDate;
            this.MarketDate = MarketDate;
            this.dataCriteria = dataCriteria;
            this.clearStock = clearStock;
            this.collateralAdd = collateralAdd;
            this.applyHairCut = applyHairCut;
            this.tnScripvarmargin = tnScripvarmargin;
            this.tnPrintDematStat = tnPrintDematStat;
            this.tnPrintFinStat = tnPrintFinStat;
            this.dtpVarDate = dtpVarDate;
            this.tnIgnoreSebimtfproduct = tnIgnoreSebimtfproduct;
            this.tnPledgeignore = tnPledgeignore;
            this.tdPledgedate = tdPledgedate;
            this.tnExcludeFutureoffmarket = tnExcludeFutureoffmarket;
            this.tnIgnoreCusaAccount = tnIgnorecusaaccount;
            this.dtpPayinDate = dtpPayinDate;
			// Leaving the settlement spinner triggers the settlement lookup that saveFiles depends
			// on.
			spnSettle.LostFocus += spnSettle_LostFocus;
            if (IsEditable)
            {
                this.myActionCtrl.ShowOk = true;
                this.myActionCtrl.OkFunc = () =>
                {
                    CreateBradeLinFiles();
                    return true;
                };
                this.myActionCtrl.ShowSave = false;
            }
            else
            {
                this.myActionCtrl.ShowSave = true;
                this.myActionCtrl.ShowOk = false;
            }
            // SaveFunc is assigned in both modes, but the Save button is shown only when the
            // control is not editable.
            this.myActionCtrl.SaveFunc = () =>
            {

                saveFiles();
                return true;
            };
            this.myActionCtrl.ExportToExcelFunc = () =>
            {

                ExportExcel();
                return true;
            };
            }
            catch (Exception ex)
            {
                // A failure here is only logged, so the control may be left partly wired.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void GridColumnGenerator()
        {
            try
            {
                // Clearing first keeps a repeated call from adding a second set of columns.
                grBestockDetails.Columns.Clear();

                grdColumnGenerate = new SearchBox();


                // The six strings below are positional: the nth entry of each describes the same
                // column, and each has 27 entries. For example, entry 23 gives header "Stock
                // Pickup", field NSTOCKPICKUP, width 100, type N2, visible Y, summary Y. Entries 8
                // to 15 (Branch Code to Internet Trading Client) are hidden.
                lcFieldHeader = "Beneficiary DP Code|Beneficiary DP Id|Product Code|Scrip Code|Scrip Name|Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Team Leader Code|Introducer Code|LAS Client|Internet Trading Client|Illiquid Scrip|Pledge Qty|Quantity|Market Rate|Valuation Factor|Market Value|Factor Value|Stock Pickup|Transfer ID|Transfer DPCode|ISIN Code|POA";
                lcFieldName = "DPCODE|DPID|NPRODUCTCODE|COMPCODE|CSCRIPNAME|CLIENTOCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CLASCLIENT|CINTERNETTRADINGCLIENT|NILLIQUID|NPLEDGEQTY|QUANTITY|NMARKETRATE|NVALFACTOR|NMARKETVALUE|NFACTORVALUE|NSTOCKPICKUP|CGIVENTOID|CGIVENTODPCODE|CISINCODE|cPowerofAttorney";
                lnColumnWidth = "100|100|100|100|200|100|200|100|100|100|100|100|100|100|100|70|100|100|100|100|100|100|100|100|100|100|50";
                lcDataType = "C|C|NN|C|C|C|C|C|C|C|C|C|C|C|C|C|NN|NN|N2|N4|N2|N2|N2|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y";


                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grBestockDetails, "");
                // Only the pickup column is made editable; the lookup uses the field name from
                // lcFieldName, so the two must stay in step.
                if (_isEditable)
                    grBestockDetails.Columns["NSTOCKPICKUP"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }       

        public void saveFiles()
		{

            try
            {
                // Guards against saving before the settlement lookup has returned.
                if (mListSettlement == null)
                {
                    MessageHelper.Show("Please Select Settlement", "Required");
                    return;
                }
                // The transfer date must fall within the first settlement's open and payout dates,
                // both ends included. With an open date on day 10 and a payout on day 12, a
                // transfer on day 12 passes and day 13 is rejected. The date is parsed from the
                // displayed text.
                if (Convert.ToDateTime(dtpTransferDate.DisplayText) >= mListSettlement[0].OP_DATE && Convert.ToDateTime(dtpTransferDate.DisplayText) <= mListSettlement[0].PAYOUT_DATE_S)
                {
                    listTransferParam = new List<TransferParam>();
                    // A single header record carries exchange, book type, settlement number, date
                    // and reason for the whole batch.
                    TransferParam _obj = new TransferParam();
                    _obj.exchangeCode = cboExchange.Text;
                    var selectedBooktype = this.cboBookType.SelectedItem as Booktype;
                    // The book type stays unset if nothing is selected.
                    if (selectedBooktype != null) _obj.bookType = selectedBooktype.GroupCode;
                    _obj.sattlementNo = spnSettle.Text;
                    _obj.transferDate = Convert.ToDateTime(dtpTransferDate.DisplayText);
                    _obj.transferReason = txtTransferReason.Text;
                    listTransferParam.Add(_obj);
                    listBenTransfer = new List<BenTransfer>();
                    listBenTransfer = grBestockDetails.ItemsSource as List<BenTransfer>;
                    // Only rows with a pickup above zero are sent; grid rows with pickups 0, 5 and
                    // 0 give a list of one row.
                    listBenTransfer = listBenTransfer.Where(x => x.NSTOCKPICKUP > 0).ToList();
                    if (listBenTransfer == null || listBenTransfer.Count == 0)
                    {
                        MessageHelper.Show("No Stock available for Insert", "Record Not Found");
                        if (stockSaved != null)
                            stockSaved(this, new EventArgs());
                        return;
                    }
                    // The header list and rows are packed together, serialized and compressed, and
                    // the resulting bytes are uploaded as a file.
                    mListContainer = new ListContainerObj();
                    mListContainer.AddCollection(listTransferParam, listBenTransfer);
                    var data = ServerSerialization.Client.Serialize(mListContainer);
                    byte[] compressData = DeCompressor.GetCompressedByteArray(data);
                    RandomNumber = new Random();
                    // The name is a random number from 1 to 999999 followed by the UTC time of day
                    // with ':' and '.' removed. For example, 4821 at 09:15:30.1234567 gives
                    // "48210915301234567.txt".
                    fileName = string.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                    objUploader = new Uploader(fileName, compressData);
                    // Handlers are attached before StartUpload so neither outcome is missed.
                    objUploader.UploadError += objUploader_UploadError;
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    objUploader.StartUpload();
                    // Cleared when the insert completes, the upload fails, or the upload ends in
                    // any state other than "Uploaded".
                    IsLoading = true;
                }
                else
                {
                    MessageHelper.Show("Transfer Date does not fall within book type.", "Invalid");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }

        }

        /// <summary>
        /// Unlike saveFiles, every grid row is packed whatever its pickup, together with
        /// BradeLinFiles, and the bytes are compressed in one call. The upload's completion goes to
        /// objUploader_ModifyFileUploadCompleted.
        /// </summary>
        public void CreateBradeLinFiles()
        {
            oListContainer = new ListContainerObj();
            listBen = grBestockDetails.ItemsSource as List<BenTransfer>;
            oListContainer.AddCollection(listBen, BradeLinFiles);
            byte[] byte_data1 = DeCompressor.ExecuteCompressInByte<ListContainerObj>(oListContainer);
            objUploader = new Uploader("", byte_data1);
            objUploader.UploadError += objUploader_UploadError;
            objUploader.FileUploadCompleted += objUploader_ModifyFileUploadCompleted;
            objUploader.StartUpload();
            StartLoadingPanel("Making Changes.. Please Wait");
        }

        private void ExportExcel()
        {
            try
            {
                // With no rows bound there is nothing to export.
                if (grBestockDetails.ItemsSource == null)
                {
                    MessageHelper.Show("Data Not Found.");
                    return;
                }

                this.Cursor = Cursors.Wait;
                sRepHdr = "Demat : ";
                lcColorField = string.Empty;
                lcColor = string.Empty;
                // The returned text is a message for the user; its "99~" and "01~" prefixes are
                // stripped before it is shown.
                lcStr = ExportToExcel.ExportDataGrid(grBestockDetails, "Demat.xml", "Demat", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion);
                if (lcStr != "")
                {
                    MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                }
                this.Cursor = Cursors.Arrow;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Queries the settlement master using the exchange text, the selected book type's group
        /// code, the settlement number and the current time. The reply goes to mListSettlement, and
        /// a non-numeric settlement number throws into the catch.
        /// </summary>
        private void spnSettle_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {

                proxy = ServiceFactory.CreateMISReportsClient();
                var cboBookTypeCode = this.cboBookType.SelectedItem as Booktype;
                proxy.getSettlementmasterCompleted += loWebSrv_getSettlementmasterCompleted;
                proxy.getSettlementmasterAsync(cboExchange.Text, cboBookTypeCode.GroupCode, Convert.ToInt32(spnSettle.Text), DateTime.Now);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }      

        #region Event Handling
        /// <summary>
        /// Detaches itself first, so a later completion on the same uploader does not run this
        /// handler again.
        /// </summary>
        void objUploader_ModifyFileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_ModifyFileUploadCompleted;           
            try
            {           
            // Only an "Uploaded" state starts the export; any other state just clears the loading
            // flag.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                proxy = ServiceFactory.CreateMISReportsClient();
                proxy.BradeLinfindemexportCompleted += proxy_BradeLinfindemexportCompleted;             
                // The name of the uploaded file is passed so the service can read the compressed
                // grid rows and file list packed in CreateBradeLinFiles.
                proxy.BradeLinfindemexportAsync(e.ItemInfo.Name.ToString(), startDate, string.Empty, this.oExchange.CODE, this.VoucherDate, this.startDate, this.startDate, this.MarketDate, dataCriteria, clearStock, collateralAdd, applyHairCut, tnConsideralldone, tnScripvarmargin, BradeLinFiles,dtpVarDate,tnIgnoreSebimtfproduct, tnPledgeignore, tdPledgedate, tnExcludeFutureoffmarket,tnIgnoreCusaAccount,dtpPayinDate);
            }
            else
            {
                IsLoading = false;
            }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rejects a pickup below zero or above the row's QUANTITY by cancelling the row edit. With
        /// QUANTITY 100, entering 150 or -1 is cancelled and 100 is kept.
        /// </summary>
        private void grViewBestockDetails_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
		{
			if (e.Row != null)
			{
				if (e.Column.FieldName == "NSTOCKPICKUP")
				{
					BenTransfer _objCellValue = e.Row as BenTransfer;
					if (Convert.ToDouble(e.Value) < 0 || _objCellValue.QUANTITY < Convert.ToDouble(e.Value))
					{
						grViewBestockDetails.CancelRowEdit();
					}
				}
			}
		}

        /// <summary>
        /// Completion of the save upload: the uploaded file's name, exchange, settlement number and
        /// transfer date are passed to InsertClientTransfer.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    proxy = ServiceFactory.CreateMISReportsClient();
                    proxy.InsertClientTransferCompleted += obj_InsertClientTransferCompleted;
                    proxy.InsertClientTransferAsync(e.ItemInfo.Name.ToString(), cboExchange.Text, spnSettle.Text, Convert.ToDateTime(dtpTransferDate.DisplayText), 1833);
                }
                else
                {
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }       

        /// <summary>
        /// Shared by both upload paths; it clears the loading flag and detaches itself before
        /// showing the upload's message.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            objUploader.UploadError -= objUploader_UploadError;
            try
            {
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }        

        #region PROXY EVENTS

        /// <summary>
        /// The result is a list of containers: entry 0 holds the client breakup and entry 2 the new
        /// grid rows. Entry 1 is not read here. Errors in this handler are shown to the user rather
        /// than logged.
        /// </summary>
        void proxy_BradeLinfindemexportCompleted(object sender, BradeLinfindemexportCompletedEventArgs e)
        {
            proxy.BradeLinfindemexportCompleted -= proxy_BradeLinfindemexportCompleted;
            try
            {
                IsLoading = false;
                mLstContainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mLstContainer))
                {
                    tnBatchnumber = e.tnBatchnumber;
                    listClientBreakup = DeCompressor.Execute<List<ClientBreakUp>>(mLstContainer[0].ListItem);
                    // Nulling ItemsSource before assigning makes the grid rebind even if the same
                    // list type is set again.
                    grBestockDetails.ItemsSource = null;
                    grBestockDetails.ItemsSource = DeCompressor.Execute<List<BenTransfer>>(mLstContainer[2].ListItem);
                    if (stockChanged != null)
                    {
                        stockChanged(this, new EventArgs());
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

		/// <summary>
		/// Stores the looked-up settlements, and warns when the service returns none.
		/// </summary>
		void loWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
		{
			proxy.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
			if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, e.Error, out mListSettlement))
			{
				if (mListSettlement == null || mListSettlement.Count == 0)
				{
					MessageHelper.Show("Invalid Settlement Number", "Invalid");
				}
			}
		}        

        /// <summary>
        /// Container 0 holds exchanges and container 1 book types. Exchange codes are trimmed so
        /// they match oExchange.CODE, and the exchange combo is then locked to that exchange.
        /// </summary>
        void loWebSrv1_getExchangeDetailsWithBookTypeCompleted(object sender, getExchangeDetailsWithBookTypeCompletedEventArgs e)
        {
			proxy.getExchangeDetailsWithBookTypeCompleted -= loWebSrv1_getExchangeDetailsWithBookTypeCompleted;
            try
            {
                mList = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mList))
                {
                    _lo = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                    _lo.ForEach(x => x.CODE = x.CODE.Trim());
                    cboExchange.ItemsSource = _lo;
                    cboExchange.Text = this.oExchange.CODE;
                    cboExchange.IsEnabled = false;
                    _Booktype = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem);
                    // Only book types whose trimmed Code equals the exchange code are offered, and
                    // the first one is preselected.
                    this.mobj = _Booktype.Where(obj => obj.Code.Trim() == this.oExchange.CODE.Trim()).ToList();
                    cboBookType.ItemsSource = mobj;
                    cboBookType.SelectedIndex = 0;
                    // Formatting and parsing back with "dd/MM/yyyy" in en-GB drops the time, so
                    // the transfer date starts at today's midnight.
                    dtpTransferDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// The loading flag is cleared before the error check, so it is reset whether or not the
        /// insert succeeded.
        /// </summary>
        void obj_InsertClientTransferCompleted(object sender, InsertClientTransferCompletedEventArgs e)
        {
            IsLoading = false;
            proxy.InsertClientTransferCompleted -= obj_InsertClientTransferCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {                   
                    // Raised only when the error check passes.
                    stockSaved(this, new EventArgs());
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #endregion Event Handling

        #region IBaseControl Members
        public string GetTitle()
        {
            return "";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion

        /// <summary>
        /// Filled from container 0 of the export response.
        /// </summary>
        public List<ClientBreakUp> listClientBreakup { get; set; }

        /// <summary>
        /// The getter returns null when the grid's source is not a List&lt;BenTransfer&gt;. The
        /// setter nulls the source first to force a rebind, and it stores the caller's list object
        /// directly.
        /// </summary>
        public List<BenTransfer> BenTransferSource
        {
            get { return grBestockDetails.ItemsSource as List<BenTransfer>; }
            set
            {
                grBestockDetails.ItemsSource = null;
                grBestockDetails.ItemsSource = value;
            }
        }

        #region String

        /// <summary>
        /// Column descriptors filled in GridColumnGenerator and scratch values for ExportExcel;
        /// Dispose nulls them all.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string fileName = string.Empty;
        string sRepHdr = string.Empty;
        string lcColorField = string.Empty;
        string lcColor = string.Empty;
        string lcStr = string.Empty;

        #endregion String

        #region IDisposable Members

        /// <summary>
        /// Aborts the proxy and detaches its handlers, then clears and drops every list, unbinds
        /// the combos and grid, and finally nulls the named elements.
        /// </summary>
        public void Dispose()
        {
            if (proxy != null)
            {
                proxy.Abort();
				proxy.BradeLinfindemexportCompleted -= proxy_BradeLinfindemexportCompleted;
				proxy.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
				proxy.getExchangeDetailsWithBookTypeCompleted -= loWebSrv1_getExchangeDetailsWithBookTypeCompleted;
				proxy.InsertClientTransferCompleted -= obj_InsertClientTransferCompleted;
                proxy = null;
            }
            if (mListSettlement != null)
                mListSettlement.Clear();
            mListSettlement = null;
            if (BradeLinFiles != null)
                BradeLinFiles.Clear();
            BradeLinFiles = null;
            if (listClientBreakup != null)
                listClientBreakup.Clear();
            listClientBreakup = null;
            // Clearing BenTransferSource empties the list object bound to the grid, which is the
            // same object a caller passed through the setter.
            if (BenTransferSource != null)
                BenTransferSource.Clear();
            BenTransferSource = null;
            if (listTransferParam != null)
                listTransferParam.Clear();
            listTransferParam = null;
            if (listBenTransfer != null)
                listBenTransfer.Clear();
            listBenTransfer = null;
            if (mListContainer != null)
                mListContainer.Clear();
            mListContainer = null;
            if (oListContainer != null)
                oListContainer.Clear();
            oListContainer = null;
            if (listBen != null)
                listBen.Clear();
            listBen = null;
            if (mLstContainer != null)
                mLstContainer.Clear();
            mLstContainer = null;
            if (mList != null)
                mList.Clear();
            mList = null;
            if (_lo != null)
                _lo.Clear();
            _lo = null;
            if (_Booktype != null)
                _Booktype.Clear();
            _Booktype = null;

            if (mobj != null)
                mobj.Clear();
            mobj = null;
            cboExchange.DisplayMember = null;
            cboExchange.ValueMember = null;
            cboExchange.DataContext = null;
            cboExchange.ItemsSource = null;
            cboBookType.DisplayMember = null;
            cboBookType.ValueMember = null;
            cboBookType.DataContext = null;
            cboBookType.ItemsSource = null;
            grBestockDetails.DataContext = null;
            grBestockDetails.ItemsSource = null;
            this.grBestockDetails.Columns.Clear();
            dataCriteria = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            fileName = null;
            sRepHdr = null;
            lcColorField = null;
            lcColor = null;
            lcStr = null;
			spnSettle.LostFocus -= spnSettle_LostFocus;
            this.grViewBestockDetails.CellValueChanging -= grViewBestockDetails_CellValueChanging;
            // The uploader may hold either completion handler, depending on which path created it,
            // so both are removed.
            if (objUploader != null)
			{
				objUploader.FileUploadCompleted -= objUploader_ModifyFileUploadCompleted;
				objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
				objUploader.UploadError -= objUploader_UploadError;
			}
            oExchange = null;
            stockSaved = null;
            stockChanged = null;
            objUploader = null;
            grdColumnGenerate = null;
            RandomNumber = null;
            // Named elements are nulled only after every step above that still uses them.
            this.layOutMain = null;
            this.mainGroupBox = null;
            this.cboExchange = null;
            this.cboBookType = null;
            this.spnSettle = null;
            this.dtpTransferDate = null;
            this.txtTransferReason = null;
            this.myActionCtrl = null;
            this.grBestockDetails = null;
            this.grViewBestockDetails = null;
            DataContext = null;
            Content = null;
        }

        #endregion

    }

    
}
