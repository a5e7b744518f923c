/*
 * Collects output options (destination, order, file name, copies) for a shortage-delivery,
 * probable-shortage, brokerage-tally or exchange-obligation request, then sends the result to a
 * file, a printer, a DOS preview or a window preview. A constructor stores the option type and the
 * source objects, and AddDefaultEntry binds the OK button to one of three handlers by that type.
 * Each handler copies the dialog values into the request criteria, shows the busy indicator and
 * starts an asynchronous service call. The matching completed handler detaches itself and clears
 * the busy state, then either passes the returned zip bytes to CreateFile or PrintFactory, or
 * downloads the report data and builds a report model. Dispose aborts both service clients,
 * detaches the handlers and nulls the fields and controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using AppControls;
using System.IO;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using Serialization;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using System.Windows.Controls;
using DevExpress.Xpf.Printing.Native;

namespace FenraTo.QueryData.SettlementwiseDetails
{
    public partial class ShortageDeliveryFile : BaseDXWindow, IDisposable
    {
        /// <summary>
        /// Service clients are created anew for each request by ServiceFactory and kept in fields
        /// so the completed handlers can detach themselves and Dispose can abort them.
        /// </summary>
        QuanevoDataServiceClient objQuanevo = null; MyServiceClient objReport = null;

        /// <summary>
        /// Grid data taken from the calling shortage screen; this window only reads the reference
        /// and clears it in Dispose.
        /// </summary>
        List<ShortageDeliveryGrid> _listShortageDeliveryGrid = null;
        ShortageDeliveryEntity _objShortageDeliveryEntity = null;
        ShortageDeliveryScreen _objShortageDeliveryScreen = null;
        /// <summary>
        /// Probable-shortage rows, set only when the option type is 3.
        /// </summary>
        List<ProbableShortageDeliveryGrid> _listprobable = null;
        /// <summary>
        /// Filter lists for the exchange-obligation request (type 2), forwarded unchanged to
        /// GetDosExchangeObligationAsync; loWapOperation is instead built in AddDefaultEntry from
        /// the brokerage tally's selected exchanges.
        /// </summary>
        List<string> loExchange = null; List<string> loSegmentPermitted = null; 
        List<string> loExchangeOperation = null; List<string> loWapOperation = null;
        /// <summary>
        /// Date range for the exchange-obligation request; dtStartDate also fills the report's
        /// TxnDate parameter.
        /// </summary>
        DateTime dtStartDate; DateTime dtEndDate;
        /// <summary>
        /// Source brokerage tally, set only by the third constructor; when it is non-null, OkClick
        /// takes its brokerage branch and the DOS preview prompt in CreateFile uses the "Brokerage
        /// Tally" title.
        /// </summary>
        FenraTo.QuanevoData.BrokerageDetails.BrokerageTally _objBrokerageTally = null;
        BrokTallyCriteria _objBrokTallyCriteria = null;
        /// <summary>
        /// Kept in a field so that, after saving, the chosen file name can be reopened by
        /// DeCompressor.UnZipFileOpen.
        /// </summary>
        SaveFileDialog objSFD = null;
        DevExpress.Xpf.Printing.DocumentPreview documentPreview = null;
        
        /// <summary>
        /// lnOptType picks the OK action: 1 runs OkClick, 2 runs OkExchObgClick, 3 runs
        /// OkProbableClick, and any other value leaves OK unbound. lnIncludeCustodian is set only
        /// by the third constructor and is sent with the exchange-obligation request.
        /// </summary>
        int lnOptType = 0, lnIncludeCustodian = 0;

        #region constructor
        /// <summary>
        /// Builds the dialog for a shortage screen; type 3 switches to probable-shortage mode with
        /// its own title and default file name. AddDefaultEntry must run last, because it reads
        /// lnOptType to choose the OK handler.
        /// </summary>
        public ShortageDeliveryFile(ShortageDeliveryScreen objShortageDeliveryScreen, int lnOpt_Type)
        {
            InitializeComponent();
            // Hands navCrud to the base window as its current action control.
            _CurrActionControl = navCrud;

            lnOptType = lnOpt_Type;
            _objShortageDeliveryScreen = objShortageDeliveryScreen;
            // The screen's entity is held by reference, so the OrderBy, ZipFileName, NoOfCopies
            // and ReportType values written by the OK handlers are visible through the screen as
            // well.
            _objShortageDeliveryEntity = _objShortageDeliveryScreen._objShortageDeliveryEntity; 

            if (lnOptType == 3)
            {
                Title = "Probable Shortage";
                _listprobable = _objShortageDeliveryScreen.listprobable;
                txtFileName.Text = "Probable";
            }
            else
                _listShortageDeliveryGrid = _objShortageDeliveryScreen._listShortageDeliveryGrid;

            AddDefaultEntry();
        }

        /// <summary>
        /// Same setup as the first constructor; here lnIncludeCustodian keeps its default of 0.
        /// </summary>
        public ShortageDeliveryFile(ShortageDeliveryScreen objShortageDeliveryScreen, int lnOpt_Type, int tnIncludeCustodian)
        {
            InitializeComponent();
            _CurrActionControl = navCrud;

            lnOptType = lnOpt_Type;
            tnIncludeCustodian = lnIncludeCustodian;
            _objShortageDeliveryScreen = objShortageDeliveryScreen;
            _objShortageDeliveryEntity = _objShortageDeliveryScreen._objShortageDeliveryEntity; 

            if (lnOptType == 3)
            {
                Title = "Probable Shortage";
                _listprobable = _objShortageDeliveryScreen.listprobable;
                txtFileName.Text = "Probable";
            }
            else
                _listShortageDeliveryGrid = _objShortageDeliveryScreen._listShortageDeliveryGrid;

            AddDefaultEntry();
        }

        /// <summary>
        /// Builds the dialog for brokerage-tally output (type 1) or exchange-obligation output
        /// (type 2). For any other type, AddDefaultEntry is not called, so the combos stay empty
        /// and OK does nothing.
        /// </summary>
        public ShortageDeliveryFile(FenraTo.QuanevoData.BrokerageDetails.BrokerageTally objBrokerageTally, int lnOpt_Type, List<string> looExchange, List<string> looSegmentPermitted, List<string> looExchangeOperation, DateTime dttStartDate, DateTime dttEndDate, int tnIncludeCustodian)
        {
            InitializeComponent();
            _CurrActionControl = navCrud;

            lnIncludeCustodian = tnIncludeCustodian;

            #region Obligation for using On both Brokerage Tally & Obligation for an Exchange
            lnOptType = lnOpt_Type;
            if (lnOptType == 1)
            {
                _objBrokerageTally = objBrokerageTally;
                // Only type 1 reads the tally's criteria object; OkClick writes the file name,
                // copy count and report type into it.
                _objBrokTallyCriteria = objBrokerageTally.objBrokTallyCriteria;
                // Sorting does not apply to either brokerage output, so the order-by row is
                // hidden.
                layitemSorting.Visibility = System.Windows.Visibility.Collapsed;
                txtFileName.Text = "BROKTALLY";
                AddDefaultEntry();
            }
            else if (lnOptType == 2)
            {
                _objBrokerageTally = objBrokerageTally;
                loExchange = looExchange;
                loSegmentPermitted = looSegmentPermitted;
                loExchangeOperation = looExchangeOperation;
                dtStartDate = dttStartDate;
                dtEndDate = dttEndDate;
                layitemSorting.Visibility = System.Windows.Visibility.Collapsed;
                txtFileName.Text = "EXCHOBGL";
                AddDefaultEntry();
            }
            #endregion
        }
        #endregion

        /// <summary>
        /// Control that receives the first keyboard focus: the output-destination combo.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return cboSendOutputto; }
        }

        #region method
        /// <summary>
        /// Wires OK to the handler for lnOptType, fills both combos and selects their first
        /// entries. For a brokerage tally, it also collects the WAP operation of each selected
        /// exchange.
        /// </summary>
        void AddDefaultEntry()
        {
            if (lnOptType == 1)
                navCrud.OkFunc = () => { OkClick(); return true; };
            else if (lnOptType == 2)
                navCrud.OkFunc = () => { OkExchObgClick(); return true; };
            else if (lnOptType == 3)
                navCrud.OkFunc = () => { OkProbableClick(); return true; };


            cboSendOutputto.ItemsSource = new ReportOutputTypeList();
            cboOrderBy.ItemsSource = new ListOfOrderByShortage();
            cboOrderBy.SelectedIndex = cboSendOutputto.SelectedIndex = 0;

            // Focus is queued on the dispatcher rather than set directly, so it runs after the
            // window has finished its current layout work.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(delegate
            {
                cboSendOutputto.Focus();
            }));

            // Runs only for the third constructor. Each selected item is cast to
            // getExchangemaster, so a selected item of any other type throws InvalidCastException.
            if (_objBrokerageTally != null && _objBrokerageTally.cbcExchange.SelectedItems != null)
            {                
                loWapOperation = new List<string>();

                var lstExchanges = _objBrokerageTally.cbcExchange.SelectedItems;
                // Builds one WAPOPERATION string per selected exchange, in selection order; for
                // example, two selected exchanges give a list of two strings.
                for (int i = 0; i <= lstExchanges.Count - 1; i++)
                {
                    getExchangemaster lDMas = (getExchangemaster)lstExchanges[i];
                    loWapOperation.Add(lDMas.WAPOPERATION.ToString());
                }       
             }
        }
        /// <summary>
        /// Handles a zip returned by a DOS-file service call, branching on the destination text
        /// compared in upper case. FILE asks for confirmation and saves the bytes, PRINTER prints
        /// with mode 1, DOS PREVIEW asks and then previews with mode 4, and any other destination
        /// does nothing.
        /// </summary>
        void CreateFile(string gcFileName, byte[] gcFileStream)
        {
            ErrorWindow.Result lResult;

            if (cboSendOutputto.Text.ToUpperInvariant() == "FILE")
            {
                lResult = MessageHelper.Show("Do you want to save File?", "Probable Shortage", MsgBoxBtnType.YesNo);
                if (lResult == ErrorWindow.Result.Yes)
                {
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.zip";
                    objSFD.Filter = "All files (*.Zip)|*.Zip";
                    // The default name is the dialog's file name plus ".zip"; for example,
                    // "BROKTALLY" becomes "BROKTALLY.zip".
                    objSFD.DefaultFileName = txtFileName.Text + ".zip";
                    objSFD.FilterIndex = 1;
                    if (objSFD.ShowDialog() == true)
                    {
                        // Closing the BinaryWriter also closes the stream opened by the dialog,
                        // which flushes the zip bytes to disk.
                        BinaryWriter bw = new BinaryWriter(objSFD.OpenFile());
                        bw.Write(gcFileStream);
                        bw.Close();
                        ErrorWindow.Result lResult1 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.OkCancel);
                        // Choosing Cancel on the success message opens the saved zip instead of
                        // just closing the message.
                        if (lResult1 == ErrorWindow.Result.Cancel)
                            DeCompressor.UnZipFileOpen(objSFD.FileName);
                    }
                }
            }
            else if (cboSendOutputto.Text.ToUpperInvariant() == "PRINTER")
                PrintFactory.PrintData(gcFileName, gcFileStream, 1, null, true);
            else if (cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW")
            {
                lResult = MessageHelper.Show("Do you want to open DOS Preview?", (_objBrokerageTally == null ? "Shortage Delivery" : "Brokerage Tally"), MsgBoxBtnType.YesNo);
                if (lResult == ErrorWindow.Result.Yes)
                    PrintFactory.PrintData(gcFileName, gcFileStream, 4, null, true);
            }
        }
        #endregion

        #region Event

        /// <summary>
        /// Keeps the inputs consistent with the destination: the file name can be edited only for
        /// FILE, and the copy count is disabled for both preview modes because nothing is printed
        /// there.
        /// </summary>
        private void cboSendOutputto_SelectedIndexChanged(object sender, RoutedEventArgs e)  //if file text box is editabel or not
        {
            txtFileName.IsEnabled = (cboSendOutputto.Text.ToUpperInvariant() == "FILE") ? true : false; //to identify if filename text box should be editable or not
            spNoOfCopies.IsEnabled = (cboSendOutputto.Text.ToUpperInvariant() != "WINDOW PREVIEW" && cboSendOutputto.Text.ToUpperInvariant() != "DOS PREVIEW") ? true : false; //spin number of copies is enabled or not
        }

        /// <summary>
        /// Space toggles the drop-down open or closed, so the combo can be used without a mouse.
        /// </summary>
        private void cboSendOutputto_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                if (!cboSendOutputto.IsPopupOpen) cboSendOutputto.IsPopupOpen = true;
                else cboSendOutputto.IsPopupOpen = false;
        }

        /// <summary>
        /// Probable-shortage OK action, which needs the shortage screen as its source. A window
        /// preview asks the report service for a report name; every other destination requires a
        /// non-blank file name and asks the data service for a DOS file.
        /// </summary>
        void OkProbableClick()
        {


            if (_objShortageDeliveryScreen != null)
            {
                _objShortageDeliveryEntity.OrderBy = cboOrderBy.Text;
                if (cboSendOutputto.Text.ToUpperInvariant() != "WINDOW PREVIEW")
                {
                    _objShortageDeliveryEntity.ZipFileName = txtFileName.Text;
                    // Convert.ToInt16 gives 0 for a null edit value and throws OverflowException
                    // above 32767.
                    _objShortageDeliveryEntity.NoOfCopies = Convert.ToInt16(spNoOfCopies.EditValue);
                    _objShortageDeliveryEntity.ReportType = cboSendOutputto.Text;

                    // A name made only of spaces counts as blank, so no service call is made and
                    // the busy indicator stays off.
                    if (txtFileName.Text.Trim() != "")
                    {
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        // The busy indicator is set before the call and cleared by the completed
                        // handler.
                        biPrintPropertiesView.IsBusy = true;
                        objQuanevo.getProbableShortDosFileCompleted += new EventHandler<getProbableShortDosFileCompletedEventArgs>(objQuanevo_getProbableShortDosFileCompleted);
                        objQuanevo.getProbableShortDosFileAsync(_objShortageDeliveryEntity, null);
                    }
                    else
                        MessageHelper.Show("File name can not be blank.", "Required Data", MsgBoxBtnType.OK);
                }
                else
                {
                    biPrintPropertiesView.IsBusy = true;
                    objReport = ServiceFactory.CreateMyReportsClient();
                    objReport.GetProbableShortageReportCompleted += new EventHandler<GetProbableShortageReportCompletedEventArgs>(objReport_GetProbableShortageReportCompleted);
                    objReport.GetProbableShortageReportAsync(_objShortageDeliveryEntity, null);
                }
            }
        }
        /// <summary>
        /// Shortage-delivery and brokerage-tally OK action. The first two constructors set only the
        /// screen and the third sets only the tally, so one of the two blocks runs for each window.
        /// Both blocks follow the same rule: window preview goes to the report service, and
        /// anything else needs a file name and goes to the data service.
        /// </summary>
        void OkClick()
        {

            if (_objShortageDeliveryScreen != null)
            {
                _objShortageDeliveryEntity.OrderBy = cboOrderBy.Text;
                if (cboSendOutputto.Text.ToUpperInvariant() != "WINDOW PREVIEW")
                {
                    _objShortageDeliveryEntity.ZipFileName = txtFileName.Text;
                    _objShortageDeliveryEntity.NoOfCopies = Convert.ToInt16(spNoOfCopies.EditValue);
                    _objShortageDeliveryEntity.ReportType = cboSendOutputto.Text;

                    if (txtFileName.Text.Trim() != "")
                    {
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        biPrintPropertiesView.IsBusy = true;
                        objQuanevo.getShortDeliveryDosFileCompleted += new EventHandler<getShortDeliveryDosFileCompletedEventArgs>(objQuanevo_getShortDeliveryDosFileCompleted);
                        objQuanevo.getShortDeliveryDosFileAsync(_objShortageDeliveryEntity, string.Empty);
                    }
                    else
                        MessageHelper.Show("File name can not be blank.", "Required Data", MsgBoxBtnType.OK);
                }
                else
                {
                    biPrintPropertiesView.IsBusy = true;
                    objReport = ServiceFactory.CreateMyReportsClient();
                    objReport.GetShortageReportNameCompleted += new EventHandler<FenraTo.ReportDataProxy.GetShortageReportNameCompletedEventArgs>(objReport_GetShortageReportNameCompleted);
                    objReport.GetShortageReportNameAsync(_objShortageDeliveryEntity, null);
                }
            }
            // Brokerage branch: the file name, copy count and destination are written into the
            // tally's criteria object, not into the shortage entity.
            if (_objBrokerageTally != null)
            {
                if (cboSendOutputto.Text.ToUpperInvariant() != "WINDOW PREVIEW")
                {
                    _objBrokTallyCriteria.FileName = txtFileName.Text;
                    _objBrokTallyCriteria.NoOfCopies = Convert.ToInt16(spNoOfCopies.EditValue);
                    _objBrokTallyCriteria.ReportType = cboSendOutputto.Text;

                    if (txtFileName.Text.Trim() != "")
                    {
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        biPrintPropertiesView.IsBusy = true;
                        objQuanevo.getBrokTallyDosFileCompleted += new EventHandler<getBrokTallyDosFileCompletedEventArgs>(objQuanevo_getBrokTallyDosFileCompleted);
                        objQuanevo.getBrokTallyDosFileAsync(_objBrokTallyCriteria, null);
                    }
                    else
                        MessageHelper.Show("File name can not be blank.", "Required Data", MsgBoxBtnType.OK);
                }
                else
                {
                    biPrintPropertiesView.IsBusy = true;
                    objReport = ServiceFactory.CreateMyReportsClient();
                    objReport.GetBrokTallyReportNameCompleted += new EventHandler<FenraTo.ReportDataProxy.GetBrokTallyReportNameCompletedEventArgs>(objReport_GetBrokTallyReportNameCompleted);
                    objReport.GetBrokTallyReportNameAsync(_objBrokTallyCriteria, null);
                }
            }
        }
        /// <summary>
        /// Exchange-obligation OK action. The file name is required only when the destination is
        /// not a window preview, and both paths use the same report-service call.
        /// </summary>
        void OkExchObgClick()
        {
            if (cboSendOutputto.Text.ToUpperInvariant() != "WINDOW PREVIEW")
            {
                if (txtFileName.Text.Trim() == "")
                {
                    MessageHelper.Show("File name can not be blank.", "Required Data", MsgBoxBtnType.OK);
                    return;
                }
            }

            biPrintPropertiesView.IsBusy = true;
            objReport = ServiceFactory.CreateMyReportsClient();
            objReport.GetDosExchangeObligationCompleted += new EventHandler<GetDosExchangeObligationCompletedEventArgs>(objReport_GetDosExchangeObligationCompleted);
            // The destination index and text are both sent along; the completed handler compares
            // e.UserState with the same destination names to choose its path. Convert.ToInt16 on
            // the spinner text throws FormatException for non-numeric text.
            objReport.GetDosExchangeObligationAsync(loExchange, loSegmentPermitted, loExchangeOperation, dtStartDate, dtEndDate, txtFileName.Text, Convert.ToInt16(spNoOfCopies.Text), cboSendOutputto.SelectedIndex, lnIncludeCustodian, loWapOperation, cboSendOutputto.Text);
        }
        /// <summary>
        /// Attaches the given model to a new DevExpress document preview and builds the document.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
        }
        private void btnBasic_CancelClick(object sender, BasicButtonArgs e)
        {
            this.Close();
        }
        /// <summary>
        /// Sends focus back to the destination combo once the layout control has loaded, queued on
        /// the dispatcher like the call in AddDefaultEntry.
        /// </summary>
        private void layoutControl1_Loaded(object sender, RoutedEventArgs e)
        {
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(delegate
            {
                cboSendOutputto.Focus();
            }));
        }

        private void cboOrderBy_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                if (!cboOrderBy.IsPopupOpen) cboOrderBy.IsPopupOpen = true;
                else cboOrderBy.IsPopupOpen = false;
        }
        #endregion

        #region webservices events
        /// <summary>
        /// Completion of the exchange-obligation request. The window is hidden rather than closed,
        /// so its fields stay usable for the preview steps below.
        /// </summary>
        private void objReport_GetDosExchangeObligationCompleted(object sender, GetDosExchangeObligationCompletedEventArgs e)
        {
            objReport.GetDosExchangeObligationCompleted -= new EventHandler<GetDosExchangeObligationCompletedEventArgs>(objReport_GetDosExchangeObligationCompleted);
            biPrintPropertiesView.IsBusy = false;
            Hide();

            // For a window preview, DeCompressor.ErrorHandle receives the error and the code
            // continues only when it returns true. The returned zip name names the report data to
            // download, unzip and rename inside the download folder.
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                string FileName = e.Result.ZipName;
                if (!string.IsNullOrWhiteSpace(FileName))
                {
                    var zip = objReport.DownloadFile(FileName);
                    if (zip != null)
                    {
                        DeCompressor.UnZipFile(zip, ".xml", false);
                        // Renames the unzipped file to the name the report expects; for example, a
                        // ZipName of "R1.xml" moves downloadPath+"R1.zip" to
                        // downloadPath+FileName. File.Move throws if the target file already
                        // exists.
                        File.Move(bllBase.getDownloadPath() + zip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + FileName);
                    }
                }
                // The report is built even when the returned name is blank; in that case its
                // FileName parameter is blank too.
                var report = new FenraTo.Web.Reports.ExchangeWiseObligation();                                                                                                                                                        
                report.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;                                                                                                                                                      
                report.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                report.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                // dtStartDate is formatted with the current culture, unlike the fixed dd/MM/yyyy
                // used by the brokerage-tally report.
                report.Parameters["TxnDate"].Value = dtStartDate.ToString();
                report.Parameters["FileName"].Value = FileName;
                new ReportModel(report, _objBrokerageTally, null, true);
            }
            else if (e.UserState.Equals("DOS Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    biPrintPropertiesView.IsBusy = false;
                    // Maps the destination to the PrintFactory mode, using the same codes as
                    // CreateFile: File gives 2, Printer gives 1, and DOS Preview (the remaining
                    // case) gives 4.
                    int _nParam = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, _nParam, null, true);
                }
            }
        }

        /// <summary>
        /// Completion of the shortage window-preview request. The window closes first, then the
        /// user is asked whether to open the preview. The result is a base name, and ".xml" is
        /// added to it for both the download and the renamed file.
        /// </summary>
        void objReport_GetShortageReportNameCompleted(object sender, FenraTo.ReportDataProxy.GetShortageReportNameCompletedEventArgs e)
        {
            this.Close();
            objReport.GetShortageReportNameCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetShortageReportNameCompletedEventArgs>(objReport_GetShortageReportNameCompleted);
            biPrintPropertiesView.IsBusy = false;
            navCrud.EnableButton(ButtonType.Print, true);

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                ErrorWindow.Result lResult = MessageHelper.Show("Do you want to open Window Preview?", "Shortage Delivery", MsgBoxBtnType.YesNo); if (lResult == ErrorWindow.Result.Yes)
                {
                    var FileName = e.Result;
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        var zip = objReport.DownloadFile(FileName + ".xml");
                        if (zip != null)
                        {
                            DeCompressor.UnZipFile(zip, ".xml", false);
                            File.Move(bllBase.getDownloadPath() + zip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + FileName + ".xml");
                        }
                    }

                    var report = new FenraTo.Web.Reports.ShortageDeliveryReport();
                    report.Parameters["txtTelnofen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["txtFinYear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                    report.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                    report.Parameters["FileName"].Value = FileName;

                    // Serializes a copy of the entity with its four filter strings emptied, so the
                    // report's custom parameter carries the other criteria without changing the
                    // screen's own entity. Base64 turns the bytes into the string value the
                    // parameter holds.
                    var cusObj = _objShortageDeliveryEntity.CreateCopy();
                    cusObj.NodelFilter = ""; cusObj.PhysicalFilter = ""; cusObj.DematFilter = ""; cusObj.SettlementFilter = "";
                    var data = Serialization.Server.Serialize(cusObj);
                    report.Parameters["CustomeParameter"].Value = Convert.ToBase64String(data);

                    new ReportModel(report, _objShortageDeliveryScreen, null, true);
                }
            }
        }

        /// <summary>
        /// Completion of the brokerage-tally window-preview request; same flow as the shortage
        /// handler, but an error is shown directly through MessageHelper instead of going through
        /// DeCompressor.ErrorHandle.
        /// </summary>
        void objReport_GetBrokTallyReportNameCompleted(object sender, FenraTo.ReportDataProxy.GetBrokTallyReportNameCompletedEventArgs e)
        {
            this.Close();
            objReport.GetBrokTallyReportNameCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetBrokTallyReportNameCompletedEventArgs>(objReport_GetBrokTallyReportNameCompleted);
            biPrintPropertiesView.IsBusy = false;
            navCrud.EnableButton(ButtonType.Print, true);

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                ErrorWindow.Result lResult = MessageHelper.Show("Do you want to open Window Preview?", "Brokerage Tally", MsgBoxBtnType.YesNo); if (lResult == ErrorWindow.Result.Yes)
                {
                    var FileName = e.Result;
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        var zip = objReport.DownloadFile(FileName + ".xml");
                        if (zip != null)
                        {
                            DeCompressor.UnZipFile(zip, ".xml", false);
                            File.Move(bllBase.getDownloadPath() + zip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + FileName + ".xml");
                        }
                    }

                    var report = new FenraTo.Web.Reports.QueryData.BrokerageDetails.BrokTallyReport();                           
                    report.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;                                                                   
                    report.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                    report.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                    // The transaction date comes from the tally criteria in a fixed dd/MM/yyyy
                    // format.
                    report.Parameters["TxnDate"].Value = _objBrokTallyCriteria.TransactionDate.ToString("dd/MM/yyyy");    
                    report.Parameters["FileName"].Value = e.Result;
                    new ReportModel(report, _objBrokerageTally, null, true);
                }
            }
        }
        /// <summary>
        /// Completion of the probable-shortage window-preview request; same download, rename and
        /// filter-clearing steps as the shortage handler, but with the probable-shortage report.
        /// </summary>
        void objReport_GetProbableShortageReportCompleted(object sender, GetProbableShortageReportCompletedEventArgs e)
        {
            this.Close();
            objReport.GetProbableShortageReportCompleted -= new EventHandler<GetProbableShortageReportCompletedEventArgs>(objReport_GetProbableShortageReportCompleted);
            biPrintPropertiesView.IsBusy = false;
            navCrud.EnableButton(ButtonType.Print, true);

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                ErrorWindow.Result lResult = MessageHelper.Show("Do you want to open Window Preview?", "Probable Shortage", MsgBoxBtnType.YesNo); if (lResult == ErrorWindow.Result.Yes)
                {
                    var FileName = e.Result;
                    if (!string.IsNullOrWhiteSpace(FileName))
                    {
                        var zip = objReport.DownloadFile(FileName + ".xml");
                        if (zip != null)
                        {
                            DeCompressor.UnZipFile(zip, ".xml", false);
                            File.Move(bllBase.getDownloadPath() + zip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + FileName + ".xml");
                        }
                    }

                    var report = new FenraTo.Web.Reports.ProbableShortageReport();
                    report.Parameters["txtTelnofen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["txtFinYear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                    report.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                    report.Parameters["FileName"].Value = e.Result;

                    var cusObj = _objShortageDeliveryEntity.CreateCopy();
                    cusObj.NodelFilter = ""; cusObj.PhysicalFilter = ""; cusObj.DematFilter = ""; cusObj.SettlementFilter = "";
                    var data = Serialization.Server.Serialize(cusObj);
                    report.Parameters["CustomeParameter"].Value = Convert.ToBase64String(data);

                    new ReportModel(report, _objShortageDeliveryScreen, null, true);
                }
            }
        }

        /// <summary>
        /// Completion of the brokerage-tally DOS file request. The handler is detached first, so a
        /// repeated OK click registers it only once.
        /// </summary>
        void objQuanevo_getBrokTallyDosFileCompleted(object sender, getBrokTallyDosFileCompletedEventArgs e)
        {
            objQuanevo.getBrokTallyDosFileCompleted -= new EventHandler<getBrokTallyDosFileCompletedEventArgs>(objQuanevo_getBrokTallyDosFileCompleted);
            biPrintPropertiesView.IsBusy = false;

            if (!DeCompressor.ErrorHandle(e.Error, string.Empty))
                return;

            // A returned name that is only the extension means there is no data; for example, "
            // .xml " trims and upper-cases to ".XML", and only a message is shown.
            if (e.Result.ZipName.Trim().ToUpperInvariant() == ".XML")
                MessageHelper.Show("No Details Found", "No Records", MsgBoxBtnType.OK);
            else
                CreateFile(e.Result.ZipName, e.Result.ZipStream);
        }

        /// <summary>
        /// Shortage DOS file result: when ErrorHandle accepts it, the zip goes straight to
        /// CreateFile with no empty-result check.
        /// </summary>
        void objQuanevo_getShortDeliveryDosFileCompleted(object sender, getShortDeliveryDosFileCompletedEventArgs e)
        {
            objQuanevo.getShortDeliveryDosFileCompleted -= new EventHandler<getShortDeliveryDosFileCompletedEventArgs>(objQuanevo_getShortDeliveryDosFileCompleted);
            biPrintPropertiesView.IsBusy = false;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                CreateFile(e.Result.ZipName, e.Result.ZipStream);
        }

        /// <summary>
        /// Probable-shortage DOS file result, handled the same way as the shortage result.
        /// </summary>
        void objQuanevo_getProbableShortDosFileCompleted(object sender, getProbableShortDosFileCompletedEventArgs e)
        {
            objQuanevo.getProbableShortDosFileCompleted -= new EventHandler<getProbableShortDosFileCompletedEventArgs>(objQuanevo_getProbableShortDosFileCompleted);
            biPrintPropertiesView.IsBusy = false;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                CreateFile(e.Result.ZipName, e.Result.ZipStream);
        }
        #endregion

        #region IDisposable Members
        /// <summary>
        /// Must be the last call on this window: it nulls the clients and controls that every
        /// handler above reads. Each client is aborted before its completed handlers are detached.
        /// </summary>
        public void Dispose()
        {
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getBrokTallyDosFileCompleted -= new EventHandler<getBrokTallyDosFileCompletedEventArgs>(objQuanevo_getBrokTallyDosFileCompleted);
                objQuanevo.getShortDeliveryDosFileCompleted -= new EventHandler<getShortDeliveryDosFileCompletedEventArgs>(objQuanevo_getShortDeliveryDosFileCompleted);
                objQuanevo.getProbableShortDosFileCompleted -= new EventHandler<getProbableShortDosFileCompletedEventArgs>(objQuanevo_getProbableShortDosFileCompleted);
            }
            objQuanevo = null;

            if (objReport != null)
            {
                objReport.Abort();
                objReport.GetShortageReportNameCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetShortageReportNameCompletedEventArgs>(objReport_GetShortageReportNameCompleted);
                objReport.GetBrokTallyReportNameCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetBrokTallyReportNameCompletedEventArgs>(objReport_GetBrokTallyReportNameCompleted);
                objReport.GetProbableShortageReportCompleted -= new EventHandler<GetProbableShortageReportCompletedEventArgs>(objReport_GetProbableShortageReportCompleted);
                objReport.GetDosExchangeObligationCompleted -= new EventHandler<GetDosExchangeObligationCompletedEventArgs>(objReport_GetDosExchangeObligationCompleted);
            }
            objReport = null;

            // Detaches the Loaded handler so the layout control no longer references this window.
            layoutControl1.Loaded -= new RoutedEventHandler(layoutControl1_Loaded);

            if (_listShortageDeliveryGrid != null)
                _listShortageDeliveryGrid.Clear();
            _listShortageDeliveryGrid = null;
            _objShortageDeliveryEntity = null;
            _objShortageDeliveryScreen = null;
            if (_listprobable != null)
                _listprobable.Clear();
            _listprobable = null;
            _objBrokerageTally = null;
            _objBrokTallyCriteria = null;

            objReport = null;
            objQuanevo = null;
            
            lnOptType = 0;
            // These lists are the same instances the caller passed to the third constructor, so
            // clearing them also empties the caller's lists.
            if (loExchange != null)
                loExchange.Clear();
            loExchange = null;
            if (loExchangeOperation != null)
                loExchangeOperation.Clear();
            loExchangeOperation = null;
            if (loSegmentPermitted != null)
                loSegmentPermitted.Clear();
            loSegmentPermitted = null;
            
            navCrud = null;

            // Each combo is unhooked from its handlers and its data before the field is nulled;
            // the null checks let this block run even if the combo was already released.
            if (cboSendOutputto != null)
            {
                cboSendOutputto.SelectedIndexChanged -= new RoutedEventHandler(cboSendOutputto_SelectedIndexChanged);
                cboSendOutputto.KeyDown -= new KeyEventHandler(cboSendOutputto_KeyDown);
                cboSendOutputto.DataContext = null;
                cboSendOutputto.ItemsSource = null;
                cboSendOutputto.DisplayMember = null;
                cboSendOutputto.ValueMember = null;
                cboSendOutputto = null;
            }

            if (cboOrderBy != null)
            {
                cboOrderBy.KeyDown -= new KeyEventHandler(cboOrderBy_KeyDown);
                cboOrderBy.DataContext = null;
                cboOrderBy.ItemsSource = null;
                cboOrderBy.DisplayMember = null;
                cboOrderBy.ValueMember = null;
                cboOrderBy = null;
            }
            objQuanevo = null;
            objReport = null;
            txtFileName.Text = null;
            txtFileName.Mask = null;
            txtFileName = null;
            spNoOfCopies = null;
            objSFD = null;
            documentPreview = null;

            layoutControl1 = null;
            layitemSorting = null;
            layoutGroup1 = null;
            layoutGroup3 = null;
            layoutGroup6 = null;
            layoutItem1 = null;
            layoutItem2 = null;
            layoutItem3 = null;
            
            biPrintPropertiesView = null;
            // The root's data context is cleared before the root and the window content are
            // released.
            LayoutRoot.DataContext = null;
            LayoutRoot = null; Content = null;

        }
        #endregion
    }
}
