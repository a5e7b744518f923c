/*
 * Drives the screen's toolbar actions. Import, OK/refresh, export, Excel export and print are
 * bound to handlers that branch on OptionName, check the selected rows of the shared _ExchSpanMar
 * list shown in grdBasketBreakup, and start asynchronous addon or report service calls after
 * setting IsLoading. Printing takes three steps: PrintClick shows a modal option dialog, its OK
 * handler closes that dialog and requests the report, and the completion handler prints it,
 * previews it or hands it on according to the chosen output index. That completion handler clears
 * IsLoading whether the request succeeds or fails.
 */
#region Assembly Files
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Reflection;
using System.Globalization;
using System.IO;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;

using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Printing.Core.Native;
using DevExpress.Xpf.Reporting;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Layout.Core;
using Model;
using DevExpress.Xpf.Core;
using System.ServiceModel;
#endregion

namespace FenraTo.GeneralUtilities
{
    public partial class BasketBreakup : BaseControl
    {
        #region ButtonFunction

        /// <summary>
        /// The button delegates return bool, so the void handlers are wrapped to return true, while
        /// Refresh and Export reuse OKClick through the bool wrappers further down.
        /// </summary>
        public void ButtonFuncCall()
        {

            btnbasic.ImportFunc = () =>
            {
                ImportData();
                return true;
            };

            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.OkFunc = () => { OKClick(); return true; };
            btnbasic.RefreshFunc = () => CommandRefresh();

            // Export runs the same OKClick query as Refresh, but with an "Export|" suffix that is
            // appended to the option name sent to the service.
            btnbasic.ExportFunc = () => CommandExport();
            btnbasic.ExportToExcelFunc = () => { ExportIlliudExcel(); return true; };
            btnbasic.PrintFunc = () => { PrintClick(); return true; };
        }


        /// <summary>
        /// Only the braddonpart22432 option exports; for any other option this does nothing. It
        /// records the click through the addon service without waiting for the reply, then writes
        /// grdScripDet, not grdBasketBreakup, to an Excel file.
        /// </summary>
        private void ExportIlliudExcel()
        {
            if (OptionName == "braddonpart22432")
            {
                AddonProxy = ServiceFactory.CreateAddonServiceClient();
                AddonProxy.OptionHistoryAsync("General Utilities", "Addon Utilities II-Illiquid Scrip Details-Excel Click", 22432);
                // The wait cursor covers the synchronous ExportDataGrid call and is reset to the
                // arrow once that call returns.
                this.Cursor = Cursors.Wait;
                GridControl Grid = grdBasketBreakup;
                string subTitle = "Illiquid Scrip Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                string customHeader = string.Empty;
                string customFooter = string.Empty;
                string reportFileName = ExportToExcel.ExportDataGrid(grdScripDet, "IlliquidScripDetails", "IlliquidScripDetails", subTitle, CurrentCompany.Telnofen, customHeader, customFooter, AppResources.XLVersion);
                this.Cursor = Cursors.Arrow;
            }

        }
        #endregion

        #region Print reports

        private void PrintClick()
        {

            // Only braddonpart22432 sets a title and a default file name. For other options the
            // dialog is built but never shown, and the else branch below reports that the option
            // is not enabled.
            string tcfilename = string.Empty;
            if (OptionName == "braddonpart22432")
            {
                _Title = "Illiquid Scrips";
                tcfilename = "ILIQSCRP";
            }


            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = _Title + " Report";
            usrPrintOption = new BillPrintOption(" ");
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;

            // The filter runs on Loaded, so it replaces the list the control fills from its
            // ComboFill resource. It keeps every output except PDF export and email.
            usrPrintOption.Loaded += (Src, e) =>
            {
                usrPrintOption.ccboOutput.ItemsSource = (usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };

            // The client, account, brokerage, company, sub-client and report-output groups are
            // collapsed because this report request passes none of those values; the file name box
            // is prefilled with tcfilename.
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;

            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;

            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;

            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;

            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;

            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;

            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            usrPrintOption.ctxtFilename.Text = tcfilename;
            if (OptionName == "braddonpart22432")
            {
                // Both handlers attach to the control and window created just above, so each
                // dialog gets exactly one subscription of each.
                usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
                dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
                dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
                dxBillPrint.Content = usrPrintOption;
                usrPrintOption.ccboOutput.Focus();
                dxBillPrint.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Option Not Enable");
            }
        }

        /// <summary>
        /// Runs on every close, including the Close() call in the OK handler, so dxBillPrint is
        /// null once the dialog is gone.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;
        }


