/*
 * Turns compressed XML result sets into typed row lists for the risk monitor grid, and runs the
 * flow that e-mails clients. Each parser method unzips its payload into the shared lcStream and
 * lcStreamReader fields, loads it with LINQ to XML and projects every matching element into a
 * model row. It returns the typed list as the single item of the shared loResult field and
 * collapses the top layout. On any exception it logs, clears IsLoading, re-enables controls and
 * returns null. Sending mail opens a selection dialog bound to _lcSortedList; confirming it copies
 * selections into loMarRiskMonitorData and starts an asynchronous service call whose status events
 * then update those same dialog rows.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Xml.Linq;
using System.IO;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;

using AppControls;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using System.Reflection;
using FenraTo.LDErrorWriter;
using Serialization;

namespace FenraTo
{
    public partial class MarRiskMonitor : BaseControl
    {
        /// <summary>
        /// Parses tblMfnotional elements; its steps are the template the other five parsers repeat
        /// with different element and property sets.
        /// </summary>
        public List<object> Mfnotional(clsZipFile _result)
        {
            try
            {
                // loResult is replaced with a new list rather than cleared, so a list returned by
                // an earlier call keeps its contents.
                loResult = new List<object>();
                // The decompressed bytes are wrapped in a MemoryStream kept in the shared lcStream
                // field, which the reader on the next line consumes as text.
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                // Descendants below searches every level under this root, so matching rows are
                // found however deeply the payload nests them.
                XElement el = XDocument.Load(lcStreamReader).Root;
                loMfnotional = new List<tblMfnotional>();
                loMfnotional = (
                                    from a in el.Descendants("tblMfnotional")
                                    select new tblMfnotional
                                    {
                                        // String fields fall back to "Default Name" because
                                        // casting a missing XElement to string gives null. Numeric
                                        // fields have no fallback: a missing NSETTLEMENT makes the
                                        // int cast throw ArgumentNullException, and text like
                                        // "abc" throws FormatException. Both land in the catch, so
                                        // one bad element makes the whole call return null rather
                                        // than a partial list. For example, an element without
                                        // CCLIENTCODE and with NSETTLEMENT 3 gives ClientCode
                                        // "Default Name" and Settlement 3.
                                        ClientCode = ((string)a.Element("CCLIENTCODE")) ?? "Default Name",
                                        ExchCode = ((string)a.Element("CEXCHCODE")) ?? "Default Name",
                                        GroupName = ((string)a.Element("CGROUPNAME")) ?? "Default Name",
                                        BooktypeCode = ((string)a.Element("CBOOKTYPECODE")) ?? "Default Name",
                                        Settlement = (int)(a.Element("NSETTLEMENT")),
                                        MFNotional = (double)(a.Element("NMFNOTIONAL")),
                                    }
                                ).ToList();
                // The typed list is the only item, so it sits at index 0 of the returned
                // List<object>.
                loResult.Add(loMfnotional);
                // The layout collapses only after parsing succeeds; on failure it is left as it
                // was.
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                // GetCurrentMethod supplies this method's own name to the log. The next two lines
                // reset the loading flag and re-enable controls so the screen is not left locked,
                // and null signals failure to the caller.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Parses tblFoposition elements the same way, with fourteen fields per row.
        /// </summary>
        public List<object> Foposition(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                XElement el = XDocument.Load(lcStreamReader).Root;
                loFoposition = new List<tblFoposition>();
                loFoposition = (
                                    from a in el.Descendants("tblFoposition")
                                    select new tblFoposition
                                    {
                                        ClientCode = ((string)a.Element("CCLIENTCODE")) ?? "Default Name",
                                        ExchCode = ((string)a.Element("CEXCHCODE")) ?? "Default Name",
                                        Vallan = (int)(a.Element("NVALLAN")),
                                        DtOfTran = (DateTime)a.Element("DDTOFTRAN"),
                                        ScripCode = ((string)a.Element("CSCRIPCODE")) ?? "Default Name",
                                        StrikePrice = (double)(a.Element("NSTRIKEPRICE")),
                                        OptionType = ((string)a.Element("COPTIONTYPE")) ?? "Default Name",
                                        ScripName = ((string)a.Element("CSCRIPNAME")) ?? "Default Name",
                                        GrossQty = (double)(a.Element("NGROSSQTY")),
                                        NetQty = (double)(a.Element("NNETQTY")),
                                        NetValue = (double)(a.Element("NNETVALUE")),
                                        MarketRate = (double)(a.Element("NMARKETRATE")),
                                        GrsExposure = (double)(a.Element("NGRSEXPOSURE")),
                                        ProLoss = (double)(a.Element("NPROLOSS")),
                                    }
                                ).ToList();
                loResult.Add(loFoposition);
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }

        }

        /// <summary>
        /// Parses tblExspantotal elements; here the model properties carry the same names as the
        /// XML elements.
        /// </summary>
        public List<object> Exspantotal(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                XElement el = XDocument.Load(lcStreamReader).Root;
                loExSpantotal = new List<tblExspantotal>();
                loExSpantotal = (
                                    from a in el.Descendants("tblExspantotal")
                                    select new tblExspantotal
                                    {
                                        CCLIENTCODE = ((string)a.Element("CCLIENTCODE")) ?? "Default Name",
                                        CEXCHCODE = ((string)a.Element("CEXCHCODE")) ?? "Default Name",
                                        NSPANMARGIN = (double)(a.Element("NSPANMARGIN")),
                                        NMVMMARGIN = (double)(a.Element("NMVMMARGIN")),
                                        NCURRMARGIN = (double)(a.Element("NCURRMARGIN")),
                                        NDELIVERYMARGIN = (double)(a.Element("NDELIVERYMARGIN")),
                                    }
                                ).ToList();
                loResult.Add(loExSpantotal);
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Parses tblSpanbreakup elements into per-scrip margin rows, using the same fallback and
        /// failure rules.
        /// </summary>
        public List<object> Spanbreakup(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                XElement el = XDocument.Load(lcStreamReader).Root;
                loSpanbreakup = new List<tblSpanbreakup>();
                loSpanbreakup = (
                                    from a in el.Descendants("tblSpanbreakup")
                                    select new tblSpanbreakup
                                    {
                                        ClientCode = ((string)a.Element("CCLIENTCODE")) ?? "Default Name",
                                        ExchCode = ((string)a.Element("CEXCHCODE")) ?? "Default Name",
                                        ScripCode = ((string)a.Element("CSCRIPCODE")) ?? "Default Name",
                                        ScripName = ((string)a.Element("CSCRIPNAME")) ?? "Default Name",
                                        SpanMargin = (double)(a.Element("NSPANMARGIN")),
                                        MVMMargin = (double)(a.Element("NMVMMARGIN")),
                                        CurrMargin = (double)(a.Element("NCURRMARGIN")),
                                    }
                                ).ToList();
                loResult.Add(loSpanbreakup);
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Parses tblCollateral elements. Both RECDATE and EXPIRYDATE are required, so an element
        /// missing either date makes the method return null.
        /// </summary>
        public List<object> Collateral(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                XElement el = XDocument.Load(lcStreamReader).Root;
                loCollateral = new List<tblCollateral>();
                loCollateral = (
                                    from a in el.Descendants("tblCollateral")
                                    select new tblCollateral
                                    {
                                        ClientCode = ((string)a.Element("CCLIENTCODE")) ?? "Default Name",
                                        RecDate = (DateTime)a.Element("RECDATE"),
                                        InstrumentType = ((string)a.Element("INSTRUMENTTYPE")) ?? "Default Name",
                                        InstNumber = ((string)a.Element("INSTNUMBER")) ?? "Default Name",
                                        CollateralBefore = (double)(a.Element("NCOLLATERALBEFORE")),
                                        CollateralRemarks = ((string)a.Element("COLLATERALREMARKS")) ?? "Default Name",
                                        Collateral = (double)(a.Element("NCOLLATERAL")),
                                        ExpiryDate = (DateTime)a.Element("EXPIRYDATE")
                                    }
                                ).ToList();
                loResult.Add(loCollateral);
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Parses tblScripcollateral elements. NQUANTITY goes through an int cast, so fractional
        /// text such as "10.5" throws FormatException and the call returns null.
        /// </summary>
        public List<object> Scripcollateral(clsZipFile ParamReult)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(ParamReult, true, ".xml", "", false));
                lcStreamReader = new StreamReader(lcStream);
                XElement el = XDocument.Load(lcStreamReader).Root;
                loScripcollateral = new List<tblScripcollateral>();
                loScripcollateral = (
                                        from a in el.Descendants("tblScripcollateral")
                                        select new tblScripcollateral
                                        {
                                            ClientCode = ((string)a.Element("CCLIENTCODE")) ?? "Default Name",
                                            ScripCode = ((string)a.Element("CSCRIPCODE")) ?? "Default Name",
                                            ScripName = ((string)a.Element("CSCRIPNAME")) ?? "Default Name",
                                            Quantity = (int)(a.Element("NQUANTITY")),
                                            MarketRate = (double)(a.Element("NMARKETRATE")),
                                            HairCut = (double)(a.Element("NHAIRCUT")),
                                            CollateralBefore = (double)(a.Element("NCOLLATERALBEFORE")),
                                            Collateral = (double)(a.Element("NCOLLATERAL")),
                                        }
                                    ).ToList();
                loResult.Add(loScripcollateral);
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Enables or disables this group of option controls together, so they always share one
        /// state.
        /// </summary>
        private void EnableOnAccured(bool isTrue)
        {
            nchkCrBalInt.IsEnabled = isTrue;
            nchkSetOffCash.IsEnabled = isTrue;
            ntxtIntAbove.IsEnabled = isTrue;
            nchkExclFO.IsEnabled = isTrue;
            nchkSetoffBal.IsEnabled = isTrue;
            dtxtStartDate.IsEnabled = isTrue;
            dtxtEndDate.IsEnabled = isTrue;
        }
        private void ButtonFuncCall()
        {
            // Each toolbar delegate returns true once its action has been started. Refresh is
            // skipped while lRefreshedClicked is set, so a repeated click does not start a second
            // screen refresh.
            navCrud.RefreshFunc = new Func<bool>(() =>
            {
                if (!lRefreshedClicked)
                {
                    RefreshClick("Screen");
                }
                return true;
            });
            navCrud.ExportToExcelFunc = new Func<bool>(() =>
            {
                ExcelClick();
                return true;
            });
            navCrud.SaveFunc = new Func<bool>(() =>
            {
                SaveClick();
                return true;
            });
            navCrud.ExportFunc = new Func<bool>(() =>
            {
                // Export reuses the refresh path with the "Export" mode, where the refresh button
                // uses "Screen".
                RefreshClick("Export");
                return true;
            });
            navCrud.SMSFunc = new Func<bool>(() =>
            {
                fnSmsClick();
                return true;
            });
            navCrud.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });
            // Settings is bound to the method group directly, so its own bool result goes back to
            // the toolbar.
            navCrud.SettingsFunc = new Func<bool>(commandsavesetting);
            // SendMailFunc is assigned only for this option value; for any other option it keeps
            // whatever navCrud already held.
            if (tcOption == "brMultiFirmC1134")
                navCrud.SendMailFunc = new Func<bool>(SendEmailToClient);
        }
        /// <summary>
        /// Returns false when one of the early checks stops the send. It returns true otherwise,
        /// including after the dialog closes without confirming.
        /// </summary>
        private bool SendEmailToClient()
        {
            // The requirement that the grid be loaded first applies only when tcOption equals this
            // value.
            if (tcOption == "brDebtorsCre1834" && this.grdMarRiskMonitor.ItemsSource == null)
            {
                MessageHelper.Show("Refresh Button Not Clicked");
                return false;
            }
            // Keeps every row whose CEMAILADDRESS is not the empty string; this list is replaced
            // again at confirmation with the selected rows only.
            lsttSendEmail = loMarRiskMonitorData.Where(x => x.CEMAILADDRESS != "").ToList();
            if (lsttSendEmail != null && lsttSendEmail.Count() == 0)
            {
                MessageHelper.Show("No Client Details Exist Having Email-ID");
                return false;
            }
            if (lsttSendEmail != null && lsttSendEmail.Count() > 0)
            {
                _lcSortedList = null;
                // Projects the rows into SMSSEND items so the SMS dialog can be reused for mail.
                // CMOBILE carries the e-mail address, the status starts as "Pending" and NSelect
                // starts false, so no client is preselected. Rows are sorted by client name.
                _lcSortedList = (from a in lsttSendEmail
                                 where (a.CEMAILADDRESS != "")
                                 select new SMSSEND
                                 {
                                     CCLIENTCODE = a.ClientCode,
                                     CCLIENTNAME = a.ClientName,
                                     CMOBILE = a.CEMAILADDRESS,
                                     CMESSAGE = "",
                                     CSTATUS = "Pending",
                                     NSelect = false
                                 }).OrderBy(a => a.CCLIENTNAME).ToList();
                // A new dialog is built on each call. Its column captions and sizes are adjusted
                // for e-mail, and the message column is hidden because CMESSAGE is empty.
                gcSMS = new LDSendSMS();
                gcSMS.Title = "Send Email Status";
                gcSMS.grdSMSDetails.Width = 1060;
                gcSMS.grdSMSDetails.Height = 500;
                gcSMS.nReportCode = 555;
                gcSMS.IsSizable = true;
                gcSMS.colMobile.Header = "Email-ID";
                gcSMS.colMobile.Width = new GridColumnWidth(280);
                gcSMS.colClientName.Width = new GridColumnWidth(300);
                gcSMS.colMessage.Visible = false;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                // The handler is attached to this new dialog instance, so checking its confirm
                // button starts the send for the rows selected in it.
                gcSMS.btnSrchCnfm.Checked += new RoutedEventHandler(btnSrchCnfm_Checked);
                // The grid is bound to the same SMSSEND objects held in _lcSortedList, so checkbox
                // edits set NSelect on them and the status handler later edits these objects
                // directly.
                gcSMS.GridControl.ItemsSource = _lcSortedList;
                gcSMS.GridControl.ShowLoadingPanel = false;
                // ShowDialog blocks until the user closes the dialog; the send itself runs from
                // btnSrchCnfm_Checked while the dialog is open.
                gcSMS.ShowDialog();
            }
            else
                MessageHelper.Show("No Details Exist for the Criteria Selected", "No Details Found");
            return true;
        }
        private void btnSrchCnfm_Checked(object sender, RoutedEventArgs e)
        {
            IsLoading = true;
            // Copies each dialog row's NSelect onto every data row with the same client code. For
            // example, if dialog row A01 is checked, every loMarRiskMonitorData row with
            // ClientCode A01 becomes selected. If several dialog rows share a code, the last one
            // processed decides.
            foreach (var item in _lcSortedList)
            {
                foreach (var itemcd in loMarRiskMonitorData)
                {
                    if (itemcd.ClientCode == item.CCLIENTCODE)
                        itemcd.NSelect = item.NSelect;
                }

            }

            // Only the rows flagged through the dialog are passed to the service.
            lsttSendEmail = loMarRiskMonitorData.Where(x => x.NSelect).ToList();
            mDuplex = ServiceFactory.CreateReportProgressServiceClient();
            // The completion handler is attached before the asynchronous call starts, so a
            // completion raised by that call reaches it.
            mDuplex.getVelvoroLettersCompleted += new EventHandler<FenraTo.ReportProgressDuplexProxy.getVelvoroLettersCompletedEventArgs>(mDuplex_getVelvoroLettersCompleted);
            mDuplex.getVelvoroLettersAsync(null, lsttSendEmail, null, "brMultiFirmC1134", "Send Mail", "2");
            // Progress reports update the dialog while PDFs are produced. The subscription is
            // removed when PDFCompleted fires, so later reports stop changing the grid.
            ServiceFactory.PdfGeneratedCountReceived += mDuplex_PdfGeneratedCountReceived;
            DuplexExpStatus.PDFCompleted += new EventHandler((s1, e1) => { ServiceFactory.PdfGeneratedCountReceived -= mDuplex_PdfGeneratedCountReceived; });
        }
        /// <summary>
        /// Marks every dialog row whose client code appears in a progress report with the
        /// completion message, then redraws the grid.
        /// </summary>
        private void mDuplex_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {

                ReportStatusByre doReport = e.ReportStatusn;
                // ClientDetails is deserialized and cast to List<ReportStatus>; a payload of
                // another type throws InvalidCastException, which the catch below logs.
                _ReportStatus = (List<ReportStatus>)Serialization.Server.Deserialize(doReport.ClientDetails);
                string StatusMsg = "PDF File Generation Completed";
                foreach (var item in _ReportStatus)
                {
                    // Each reported client code updates the CSTATUS of all matching rows, so
                    // duplicate codes in the dialog all show the new status.
                    if (_lcSortedList != null)
                        _lcSortedList.Where(a => a.CCLIENTCODE == item.ClientCode).ToList().Select(Y => Y).ToList().ForEach(a => { a.CSTATUS = StatusMsg; });
                }
                if (_lcSortedList != null)
                {
                    // Rebinding and calling RefreshData make the grid redraw rows whose status
                    // text changed.
                    gcSMS.GridControl.ItemsSource = _lcSortedList;
                    gcSMS.GridControl.RefreshData();
                }
                _ReportStatus = null;
                doReport = null;
            }
            catch (Exception ex)
            {
                // Errors are only logged, so the dialog keeps the statuses it showed before this
                // report.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Clears the loading flag set in btnSrchCnfm_Checked once the service call completes; the
        /// event arguments are not read.
        /// </summary>
        private void mDuplex_getVelvoroLettersCompleted(object sender, FenraTo.ReportProgressDuplexProxy.getVelvoroLettersCompletedEventArgs e)
        {
            IsLoading = false;
        }
    }

}
