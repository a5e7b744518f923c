/*
 * Loads the report's data, runs its print and export flow, and drives the client search window for
 * one report screen. FillData picks a service call from tcoptionname and CurrCRUDState. Each async
 * completion handler detaches itself and clears IsLoading. Printing runs in a fixed order: the
 * toolbar Print callback opens an option dialog, and its OK handler requests report rows. The
 * completion of that request starts a duplex letter job and listens for pushed per-client statuses
 * until DuplexExpStatus raises PDFCompleted. The letter job's completion then offers the zip for
 * download. mlist55 and lstEmailLogGrid share one list, so status updates show in both.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ServiceModel;
using Serialization;
using System.IO;
using System.Data;
using System.ComponentModel;
using System.Globalization;

using AppControls;
using Model;
using DevExpress.Xpf.Editors;
using FenraTo.MainReportProxy;
using DevExpress.XtraReports;
using DevExpress.Mvvm;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Bars;

using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core.ServerMode;
using DevExpress.Xpf.Grid.Native;
using System.Reflection;
using System.Security.Cryptography;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Mvvm.POCO;
using DevExpress.Xpf.Accordion;
using DevExpress.Xpf.Core;
using DevExpress.XtraGrid;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Grid.Extensions;











namespace FenraTo.MainReport
{
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {


        /// <summary>
        /// Chooses the load path from tcoptionname. The pool-details option loads master data
        /// through the day-to-day client, and the MIS option loads nothing. Every other option goes
        /// by CurrCRUDState: "Ok" calls ipofileexp for the date range, and "Refresh" calls
        /// mtfstockmovement. Any other state does nothing.
        /// </summary>
        private void FillData()
        {

            if (tcoptionname == "brDpPoolDeta2910")
            {
                mClient = ServiceFactory.CreateDayToDayClient();
                mClient.GetmasterCompleted += new EventHandler<FenraTo.DayToDayProxy.GetmasterCompletedEventArgs>(mClient_GetmasterCompleted);
                mClient.GetmasterAsync("", "", null);
            }
            else if (tcoptionname != "brMISReports2780")
            {

                if (CurrCRUDState == "Ok")
                {
                    // The text returned by Helper.year4Dig must match dd/MM/yyyy exactly.
                    // Otherwise ParseExact throws a FormatException, and FillData does not catch
                    // it.
                    dtStart.DateTime = DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtEnd.DateTime = DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    lodata = ServiceFactory.CreateUtilityServiceClient();
                    IsLoading = true;
                    // The handler is subscribed before the async call starts, so the completion
                    // cannot be raised before anything is listening.
                    lodata.ipofileexpCompleted += new EventHandler<FenraTo.UtilityServiceProxy.ipofileexpCompletedEventArgs>(lodata_ipofileexpCompleted);
                    lodata.ipofileexpAsync(dtStart.DateTime, dtEnd.DateTime);

                }
                else if (CurrCRUDState == "Refresh")
                {
                    dtStart.DateTime = DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtEnd.DateTime = DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    mClient = ServiceFactory.CreateDayToDayClient();
                    IsLoading = true;
                    mClient.mtfstockmovementCompleted += new EventHandler<FenraTo.DayToDayProxy.mtfstockmovementCompletedEventArgs>(mClient_mtfstockmovementCompleted);
                    // The last argument is CurrCRUDState, which is always "Refresh" in this
                    // branch. The literal 1 and the client code text are passed along unchanged.
                    mClient.mtfstockmovementAsync(dtStart.DateTime, dtEnd.DateTime, 1, ctxtClientCode.Text, CurrCRUDState);

                }

            }



        }


        /// <summary>
        /// Clears both DP fields and detaches itself before decoding. Removing a newly built
        /// delegate works because delegate equality compares target and method, so a reused _master
        /// will not call this handler twice.
        /// </summary>
        private void _master_getEditRecCompleted(object sender, FenraTo.MasterProxy.getEditRecCompletedEventArgs e)
        {
            lePledgeedpid.Text = string.Empty;
            txtdpcode.Text = string.Empty;
            _master.getEditRecCompleted -= new EventHandler<FenraTo.MasterProxy.getEditRecCompletedEventArgs>(_master_getEditRecCompleted);
            IsLoading = false;
            try
            {

                List<ListContainer> list = new List<ListContainer>();

                // Both checks must pass: ErrorHandle must accept e.Error, and Execute must decode
                // e.Result into list.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out list))
                    {
                        // Reading list[15] needs at least sixteen containers; a shorter list
                        // throws, and the catch below logs it. A null or empty list leaves
                        // _listDPCOde with its earlier value.
                        if (list != null && list.Count > 0)
                            _listDPCOde = DeCompressor.Execute<List<DPDetailsSC>>(list[15].ListItem);
                        // Setting the template to null first makes the next assignment a real
                        // property change. A dependency property raises no change when it is set
                        // to the value it already holds.
                        lePledgeedpid.PopupContentTemplate = null;
                        lePledgeedpid.PopupContentTemplate = FindResource("OpnTypColumnPoaFlag") as ControlTemplate;
                        // Only entries whose Cbenaccount is "N" are offered. Where is deferred, so
                        // the filter runs again whenever the editor enumerates the items. Display
                        // and value both use Cdpid, so the selected value is the shown id.
                        this.lePledgeedpid.ItemsSource = _listDPCOde.Where(x => x.Cbenaccount == "N");
                        this.lePledgeedpid.DisplayMember = "Cdpid";
                        this.lePledgeedpid.ValueMember = "Cdpid";


                    }
            }
            catch (Exception eobj)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eobj.Message, eobj.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the combo text from the selected settlement row. For example, EXCHCODE "A",
        /// GROUPCODE "B" and VALLAN "C" give "A-B-C". When nothing is selected, or the item is not
        /// a getSettlementMaster, the as-cast yields null and the text is cleared.
        /// </summary>
        void FormatComboString()
        {

            selectstring = cboExchangeBooktype.SelectedItem as getSettlementMaster;
            if (selectstring != null)
            {

                string text = selectstring.EXCHCODE + "-" + selectstring.GROUPCODE + "-" + selectstring.VALLAN;
                cboExchangeBooktype.Text = text;
            }
            else
                cboExchangeBooktype.Text = string.Empty;




        }





        /// <summary>
        /// Wires the btnBasic toolbar callbacks. Refresh, Info and Print are always set. The listed
        /// option names get Excel export and Save, and three of them also get Export; every other
        /// option gets Ok instead. Each callback reports true except Save, which returns
        /// CommandSave's result.
        /// </summary>
        void CrudNavigation()
        {
            btnBasic.RefreshFunc = () =>
            {
                BtnBasic_RefreshClick();
                return true;
            };

            if (tcoptionname == "brPersonalAd2761" || tcoptionname == "brInspection2760" || tcoptionname == "brDpPoolDeta2910"
                || tcoptionname == "brPersonalAd2923" || tcoptionname == "brperadd22948" || tcoptionname == "brperadd22972" || tcoptionname == "brexpindfl2982" || tcoptionname == "brperadd22984")
            {
                btnBasic.ExportToExcelFunc = () => { BtnBasic_ExportToExcle(); return true; };
                if (tcoptionname == "brPersonalAd2761" || tcoptionname == "brperadd22948" || tcoptionname == "brexpindfl2982")
                    btnBasic.ExportFunc = () => { BtnBasic_ExportClick(); return true; };
                btnBasic.SaveFunc = () => { return CommandSave(); };
            }
            else
                btnBasic.OkFunc = () =>
                {
                    BtnBasic_OkClick();
                    return true;
                };

            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            btnBasic.PrintFunc = () =>
            {

                BtnBasic_PrintClick();
                return true;
            };


        }
        /// <summary>
        /// Builds a new modal print-option dialog on every call. The output types are added in a
        /// fixed order: PDF, Digital File, Entire PDF, Send Email. The OK handler reads the chosen
        /// option by its display text.
        /// </summary>
        void BtnBasic_PrintClick()
        {
            lcPrintOptSelected = string.Empty;
            string status = "Super Saver - Exhausted";
            string lcfileName = "SUPSAVER";

            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = (status + " Report");

            usrPrintOption = new BillPrintOption(" ");
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;

            _listReoprtOutputType = new List<ReoprtOutputType>();
            _listReoprtOutputType.Add(new ReoprtOutputType() { OutputTypeName = "PDF" });
            _listReoprtOutputType.Add(new ReoprtOutputType() { OutputTypeName = "Digital File" });
            _listReoprtOutputType.Add(new ReoprtOutputType() { OutputTypeName = "Entire PDF" });
            _listReoprtOutputType.Add(new ReoprtOutputType() { OutputTypeName = "Send Email" });








            // The output list is bound only once the option control has loaded, so the combo gets
            // its items when it enters the visual tree.
            usrPrintOption.Loaded += (Src, e) =>
            {
                usrPrintOption.cboSendOutputto.ItemsSource = _listReoprtOutputType;
            };


            usrPrintOption.lytWeeklyLedger.Visibility = Visibility.Visible;
            usrPrintOption.layoutItem1.Visibility = Visibility.Collapsed;
            usrPrintOption.layoutItem11.Visibility = Visibility.Visible;


            usrPrintOption.chkAlphaSel.IsReadOnly = false;
            usrPrintOption.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrPrintOption.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrPrintOption.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrPrintOption.lytAccountTo.Visibility = Visibility.Collapsed;
            usrPrintOption.rdRange.IsChecked = false;

            // Turns on the rdUds selection mode and its text box. The mask admits one to 1000
            // characters from the listed set, which matches MaxLength.
            usrPrintOption.rdUds.IsChecked = true;
            usrPrintOption.ctxtUdsSel.IsEnabled = true;
            usrPrintOption.ctxtUdsSel.MaxLength = 1000;
            usrPrintOption.ctxtUdsSel.Mask = @"[A-Z 0-9'~!@#$%^*()_\-+={}:;.,-\/?&quot;&lt;&gt;&amp;([)]{1,1000}";
            usrPrintOption.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpClient.Visibility = Visibility.Visible;

            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Visible;
            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Visible;
            usrPrintOption.lblOutPutOption.Visibility = Visibility.Collapsed;
            usrPrintOption.lblOutPutOption1.Visibility = Visibility.Collapsed;

            usrPrintOption.lytitmSeleClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytPageSkip.Visibility = Visibility.Collapsed;
            usrPrintOption.lytEconf.Visibility = Visibility.Collapsed;
            usrPrintOption.lytPrtBound.Visibility = Visibility.Collapsed;
            usrPrintOption.lytPrtFail.Visibility = Visibility.Collapsed;

            usrPrintOption.lblOutOptn.Visibility = Visibility.Collapsed;
            usrPrintOption.lblAscend.Margin = new Thickness(0, 0, 0, 0);

            // SUPSAVER is the default file name shown in the dialog.
            usrPrintOption.ctxtFilename.Text = lcfileName;
            usrPrintOption.chkAscending.IsChecked = false;



            usrPrintOption.cboSendOutputto.SelectedIndex = 0;



            // ShowDialog blocks until the window closes. The OK handler closes it itself after
            // reading the selection.
            usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
            dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
            dxBillPrint.Content = usrPrintOption;
            usrPrintOption.ccboOutput.Focus();
            dxBillPrint.ShowDialog();


        }

        /// <summary>
        /// Runs when OK is pressed in the print dialog. The chosen output text is read first,
        /// because the option control is disposed and nulled right after. "Send Email" is stored as
        /// "Send Mail", and that text later goes into the letter request.
        /// </summary>
        private void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            lcPrintOptSelected = (usrPrintOption.cboSendOutputto.DisplayText == "Send Email" ? "Send Mail" : usrPrintOption.cboSendOutputto.DisplayText);
            var outprgNo = (Convert.ToInt32(usrPrintOption.cboSendOutputto.SelectedIndex) == 0 || Convert.ToInt32(usrPrintOption.cboSendOutputto.SelectedIndex) == 1) ? Convert.ToInt32(usrPrintOption.cboSendOutputto.SelectedIndex) : 1;
            int outfile = 3;
            if (usrPrintOption != null)
            {
                usrPrintOption.Dispose();
                usrPrintOption = null;
            }

            dxBillPrint.Content = null;
            dxBillPrint.Close();
            // Only PDF, Entire PDF and Send Mail request data. "Digital File", or any other text,
            // only shows "Option Pending".
            if (lcPrintOptSelected == "PDF" || lcPrintOptSelected == "Entire PDF" || lcPrintOptSelected == "Send Mail")
            {
                DateTime dtFrom = DateTime.ParseExact(Helper.year4Dig(dtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime dtTo = DateTime.ParseExact(Helper.year4Dig(dtEnd.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));


                IsLoading = true;
                DateTime todaydate = DateTime.Today;

                // outfile is always 3 here. The request covers the dates parsed from the two date
                // editors.
                mClient1 = ServiceFactory.CreateMainReportsClient();

                mClient1.getSYDALIASuperSaverCompleted += new EventHandler<getSYDALIASuperSaverCompletedEventArgs>(objMainReport_getSYDALIASuperSaverCompleted);
                mClient1.getSYDALIASuperSaverAsync(outfile, dtFrom, dtTo);

            }
            else
                MessageHelper.Show("Option Pending", "Option");

        }



        /// <summary>
        /// Completion of the report-data request. The first decoded container holds the rows, and
        /// each row becomes one EmailLogGrid entry with status "Pending". When no rows come back, a
        /// message is shown and no letter job starts.
        /// </summary>
        private void objMainReport_getSYDALIASuperSaverCompleted(object sender, getSYDALIASuperSaverCompletedEventArgs e)
        {

            IsLoading = false;
            mClient1.getSYDALIASuperSaverCompleted -= new EventHandler<getSYDALIASuperSaverCompletedEventArgs>(objMainReport_getSYDALIASuperSaverCompleted);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out _listContainer, true))
                {
                    string fileName = e.XMLFileName;

                    List<getSYDALIASuperSaver> mgetSYDALIASuperSaver = DeCompressor.Execute<List<getSYDALIASuperSaver>>(_listContainer[0].ListItem);

                    if (mgetSYDALIASuperSaver != null && mgetSYDALIASuperSaver.Count > 0)
                    {
                        lstEmailLogGrid = new List<EmailLogGrid>();
                        mgetSYDALIASuperSaver.ForEach(X => lstEmailLogGrid.Add(new EmailLogGrid { CCLIENTCODE = X.CCLIENTCODE, CCLIENTNAME = X.CLIENTNAME, CSENDSTATUS = "Pending", CBRANCHCODE = X.BRCODE }));

                        // mlist55 refers to the same list object, so status updates made through
                        // mlist55 also change lstEmailLogGrid.
                        mlist55 = lstEmailLogGrid;

                        // Only the "PDF" option opens the Export Status tab and starts its timer.
                        // Entire PDF and Send Mail still start the letter job, but without the
                        // tab.
                        if (lcPrintOptSelected == "PDF")
                        {
                            AddTabItem(DuplexExpStatus, "Export Status");

                            DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
                            DuplexExpStatus.IntializeValue();
                            DuplexExpStatus.myFlipper.StartTimer();
                        }
                        IsLoading = true;



                        mDuplex = ServiceFactory.CreateReportProgressServiceClient();
                        mDuplex.getSuperSaverLetterCompleted += new EventHandler<FenraTo.ReportProgressDuplexProxy.getSuperSaverLetterCompletedEventArgs>(mDuplex_getSuperSaverLetterCompleted);

                        // The server file name from the data request is passed on with the option
                        // and "|3" appended, for example "Send Mail|3".
                        mDuplex.getSuperSaverLetterAsync(fileName, lcPrintOptSelected + "|3", "");

                        // The status push is a static ServiceFactory event. It is detached only
                        // when DuplexExpStatus raises PDFCompleted.
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(mDuplex_PdfGeneratedCountReceived);

                        DuplexExpStatus.PDFCompleted += (s1, e1) =>
                        {
                            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(mDuplex_PdfGeneratedCountReceived);
                        };
                    }

                    else
                        MessageHelper.Show("No Details Exist for the Criteria Selected", "Error");

                }
            }
        }

        /// <summary>
        /// Completion of the letter job. It acts only when ErrorHandle accepts the error, and it
        /// treats a message result of 0 as the user choosing to save.
        /// </summary>
        private void mDuplex_getSuperSaverLetterCompleted(object sender, FenraTo.ReportProgressDuplexProxy.getSuperSaverLetterCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                IsLoading = false;

                ErrorWindow.Result messageBoxResult = MessageHelper.Show("PDF Exported successfully. Click OK to Save", "Export Completed");
                if (messageBoxResult == 0)
                {
                    try
                    {



                        string fileName = e.Result;

                        DownloadEngine = new DownloadEngine();
                        DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                        string FileName;

                        FileName = e.Result;

                        // The returned name gets ".zip" appended: a result of "ABC" becomes
                        // "ABC.zip". That name serves both as the dialog default and as the name
                        // passed to DownloadReportFile.
                        FileName = FileName + ".zip";
                        fileDialog = new SaveFileDialog();
                        fileDialog.DefaultFileName = FileName;

                        if (fileDialog.ShowDialog() == true)
                        {
                            // The stream opened from the chosen file is handed to DownloadEngine
                            // along with the dialog. The download completes in
                            // DownloadEngine_DownloadFileCompleted. If the dialog is cancelled,
                            // nothing is downloaded.
                            DownloadEngine.fileStream = fileDialog.OpenFile();
                            DownloadEngine.fileDialog = fileDialog;
                            DownloadEngine.DownloadReportFile(FileName, fileDialog.FileName);
                            base.StartLoadingPanel("Downloading Files..");
                        }
                    }
                    catch (Exception eobj)
                    {
                        IsLoading = false;
                        AppControls.MessageHelper.Show(eobj.Message, "Error");
                    }
                }
                else IsLoading = false;

            }
        }
        /// <summary>
        /// Handles each pushed status batch. ClientDetails is deserialized into ReportStatus items,
        /// and every EmailLogGrid entry whose CCLIENTCODE equals an item's ConfirmationNumber takes
        /// that item's Status. The status grid is then refreshed with the whole list, once per
        /// item. Exceptions are only logged, so the grid may keep older statuses.
        /// </summary>
        void mDuplex_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {

                Model.ReportStatusByre _ReportByres = e.ReportStatusn;

                _ReportStatus = (List<ReportStatus>)Server.Deserialize(_ReportByres.ClientDetails);

                string Remark = "PDF File Generation Completed";
                foreach (var item in _ReportStatus)
                {
                    if (mlist55 != null)
                    {
                        // ToList is needed because ForEach is a List method, not a LINQ one.
                        mlist55.Where(ait => ait.CCLIENTCODE == item.ConfirmationNumber)
                        .Select(Y => Y)
                        .ToList()
                        .ForEach(aita => aita.CSENDSTATUS = item.Status);

                        DuplexExpStatus.StatusUpdate(mlist55, item.Status, Remark);
                    }
                }
                _ReportStatus = null;
                _ReportByres = null;
            }
            catch (Exception eobj)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eobj.Message, eobj.StackTrace, MethodBase.GetCurrentMethod().Name);
            }


        }
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Detaches the three search handlers. btnSearch_Click adds RadioButtonChecked again on
        /// each open, so without this every open would stack another handler.
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            search.Closed -= new EventHandler(search_Closed);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }

        /// <summary>
        /// Copies NSelect from the changed region item to the _Regioncode entry with the same
        /// CODE_DESC. There must be exactly one such entry: SingleOrDefault throws on duplicates
        /// and returns null when there is none.
        /// </summary>
        private void _Regioncode_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            _Regioncode.SingleOrDefault(x => x.CODE_DESC == (sender as GetRegionMaster).CODE_DESC).NSelect = (sender as GetRegionMaster).NSelect;
        }
        /// <summary>
        /// Shows the selected scan row's image in a modal 600x400 preview. A row must be selected,
        /// because a null SelectedItem fails at the image check. A row without image bytes shows a
        /// message instead.
        /// </summary>
        private void Button_Click(object sender, RoutedEventArgs e)
        {
            rmscatlookup _rmscat = new rmscatlookup();
            _rmscat = gridScanDocumentDetail.SelectedItem as rmscatlookup;
            if (_rmscat.image != null)
            {
                Image image = new Image { Width = 600, Height = 400 }; image.Source = FenraTo.MenuPage.ConvertBytetoImage(_rmscat.image);
                if (image != null && image.Source != null)
                {
                    dxWindow = new BaseDXWindow();
                    dxWindow.Content = null;
                    dxWindow.Title = "Image Preview";
                    dxWindow.HorizontalAlignment = HorizontalAlignment.Center;
                    dxWindow.VerticalAlignment = VerticalAlignment.Center;
                    dxWindow.Content = image;
                    dxWindow.ShowDialog();
                }
            }
            else
            {
                MessageHelper.Show("Image Not Found For Mobile Request");
            }
        }


        /// <summary>
        /// The clicked radio button's Content is the filter: "All", "0-9" or a leading text.
        /// </summary>
        private void search_RadioButtonChecked(object sender, EventArgs e)
        {
            search.DataContext = null;
            search.ItemsSource = null;
            string whereclause = string.Empty;
            search.GridControl.ShowLoadingPanel = true;
            string lcfilter = ((RadioButton)sender).Content.ToString();

            // For these two options, once searchclick is true, the filter runs in memory over
            // mlistClient by CCLNTSHTNAME prefix, and "All" shows the whole cached list. Otherwise
            // the client list is reloaded from the server with an empty where clause.
            if (tcoptionname == "brperadd22972" || tcoptionname=="brperadd22984")
            {

                if (searchclick == true)
                {
                    if (lcfilter.Equals("All"))
                    {
                        lcfilter = string.Empty;
                        search.GridControl.ItemsSource = null;
                        search.GridControl.ShowLoadingPanel = false;
                        search.GridControl.ItemsSource = mlistClient;

                    }
                    else
                    {
                        List<getClientlisttable> getClientes = new List<getClientlisttable>();
                        getClientes = mlistClient.Where(x => x.CCLNTSHTNAME.StartsWith(lcfilter)).ToList();

                        search.GridControl.ItemsSource = null;
                        search.GridControl.ShowLoadingPanel = false;
                        search.GridControl.ItemsSource = getClientes;
                        getClientes = null;
                    }

                    lcfilter = null;
                }
                else
                {

                    if (lcfilter == "All")
                        lcfilter = "Refresh";
                    else if (lcfilter == "0-9")
                        lcfilter = "0-9";
                    else
                        lcfilter = lcfilter + "%";

                    searchclick = false;

                    _master = ServiceFactory.CreateMasterClient();
                    IsLoading = true;

                    search.ItemsSource = null;

                    _master.GetMainClientCompleted += new EventHandler<FenraTo.MasterProxy.GetMainClientCompletedEventArgs>(_master_GetMainClientCompleted);
                    _master.GetMainClientAsync(whereclause, "ClientSerch");

                    search.GridControl.ShowLoadingPanel = true;
                }

                if (tcoptionname=="brperadd22984")
                    blfocus = true;
            }
            else
            {
                // Other options filter on the server with an SQL fragment, always excluding Bank
                // and Cash types. "0-9" keeps accounts whose first character's ASCII code falls
                // outside 65–90, that is A–Z. A letter such as "B" gives FIBSACCT like 'B%'.
                // Quotes are doubled, so O' becomes O''.
                if (lcfilter == "All")
                    whereclause = string.Empty;
                else if (lcfilter == "0-9")
                    whereclause = " and (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                else
                    whereclause = whereclause + " and FIBSACCT like '" + lcfilter.Replace("'", "''") + "%' and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";

                if (tcoptionname != "brperadd22972")
                {
                    _master = ServiceFactory.CreateMasterClient();
                    IsLoading = true;

                    search.ItemsSource = null;

                    _master.GetMainClientCompleted += new EventHandler<FenraTo.MasterProxy.GetMainClientCompletedEventArgs>(_master_GetMainClientCompleted);
                    _master.GetMainClientAsync(whereclause, "ClientSerch");


                    search.GridControl.ItemsSource = null;
                    search.GridControl.ShowLoadingPanel = true;
                }
            }

        }


        /// <summary>
        /// Clears the client code and the grid, rebuilds the columns, and attaches
        /// RadioButtonChecked, which search_Closed removes again. The search window is then shown
        /// modally.
        /// </summary>
        void btnSearch_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            this.ctxtClientCode.Text = string.Empty;
            search.GridControl.ItemsSource = null;
            SearchGridColumnGenerator();
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();

        }
        /// <summary>
        /// Keeps the check editor in a field, disables the underlying selection while entire
        /// clients is the starting state, and hooks EditValueChanged. It then detaches itself,
        /// because Loaded can fire again when the control re-enters the visual tree and would add
        /// the handler twice.
        /// </summary>
        private void chkEntrClints_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireClients = (CheckEdit)sender;
            layUnderlyingSelection.IsEnabled = false;

            chkEntireClients.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEntireClients_EditValueChanged);

            this.chkEntireClients.Loaded -= new RoutedEventHandler(chkEntrClints_Loaded);
        }
        /// <summary>
        /// Same pattern as the entire-clients editor: starts with the date labels disabled and
        /// detaches itself after the first Loaded.
        /// </summary>
        private void chkdate_Loaded(object sender, RoutedEventArgs e)
        {
            chkdate = (CheckEdit)sender;
            lblapstartdt.IsEnabled = lblApdtEnd.IsEnabled = false;
            chkdate.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkdate_EditValueChanged);

            this.chkdate.Loaded -= new RoutedEventHandler(chkdate_Loaded);
        }
        /// <summary>
        /// Re-enables the selection choices. When Range is checked, it enables both name buttons
        /// and sets fromclient from whichever one has focus, leaving it unchanged if neither does.
        /// When UDS is checked, it enables only the UDS text.
        /// </summary>
        private void chkEntrClints_Unchecked(object sender, RoutedEventArgs e)
        {
            layUnderlyingSelection.IsEnabled = true;
            chkRange.IsEnabled = true;
            chkUDS.IsEnabled = true;
            if (chkRange.IsChecked == true)
            {
                butNameFrom.IsEnabled = butNameTo.IsEnabled = true;
                if (butNameFrom.IsFocused)
                    fromclient = true;
                else if (butNameTo.IsFocused)
                    fromclient = false;
            }
            else if (chkUDS.IsChecked == true)
                ctxtUdsSel.IsEnabled = true;


        }
        private void chkdate_Unchecked(object sender, RoutedEventArgs e)
        {
            lblapstartdt.IsEnabled = lblApdtEnd.IsEnabled = true;

        }

        /// <summary>
        /// Locks the selection layout and both mode switches while entire clients is chosen, the
        /// reverse of the Unchecked handler.
        /// </summary>
        private void chkEntrClints_Checked(object sender, RoutedEventArgs e)
        {
            layUnderlyingSelection.IsEnabled = false;
            chkRange.IsEnabled = false;
            chkUDS.IsEnabled = false;

        }        
    }
}