        void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The sender is the chosen options object, not the dialog control. Content is cleared
            // before Close because closing fires dxBillPrint_Closed, which sets dxBillPrint to
            // null.
            _PrintOptionsSC = (PrintOptionsSC)(sender);
            if (usrPrintOption != null) { usrPrintOption.Dispose(); usrPrintOption = null; }
            dxBillPrint.Content = null;
            dxBillPrint.Close();
            IsLoading = true;
           


            string cPath = String.Empty;
            // The copy count is the index itself for indexes 0 and 1, and 1 otherwise: index 0
            // gives 0, index 1 gives 1, and index 2 or 3 gives 1.
            lnCopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;


            // Output indexes 0 to 3 send a report request. Every other index just makes a client
            // and sets the busy flag, so for those the flag is never cleared here.
            if (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 || _PrintOptionsSC.OutputIndex == 2 || _PrintOptionsSC.OutputIndex == 3)
            {
                mMainClient = ServiceFactory.CreateMainReportsClient();
                mWindowRep = ServiceFactory.CreateMyReportsClient();
                if (OptionName == "braddonpart22432")
                {
                    // Fixed request values: row number 1, empty company, name and recipient, and
                    // mode 0.
                    int COROWNO = 1;

                    // The end date goes out as dd/MM/yyyy text, while the start date is sent as a
                    // DateTime.
                    string lcEndDate = dtxtEnd.DateTime.ToString("dd/MM/yyyy");
                    string tccomp = "";
                    string CNAME = "";
                    string lctowhom = "";
                    int lnMode = 0;

                    IsLoading = true;
                    // The subscription sits on the client created just above, and the completion
                    // handler removes it again.
                    mMainClient.getDosSaudaregisterCompleted += new EventHandler<FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                    mMainClient.getDosSaudaregisterAsync(COROWNO, tccomp, CNAME, dtTransaction.DateTime, lcEndDate, lctowhom, _PrintOptionsSC.OutputIndex, lnCopies, _PrintOptionsSC.cFileName, OptionName, lnMode, 0);
                }
                IsLoading = true;
            }
            else
            {
                mMainClient = ServiceFactory.CreateMainReportsClient();
                IsLoading = true;
            }
        }

