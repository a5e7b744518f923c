/*
 * Defines helper types for the STT annexure print-out control: one-property row types, predicate
 * holders that compare a region or exchange code, and request objects that carry the form's
 * selections across asynchronous service calls. Each request reaches the control through
 * AngleSelection.Owner, so its completion handlers can clear the loading flag, fill the email log
 * grid, switch tabs and start the status flipper's timer. After that, a handler creates a
 * report-progress client and asks it to build PDFs, and subscribes to the static
 * ServiceFactory.PdfGeneratedCountReceived event for progress counts. The client-search path makes
 * a second, filtered client-list call before it asks for the PDFs.
 */
using AppControls;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Printing;
using FenraTo.CustomControl;
using FenraTo.MainReportProxy;
using FenraTo.MainReport.StatutoryReports;
using FenraTo.ReportDataProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.MainReport.StatutoryReports
{
    public partial class STTAnnexurePrintOut : BaseControl, IBaseControl
    {
        #region Cbo Box Keyevent
        /// <summary>
        /// Single-property row types, each holding one string column.
        /// </summary>
        public class GetSegmentType
        {
            public string SEGMENT { get; set; }
        }

        public class GetNamingConvention
        {
            public string NAMINGCONVENTION { get; set; }
        }

        public class GetInvoiceType
        {
            public string TYPE { get; set; }
        }
        #endregion

        /// <summary>
        /// Set sender to a Model.GetRegionMaster before IsSameRegion is used as a predicate,
        /// because the method casts sender to that type on every call.
        /// </summary>
        private sealed class RegionCodeMatcher
        {
            public object sender;

            public bool IsSameRegion(Model.GetRegionMaster item)
            {
                // Matches on CROCODE alone. Any other fields of the two region records are
                // ignored.
                return item.CROCODE == ((Model.GetRegionMaster)sender).CROCODE;
            }
        }

        /// <summary>
        /// Captures the selected exchange so that IsForExchange can filter book types, keeping
        /// those whose Code equals the exchange's CODE.
        /// </summary>
        private sealed class BookTypeExchangeMatcher
        {
            public Model.getExchangemaster cbcExchSelectedItem;

            public bool IsForExchange(Model.Booktype BookType)
            {
                return BookType.Code == cbcExchSelectedItem.CODE;
            }
        }

        /// <summary>
        /// Shared by both request types. The two integers are forwarded unchanged to the report
        /// services, and Owner gives the handlers access to the control's fields and UI.
        /// </summary>
        private sealed class AngleSelection
        {
            public int lnAngleSelection;
            public int lnClientAngleSelection;
            public STTAnnexurePrintOut Owner;
        }

        /// <summary>
        /// Selection and Selection.Owner must be set before OnInvoiceNumberCompleted is subscribed.
        /// llDebitNote is passed through to the invoice PDF request.
        /// </summary>
        private sealed class InvoiceNumberRequest
        {
            public AngleSelection Selection;
            public bool llDebitNote;

            public void OnInvoiceNumberCompleted(object sender, FenraTo.ReportDataProxy.getInvoicenumberCompletedEventArgs e)
            {
                STTAnnexurePrintOut owner = Selection.Owner;
                // A reply that arrives while the control is closing is dropped before any UI is
                // touched, and IsLoading is left unchanged.
                if (owner.isClosing) return;
                owner.IsLoading = false;
                // An unchecked or indeterminate (null) checkbox gives 0. Only an explicit true
                // gives 1.
                int lnOriginalCopy = owner.chkOriginalCopy.IsChecked == true ? 1 : 0;
                List<Model.ListContainer> containers = null;
                // Continues only when ErrorHandle accepts e.Error and the result unpacks into
                // containers. Otherwise the handler ends with loading already cleared.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out containers, true, "", ""))
                {
                    // The email log is read from the second container, so the reply must hold at
                    // least two containers.
                    List<Model.EmailLogGrid> emailLog = DeCompressor.Execute<List<Model.EmailLogGrid>>(containers[1].ListItem, "");
                    owner.mlist = emailLog;
                    owner.tbCntlMain.SelectedIndex = 1;
                    owner.DuplexExpStatus.IntializeGrid(emailLog);
                    owner.DuplexExpStatus.IntializeValue();
                    owner.DuplexExpStatus.myFlipper.StartTimer();
                    // The server-side and client-side XML file names come back with the reply and
                    // are handed to the PDF request together with the invoice type text.
                    string lcClientFileName = e.tcXMLClientFileName.ToString();
                    string lcFileName = e.tcXMLFileName.ToString();
                    string lcInvoiceType = owner.ccboInvoiceType.DisplayText;
                    // A new progress client replaces the control's field. Its completion handler
                    // is attached before the async call starts, so the reply cannot arrive
                    // unobserved.
                    owner._ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                    owner._ReportProgressDuplexProxy.getInvoicenumberPDFCompleted += owner._ReportProgressDuplexProxy_getInvoicenumberPDFCompleted;
                    ServiceFactory.PdfGeneratedCountReceived += owner._ReportProgressDuplexProxy_PdfGeneratedCountReceived;
                    owner._ReportProgressDuplexProxy.getInvoicenumberPDFAsync(lcFileName, lcClientFileName, lnOriginalCopy, llDebitNote, lcInvoiceType);
                }
            }
        }

        private sealed partial class SttClientSearchRequest
        {
            /// <summary>
            /// Filter values copied from the form. Apart from lcClientFilter, which the search
            /// handler reassigns, they are forwarded unchanged to the client-list and
            /// calculation-PDF calls.
            /// </summary>
            public AngleSelection Selection;
            public string lcSegment;
            public string lcClientFilter;
            public string lcSubString;
            public string lcManualUSDSubString;
            public int lnEntireExchange;
            public string lcExchCode;
            public int lnEntireBookType;
            public int lnStartVallan;
            public int lnEndVallan;
            public string lcStartClientCode;
            public string lcEndClientCode;
            public string lcStartClientName;
            public string lcEndClientName;
            public string lcExchOperation;
            public DateTime ldStDate;
            public DateTime ldEdDate;
            public int lnIgnoreconfirm;
            public string lcBookTypeFilter;

            /// <summary>
            /// Reads the client rows from the first container, adds them to the control's UDS
            /// string, and then asks for the filtered client list. OnFilteredClientListCompleted
            /// handles that reply.
            /// </summary>
            public void OnSttClientSearchCompleted(object sender, FenraTo.MainReportProxy.getSttClientSearchCompletedEventArgs e)
            {
                STTAnnexurePrintOut owner = Selection.Owner;
                List<Model.ListContainer> containers = null;
                owner.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out containers))
                {
                    List<Model.getClientlisttable> clients = DeCompressor.Execute<List<Model.getClientlisttable>>(containers[0].ListItem, "");
                    if (clients != null && clients.Count > 0)
                    {
                        // Starts from the text box contents, with a comma added only when the text
                        // is not blank. For example, "A1" becomes "A1,". The Contains check is a
                        // substring test, so with "A12," present a client "A1" is not added.
                        string lcClientCodes = owner.txtUdsSelection.Text + (owner.txtUdsSelection.Text.Trim() == string.Empty ? "" : ",");
                        foreach (Model.getClientlisttable client in clients)
                        {
                            // Appends "code,branch;" for each client, so client C1 in branch B2
                            // adds "C1,B2;". The string is not reset here, so it keeps growing
                            // across searches.
                            owner.lcUDSstring = owner.lcUDSstring + client.OOWNCODE + "," + client.BRCODE + ";";
                            if (!lcClientCodes.Contains(client.OOWNCODE)) lcClientCodes = lcClientCodes + client.OOWNCODE + ",";
                        }
                        // With Entire account unchecked, the accumulated UDS string becomes the
                        // filter. When it is checked, the filter is empty.
                        if (owner.chkEntireAc.IsChecked != true) lcClientFilter = owner.lcUDSstring; else lcClientFilter = "";
                        // Loading is switched back on for the second call, and
                        // OnFilteredClientListCompleted clears it when that call returns.
                        owner.IsLoading = true;
                        owner._ReportProxy = ServiceFactory.CreateMyReportsClient();
                        owner._ReportProxy.getSTTClientListCompleted += OnFilteredClientListCompleted;
                        owner._ReportProxy.getSTTClientListAsync(Selection.lnAngleSelection, Selection.lnClientAngleSelection, 0, lcManualUSDSubString, lcClientFilter, lnEntireExchange, lcExchCode, lnEntireBookType, lcBookTypeFilter, lnStartVallan, lnEndVallan, ldStDate, ldEdDate, lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName, lcExchOperation, lnIgnoreconfirm, owner.dtpFOFromDate.DateTime, owner.dtpFOToDate.DateTime, null);
                    }
                    else
                    {
                        // A null or empty client list only shows this message. No list or PDF
                        // request follows.
                        MessageHelper.Show("No Data Found", "Message", owner.ccboSendOutput);
                    }
                }
            }

            /// <summary>
            /// Direct path: the email log is unpacked straight from the result rather than from
            /// containers, and the returned file name is passed to the calculation-PDF request.
            /// WhatsAppCall is sent as 1 or 0.
            /// </summary>
            public void OnSttClientListCompleted(object sender, FenraTo.ReportDataProxy.getSTTClientListCompletedEventArgs e)
            {
                STTAnnexurePrintOut owner = Selection.Owner;
                List<Model.EmailLogGrid> emailLog = null;
                owner.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.EmailLogGrid>>(e.Result, out emailLog, false, "", ""))
                {
                    owner.mlist = emailLog;
                    owner.tbCntlMain.SelectedIndex = 1;
                    owner.DuplexExpStatus.IntializeGrid(emailLog);
                    owner.DuplexExpStatus.IntializeValue();
                    owner.DuplexExpStatus.myFlipper.StartTimer();
                    string lcFileName = e.tcXMLFileName.ToString();
                    owner._ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                    owner._ReportProgressDuplexProxy.getSttcalculationPDFCompleted += owner.proxy_getSttcalculationPDFCompleted;
                    owner._ReportProgressDuplexProxy.getSttcalculationPDFAsync(owner.OptionType, lcSegment, Selection.lnAngleSelection, Selection.lnClientAngleSelection, owner.WhatsAppCall ? 1 : 0, lcManualUSDSubString, lcSubString, lnEntireExchange, lcExchCode, lnEntireBookType, lcBookTypeFilter, lnStartVallan, lnEndVallan, ldStDate, ldEdDate, lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName, lcExchOperation, lcFileName);
                    ServiceFactory.PdfGeneratedCountReceived += owner._ReportProgressDuplexProxy_PdfGeneratedCountReceived;
                    // When the status control reports PDFCompleted, DetachPdfCountHandler removes
                    // the control's count handler from the static event.
                    owner.DuplexExpStatus.PDFCompleted += DetachPdfCountHandler;
                }
            }

            /// <summary>
            /// Same steps as OnSttClientListCompleted, but reached after the client search. It sets
            /// IsLoading back to true before the PDF request starts.
            /// </summary>
            public void OnFilteredClientListCompleted(object sender, FenraTo.ReportDataProxy.getSTTClientListCompletedEventArgs e)
            {
                STTAnnexurePrintOut owner = Selection.Owner;
                owner.IsLoading = false;
                List<Model.EmailLogGrid> emailLog = null;
                owner.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.EmailLogGrid>>(e.Result, out emailLog, false, "", ""))
                {
                    owner.mlist = emailLog;
                    owner.tbCntlMain.SelectedIndex = 1;
                    owner.DuplexExpStatus.IntializeGrid(emailLog);
                    owner.DuplexExpStatus.IntializeValue();
                    owner.DuplexExpStatus.myFlipper.StartTimer();
                    string lcFileName = e.tcXMLFileName.ToString();
                    owner.IsLoading = true;
                    owner._ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                    owner._ReportProgressDuplexProxy.getSttcalculationPDFCompleted += owner.proxy_getSttcalculationPDFCompleted;
                    owner._ReportProgressDuplexProxy.getSttcalculationPDFAsync(owner.OptionType, lcSegment, Selection.lnAngleSelection, Selection.lnClientAngleSelection, owner.WhatsAppCall ? 1 : 0, lcManualUSDSubString, lcSubString, lnEntireExchange, lcExchCode, lnEntireBookType, lcBookTypeFilter, lnStartVallan, lnEndVallan, ldStDate, ldEdDate, lcStartClientCode, lcEndClientCode, lcStartClientName, lcEndClientName, lcExchOperation, lcFileName);
                    ServiceFactory.PdfGeneratedCountReceived += owner._ReportProgressDuplexProxy_PdfGeneratedCountReceived;
                    owner.DuplexExpStatus.PDFCompleted += DetachPdfCountHandler;
                }
            }

            /// <summary>
            /// Unsubscribes the owner's count handler from the static ServiceFactory event, so that
            /// later count notifications are not delivered to this control.
            /// </summary>
            private void DetachPdfCountHandler(object sender, EventArgs e)
            {
                ServiceFactory.PdfGeneratedCountReceived -= Selection.Owner._ReportProgressDuplexProxy_PdfGeneratedCountReceived;
            }
        }
    }
}