        void mClient_getDosSaudaregisterCompleted(object sender, FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Removing a new delegate works because delegate removal matches on the same
                // method and target.
                mMainClient.getDosSaudaregisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosSaudaregisterCompletedEventArgs>(mClient_getDosSaudaregisterCompleted);
                // Output index 2 for braddonpart22432 unpacks the XML and builds the span margin
                // report. Otherwise index 0 prints through PrintData mode 1, index 1 through mode
                // 2 and index 3 through mode 4; any other index does nothing.
                if (OptionName == "braddonpart22432" && _PrintOptionsSC.OutputIndex == 2)
                {
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    
                    Web.Reports.SpanMarginClientRpt SpanRpt = new FenraTo.Web.Reports.SpanMarginClientRpt();
                    // The report reads its data from the unpacked file, named after the zip
                    // without ".zip": a result named X.zip gives X.
                    SpanRpt.Parameters["MarginXML"].Value = e.Result.ZipName.Replace(".zip", "");
                    SpanRpt.Parameters["StartDate"].Value = dtTransaction.DateTime.ToString("dd/MM/yyyy");
                    SpanRpt.Parameters["EndDate"].Value  = dtxtEnd.DateTime.ToString("dd/MM/yyyy");
                    SpanRpt.Parameters["tcOptionType"].Value  = OptionName;
                    // Passes the configured report to ReportModel together with this control.
                    var ReportProp = new ReportModel(SpanRpt, this);
                }
                else  if (_PrintOptionsSC.OutputIndex == 0)
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1);
                else if (_PrintOptionsSC.OutputIndex == 1)
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2);
                else if (_PrintOptionsSC.OutputIndex == 3)
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4);
            }
            catch (Exception ex)
            {
                // Any failure, including a service error raised when e.Result is read, clears the
                // busy flag, queues a focus move back to the start date through the Dispatcher and
                // logs the exception.
                IsLoading = false;
                Dispatcher.BeginInvoke(() => { dtTransaction.Focus(); });
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// With fileName X, ExportOpt becomes "Export|X", and for braddonpart22432 OKClick sends
        /// "braddonpart22432Export|X". The other OKClick branches ignore the suffix.
        /// </summary>
        private bool CommandExport()
        {
            OKClick("Export|" + fileName);
            return true;
        }

        private bool CommandRefresh()
        {
            OKClick();
            return true;
        }

        #endregion

        #region Display Basic Grid

             private void OKClick(string ExportOpt = "")
        {
                 if (OptionName == "braddonpart22432" || OptionName == "brperadd22946")
                 {
                     // Each date is turned into its default string form, and its first ten
                     // characters are parsed as dd/MM/yyyy. This parses only when the current
                     // culture writes dates starting in that form; otherwise ParseExact throws
                     // FormatException.
                     DateTime lcFromDate = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                     DateTime lcToDate = DateTime.ParseExact(Convert.ToString(dtxtEnd.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                     IsLoading = true;
                     myTimer.StartTimer();
                     AddonProxy = ServiceFactory.CreateAddonServiceClient();
                     AddonProxy.GetSolvazaScripCompleted += new EventHandler<GetSolvazaScripCompletedEventArgs>(AddonProxy_GetSolvazaScripCompleted);
                     // The option name plus the optional export suffix is passed in both of the
                     // last two arguments.
                     AddonProxy.GetSolvazaScripAsync(lcFromDate, lcToDate, OptionName + ExportOpt, OptionName + ExportOpt);
                 }
                 else
                 {
                     // Every other option needs a bound grid. With no ItemsSource nothing happens
                     // and no message is shown.
                     if (grdBasketBreakup.ItemsSource != null)
                     {
                         // Selection is checked on _ExchSpanMar, but the calls below send the
                         // whole list, selected and unselected rows alike, with each row's Nselect
                         // flag included.
                         List<ExchSpanMarginSC> ExchSpanMargin = _ExchSpanMar.Where(row => row.Nselect == true).ToList();
                         if (ExchSpanMargin.Count > 0)
                         {
                             if (OptionName == "brexpindfl2358" || OptionName == "brexpindfl2473")
                             {
                                 if (OptionName == "brexpindfl2473")                           
                                 {
                                     // For brexpindfl2473 the settle value is written into the
                                     // first row only. Convert.ToInt32 throws on non-numeric text,
                                     // before the busy flag or timer is started.
                                     _ExchSpanMar[0].SETTLEVALLAN = Convert.ToInt32(spnSettle.Text);
                                     IsLoading = true;
                                     myTimer.StartTimer();

                                     AddonProxy = ServiceFactory.CreateAddonServiceClient();
                                     AddonProxy.ShortageTradeFileScCompleted += new EventHandler<ShortageTradeFileScCompletedEventArgs>(AddonProxy_ShortageTradeFileScCompleted);
                                     AddonProxy.ShortageTradeFileScAsync(_ExchSpanMar);
                                                                      
                                 }
                                 else
                                 {
                                     IsLoading = true;
                                     myTimer.StartTimer();

                                     AddonProxy = ServiceFactory.CreateAddonServiceClient();
                                     AddonProxy.getArbitrialCloseOutCompleted += new EventHandler<getArbitrialCloseOutCompletedEventArgs>(AddonProxy_getArbitrialCloseOutCompleted);
                                     AddonProxy.getArbitrialCloseOutAsync(_ExchSpanMar);                                

                                 }
                             }
                             else if (OptionName == "braddonpart22430")
                             {
                                 // Options not named in these branches do nothing when rows are
                                 // selected.
                                 IsLoading = true;
                                 myTimer.StartTimer();
                                 AddonProxy = ServiceFactory.CreateAddonServiceClient();
                                 AddonProxy.ProductStockMovementCompleted += new EventHandler<ProductStockMovementCompletedEventArgs>(AddonProxy_ProductStockMovementCompleted);
                                 AddonProxy.ProductStockMovementAsync(_ExchSpanMar);
                             }       
                         }
                         else
                         {
                             MessageHelper.Show("Please Select atleast one Exchange", "Select Exchange Problem", grdBasketBreakup);
                         }
                     }
                 }
             }
       

        /// <summary>
        /// Acts only for brexpindfl2358 and otherwise just returns true. lstTemp is reset to null,
        /// so it stays null when no row is selected and becomes the selected rows otherwise. Each
        /// selected row's transaction, execution and close dates must read as dd/MM/yyyy, or
        /// ParseExact throws FormatException out of the method.
        /// </summary>
        private bool Validate()
        {
            List<ExchSpanMarginSC> lstVali = new List<ExchSpanMarginSC>();
            ExchSpanMarginSC Temp = new ExchSpanMarginSC();

            if (OptionName == "brexpindfl2358")
            {

                int Count;
                Count = 0;
                lstTemp = null;
                foreach (var Item in _ExchSpanMar)
                {
                    if (Item.Nselect)
                    {
                        Count = Count + 1;

                        if (Count > 0)
                        {
                            lstTemp = _ExchSpanMar.Where(x => x.Nselect == true).ToList();
                        }
                        else
                        {
                            throw new Exception("Select atleast one Exchange ");
                        }
                        Temp.EXCHCODE = Item.EXCHCODE;
                        Temp.GROUPCODE = Item.GROUPCODE;
                        Temp.VALLAN = Item.VALLAN;                    
                        Temp.TDCLOSEOUT = DateTime.ParseExact(Item.TDTRANSACTIONDATE.ToString(), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        Temp.DOPDATE = DateTime.ParseExact(Item.DEXCUTIONDT.ToString(), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        Temp.DCLDATE = DateTime.ParseExact(Item.DCLDATE.ToString(), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        lstVali.Add(Temp);
                    }
                }
            }

            return true;
        }

        private void CreateRow()
        {
            if (grdBasketBreakup != null)
            {
                // The new row starts with empty, not null, owner code and account strings.
                modgrid.Add(new ExchSpanMarginSC { COOWNCODE = string.Empty, FIBSACCT = string.Empty });
                // Pending cell edits are committed before the rebind, so the edit is not lost.
                grdBasketBreakup.View.CommitEditing();
                // Clearing ItemsSource and then setting it back to modgrid makes the grid rebind
                // and show the row just appended.
                grdBasketBreakup.ItemsSource = null;
                grdBasketBreakup.ItemsSource = modgrid;
                // Puts the cursor on the new last row in the clientCode column, ready for entry.
                vwBasketBreakupPos.MoveLastRow();
                grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns["clientCode"];
            }
        }

        private void ImportData()
        {
            string lcBillno = string.Empty;
            string lccertNo = string.Empty;
            // For brImpindfile2424, selected rows without a margin file are deselected and
            // flagged. If that leaves no row selected, the method returns silently with the flags
            // visible. The cast requires ItemsSource to be a List<ExchSpanMarginSC>.
            if (OptionName == "brImpindfile2424" && grdBasketBreakup.ItemsSource != null)
            {
                foreach (var item in ((List<ExchSpanMarginSC>)grdBasketBreakup.ItemsSource).Where(x => x.Nselect && string.IsNullOrWhiteSpace(x.TCEXCHMARGINFILE)))
                {
                    item.Nselect = false;
                    item.ErrorFlag = "File is not Selected";
                }
                grdBasketBreakup.RefreshData();
                if (((List<ExchSpanMarginSC>)grdBasketBreakup.ItemsSource).Where(x => x.Nselect).Count() == 0)
                    return;

            }
            // braddonpart22432 imports nothing.
            if (OptionName == "braddonpart22432")
            {
            }
            else
            {
                string lcFromDate = dtTransaction.Text.Trim();

                if (grdBasketBreakup.ItemsSource != null)
                {
                    // If no row is selected the user is asked to select an exchange; if the grid
                    // is unbound the user is asked to refresh.
                    List<ExchSpanMarginSC> ExchSpanMargin = _ExchSpanMar.Where(row => row.Nselect == true).ToList();
                    if (ExchSpanMargin.Count > 0)
                    {
                        List<ExchSpanMarginSC> FileRow = _ExchSpanMar.Where(row => row.Nselect == true && string.IsNullOrWhiteSpace(row.TCEXCHMARGINFILE)).ToList();

                        if (OptionName == "braddonpart21908")
                        {

                            List<ExchSpanMarginSC> cFileRow = _ExchSpanMar.Where(row => row.Nselect == true && string.IsNullOrWhiteSpace(row.NEWFILENAME)).ToList();

                            // Any selected row without a margin file blocks the import, and so do
                            // two or more selected rows without a NEWFILENAME: one such row
                            // passes, two show the message.
                            if (FileRow.Count > 0 || cFileRow.Count > 1)
                            {
                                MessageHelper.Show("Please Select File", "File Problem", grdBasketBreakup);
                            }
                            else
                            {
                                IsLoading = true;
                                myTimer.StartTimer();
                                // Helper.year4Dig is applied to the displayed date text before it
                                // is parsed as dd/MM/yyyy.
                                DateTime lcDate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                                AddonProxy = ServiceFactory.CreateAddonServiceClient();
                                AddonProxy.getBasketBreakupCompleted += new EventHandler<getBasketBreakupCompletedEventArgs>(AddonProxy_getBasketBreakupCompleted);
                                // The whole list is sent along with the parsed transaction date.
                                AddonProxy.getBasketBreakupAsync(_ExchSpanMar, lcDate);
                            }
                        }
                        else if (OptionName == "brImpindfile2406" || OptionName == "brImpindfile2424")
                        {
                            if (FileRow.Count < 0)
                            {
                                MessageHelper.Show("Please Select File", "File Problem", grdBasketBreakup);
                            }
                            else
                            {
                                if (OptionName == "brImpindfile2406")
                                {
                                    IsLoading = true;
                                    myTimer.StartTimer();
                                    AddonProxy = ServiceFactory.CreateAddonServiceClient();
                                    AddonProxy.GetHavalaCopySCCompleted += new EventHandler<GetHavalaCopySCCompletedEventArgs>(AddonProxy_GetHavalaCopySCCompleted);
                                    // brImpindfile2406 sends the whole list.
                                    AddonProxy.GetHavalaCopySCAsync(_ExchSpanMar);
                                }
                                else if (OptionName == "brImpindfile2424")
                                {
                                    IsLoading = true;
                                    myTimer.StartTimer();
                                    DateTime lcDate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                    AddonProxy = ServiceFactory.CreateAddonServiceClient();
                                    AddonProxy.NoDmtDeliverySCCompleted += new EventHandler<NoDmtDeliverySCCompletedEventArgs>(AddonProxy_NoDmtDeliverySCCompleted);
                                    // brImpindfile2424 sends only the selected rows, which after
                                    // the first block all carry a margin file, together with the
                                    // transaction date.
                                    AddonProxy.NoDmtDeliverySCAsync(ExchSpanMargin, lcDate);
                                }

                            }
                        }
                        else if (OptionName == "brImpindfile2407")
                        {
                            List<ExchSpanMarginSC> cFilesubRow = _ExchSpanMar.Where(row => row.Nselect == true && string.IsNullOrWhiteSpace(row.CCERTIFICATESUB)).ToList();
                            List<ExchSpanMarginSC> cFileOrderbyRow = _ExchSpanMar.Where(row => row.Nselect == true && string.IsNullOrWhiteSpace(row.CORDERBY)).ToList();
                            List<ExchSpanMarginSC> cFileInered = _ExchSpanMar.Where(row => row.Nselect == true && string.IsNullOrWhiteSpace(row.CNINERESON)).ToList();
                            List<ExchSpanMarginSC> cFileDelesonRow = _ExchSpanMar.Where(row => row.Nselect == true && string.IsNullOrWhiteSpace(row.CDEPOSITORY)).ToList();
                            if (OptionName == "brImpindfile2407")
                            {
                                // The commodity delivery request is sent first; the timer and busy
                                // flag are started only after it has gone out.
                                AddonProxy = ServiceFactory.CreateAddonServiceClient();
                                AddonProxy.GetCommodityDeliverySCCompleted += new EventHandler<GetCommodityDeliverySCCompletedEventArgs>(AddonProxy_GetCommodityDeliverySCCompleted);
                                AddonProxy.GetCommodityDeliverySCAsync(_ExchSpanMar);
                            }
                            if (FileRow.Count < 0)
                            {
                                MessageHelper.Show("Please Select File", "File Problem", grdBasketBreakup);
                            }
                            else
                            {
                                myTimer.StartTimer();
                                IsLoading = true;
                            }
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Please Select One Exchange", "Exchange Selection Problem", grdBasketBreakup);
                    }
                }
                else
                {
                    MessageHelper.Show("Please Refersh Date", "Date Refresh Problem", grdBasketBreakup);
                }
            }
        }

        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            // Clearing the queue first means only this file is uploaded.
            UploadProgressBar.Items.Clear();
            Stream FileStreamInfo = null;

            FileStreamInfo = vFileInfo.OpenRead();
            // The open stream goes into the queued item. Setting the local variable to null
            // further down only drops this reference; it does not close the stream.
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, FileStreamInfo));
            // The handler address comes from the application's service URL by swapping
            // "/service1.svc" for "/Handler/ImportHairCut.ashx". A URL without that segment is
            // used unchanged.
            UploadProgressBar.WebHandlerUri = new Uri(((FenraTo.App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            // Each call adds another error subscription to the same control.
            UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
            UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
            UploadProgressBar.StartUpload();
            FileStreamInfo = null;

            // Returns the name taken from vFileInfo, not the FileName argument.
            return vFileInfo.Name;
        }

        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // The upload control's error message is shown to the user as it is.
            MessageHelper.Show(e.Message);
        }
       
        #endregion

        #region MatchWindow

        private void RegisteredSearchEvents()
        {
            // Hides the search window and subscribes to its Closed and SearchDone events. Each
            // call adds another pair of subscriptions to the same instance.
            search.Hide();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }
        #endregion
    }


}
