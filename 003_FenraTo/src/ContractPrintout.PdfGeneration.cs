/*
 * Drives the client side of contract PDF export and reports its results. ReportStringGeneration
 * picks a server report name from the exchange operation, book type, option and WAP codes and
 * packs it with company and screen settings into one pipe-delimited string. When the first
 * derivatives stage completes, the client list fills a status grid held in mlist, and a new duplex
 * client requests the final PDF. Server status pushes then update mlist rows by aiid. The
 * service-completion handlers detach themselves, and most of them clear IsLoading.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using AppControls;
using Model;
using FenraTo.ReportDataProxy;
using DevExpress.Data;
using System.Windows.Controls;
using System.ServiceModel;
using TalteTra;
using FenraTo.DuplexProxy;

namespace FenraTo
{
    public partial class ContractPrintout : BaseControl, IBaseControl
    {
        /// <summary>
        /// Handles the end of whole-PDF generation and moves on to the save and download only when
        /// DeCompressor.ErrorHandle returns true for the error.
        /// </summary>
        private void _ReportData_GenerateEntirePdfCompleted(object sender, GenerateEntirePdfCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching here keeps a later subscription for the next request from calling this
            // handler twice.
            _ReportData.GenerateEntirePdfCompleted -= new EventHandler<GenerateEntirePdfCompletedEventArgs>(_ReportData_GenerateEntirePdfCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result lnResult = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OK);
                try
                {
                    DownloadEngine _download = new DownloadEngine();
                    _download.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    // The server result is the base name, so a result of "C123" becomes
                    // "C123.zip", both as the suggested file name and as the name passed to
                    // DownloadReportFile.
                    string lcFileName = e.Result + ".zip";
                    var sfd = new SaveFileDialog() { DefaultFileName = lcFileName  };
                    // ShowDialog returns a nullable bool, so only an explicit true starts the
                    // download; cancelling leaves nothing opened.
                    var result = sfd.ShowDialog();
                    if (result == true)
                    {
                        // The stream opened from the dialog and the dialog itself are handed to
                        // the engine before DownloadReportFile is called.
                        _download.fileStream = sfd.OpenFile();
                        _download.fileDialog = sfd;
                        _download.DownloadReportFile(lcFileName, sfd.FileName);
                        // The loading panel stays up until DownloadEngine_DownloadFileCompleted
                        // clears IsLoading.
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    // Any exception from the dialog, the file open or starting the download is
                    // shown as a message and not rethrown.
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
           
        }

        /// <summary>
        /// Reports the outcome of the printing-charges insert and detaches itself first, so a
        /// repeated save does not stack handlers.
        /// </summary>
        private void _MainReportProxy_InsertPrintingChargesCompleted(object sender, FenraTo.MainReportProxy.InsertPrintingChargesCompletedEventArgs e)
        {
            _MainReportProxy.InsertPrintingChargesCompleted -= new EventHandler<FenraTo.MainReportProxy.InsertPrintingChargesCompletedEventArgs>(_MainReportProxy_InsertPrintingChargesCompleted);
            if (e.Error == null)
            {
                MessageHelper.Show(" Printing Charges Updated", "Save");
            }
            else
            {
                MessageHelper.Show(e.Error.Message);
            }
        }

        /// <summary>
        /// Called by DownloadEngine with the downloaded file's path; only the btnOpenFolder choice
        /// leads to UnZipFileOpen on that file.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result lnResult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.ExportOpenCancel);
            if (lnResult == ErrorWindow.Result.btnOpenFolder)
                DeCompressor.UnZipFileOpen(DownloadFile); 
        
        }


        /// <summary>
        /// Builds one status row per contract client, each starting as "Waiting", and passes that
        /// same list instance to mlist and to the grid. A null loCntrctLst would throw on ForEach.
        /// </summary>
        public void InitialiseChartGrid(List<getContractClientMaster> loCntrctLst)
        {
            var mylst = new { lstEmailLogGrid  = new List<EmailLogGrid>()};
                
                 loCntrctLst.ForEach(l => mylst.lstEmailLogGrid.Add(new EmailLogGrid
                 {
                      aiid = l.aiid
                      ,customercode=l.customercode 
                      ,firstname  = l.firstname 
                      ,status ="Waiting" 
                      
                }));
           
             // Because mlist and the grid share the list, the status changes made in
             // loWebSrv_PdfStatusReceived act on the rows the grid was given.
             mlist = mylst.lstEmailLogGrid;
             DuplexExpStatus.IntializeGrid(mylst.lstEmailLogGrid);
        }

        #region Progress Window

        /// <summary>
        /// Ends the duplex GeneratePdf call by detaching, clearing the busy flag and passing any
        /// error to ErrorHandle.
        /// </summary>
        private void proxy_GeneratePdfCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            _ReportProgressDuplexProxy.GeneratePdfCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);
        }

        #endregion


        /// <summary>
        /// Returns 25 fields joined by '|' in a fixed order, so the order and count must stay as
        /// the receiving side expects.
        /// </summary>
        public string ReportStringGeneration(string tcExchangecode, string tcGroupName, string tcBooktypecode, string tnSettlement, string tcExchangeOperation, string tcFileName, int tnRptTabCntr, double tnSortorder, string tcWAPOperation)
        {
            string lcPrimaryData = string.Empty;
            string lcTelnoFen = string.Empty;
            string lcCompanyFinYear = string.Empty;
            string lcCompanyAddress = string.Empty;
            string lcCompanyPhone = string.Empty;
            string lcCompanyWebSite = string.Empty;
            string lcCompanyEmail = string.Empty;
            string lcClosingContractReportName = string.Empty;
            string lcIMap = string.Empty;
            string lcDuplicateContract = string.Empty;
            string lcDateFormat = string.Empty;

            string lcContractNaming = ccboContractNaming.DisplayText;
            string lcContractFileName = ctxtFileName.Text;
            // Needs a selected item of type tblld; otherwise the as cast yields null and reading
            // Str1 throws.
            string lcEmailsendOut = (ccboContractNaming.SelectedItem as tblld).Str1;
            // Flags come from substring matches on the same combo text, so one text can set
            // several of them; each becomes 1 or 0.
            int isBounced = cboSelectionCriteria.Text.Contains("Print Only Bounced Contracts") ? 1 : 0;
            int isFailure = cboSelectionCriteria.Text.Contains("Print Only Failures") ? 1 : 0;
            int isMerged = chkMergedContract.IsChecked == true ? 1 : 0;
            // A blank or whitespace-only message is sent as an empty string.
            string lcSpecialMessage = string.IsNullOrWhiteSpace(ctxtSpecialMessage.Text) ? "" : ctxtSpecialMessage.Text;
            string lcWhatsAppNotif = ccboSendOutput.DisplayText;
            string lcGSTContractReport = cboSelectionCriteria.Text.Contains("GST Implementation") ? "GSTCONTRACT" : "";
            int isSinglePageHeader = cboSelectionCriteria.Text.Contains("Single Page Header") ? 1 : 0;
            // With the mutual fund box checked, the fixed output folder replaces whatever the file
            // name box holds.
            if (chkMutualFundContract.IsChecked == true)
                lcContractFileName = @"c:\ldoutput\";

            lcTelnoFen = CurrentCompany.Telnofen;
            lcCompanyFinYear = CurrentCompany.FinancialYear;
            lcCompanyAddress = CurrentCompany.address1 + ' ' + CurrentCompany.address2;
            lcCompanyPhone = CurrentCompany.telephone;
            lcCompanyWebSite = CurrentCompany.WebSite;
            lcCompanyEmail = CurrentCompany.emailID;
            DateTime ldTranDate = this.dtpTranDate.DateTime;
            lcPrimaryData = CurrentCompany.Firmnumber;

            // The consolidated name survives only when no branch below matches. For example, a
            // merged run with operation "N" and book "LB" still ends up with SLBMContract.
            if (chkMergedContract.IsChecked == true)
            {
                lcClosingContractReportName = "LDMain.Web.Reports.ConsolidatedContract";
            }


            #region "Closing"
            // The chain takes the first match from the top, so order decides the report. "N" with
            // book LB, LA or SR gives an SLBM report even for Cash; Cash with "N" and WAP "B"
            // gives NSECashContract; Derivative with "N" gives NSEFutureContract.
            if ((tcExchangeOperation == "N" && tcBooktypecode == "LB") | (tcExchangeOperation == "N" && tcBooktypecode == "LA") | (tcExchangeOperation == "N" && tcBooktypecode == "SR"))
            {
                lcClosingContractReportName = "LDMain.Web.Reports.SLBMContract";
            }



            else if ((tcExchangeOperation == "B" && tcBooktypecode == "LB") | (tcExchangeOperation == "B" && tcBooktypecode == "LA") | (tcExchangeOperation == "B" && tcBooktypecode == "SR"))
            {
                lcClosingContractReportName = "LDMain.Web.Reports.SLBM_BSE_Contract";
            }
            else if (tcExchangeOperation == "EZ")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.ACECommodity";

            }

            else if (OptionName == "Cash" && tcExchangeOperation == "B" && tcWAPOperation == "B")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.BSECashContract";
            }
            else if (OptionName == "Cash" && tcExchangeOperation == "B" && tcWAPOperation == "M")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.BSEM_MutualContract";
            }

            else if (OptionName == "Derivative" && tcExchangeOperation == "B" && tcWAPOperation == "B")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.BSEFutureContract";
            }
            else if (tcExchangeOperation == "E")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.ICEXContract";
            }
            else if (tcExchangeOperation == "M")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.CALTATRAContract";
            }
            else if (tcExchangeOperation == "MC")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.CALTATRACurrencyContractNew";
            }
            else if (tcExchangeOperation == "SX")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.CALTATRADerivativesContract";
            }
            else if (OptionName == "Cash" && tcExchangeOperation == "N" && (tcWAPOperation == "B" || tcWAPOperation == "N"))
            {
                lcClosingContractReportName = "LDMain.Web.Reports.NSECashContract";
            }
            else if (OptionName == "Cash" && tcExchangeOperation == "N" && tcWAPOperation == "M")
            {
                  lcClosingContractReportName = "LDMain.Web.Reports.NSEM_MutualContract";
            }
            else if (tcExchangeOperation == "X" && (CurrentCompany.Firmnumber == "WELTEZA-000001" | CurrentCompany.Firmnumber == "WELTEZA-000002"))
            {
                lcClosingContractReportName = "LDMain.Web.Reports.NCDXContract_Britevan";
            }
            else if (tcExchangeOperation== "X")
	        {
		            lcClosingContractReportName = "LDMain.Web.Reports.NCDXCommodities";
	        }
            else if (tcExchangeOperation == "Z")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.NMCEContract";
            }
            else if (tcExchangeOperation == "XC")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.NSECurrencyContract";
            }
            else if (OptionName == "Derivative" && tcExchangeOperation == "N")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.NSEFutureContract";
            }
            else if (tcExchangeOperation == "MS")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.NSELSPOTContract";
            }
            else if (tcExchangeOperation == "UC")
            {
                lcClosingContractReportName = "LDMain.Web.Reports.USEContract";
            }
            else
            {
                // The string is still built and returned, with an empty report name, or the
                // consolidated one if merged was checked.
                MessageHelper.Show("Report Design work is in process...");
            }
            
            #endregion

            string lcAltClr = cboSelectionCriteria.Text.Contains("Alternate Colour") ? "Y" : "N";
            string lcParam1 = string.Empty;
            // Integer flags are concatenated as 0 or 1, and the date is the picker's display text
            // rather than ldTranDate.
            lcParam1 = tcFileName + "|" + lcTelnoFen + "|" + dtpTranDate.DisplayText + "|" + tnSortorder.ToString().Trim()  + "|" + lcClosingContractReportName + "|"
                + tcExchangecode + "|" + tcGroupName + "|" + tnSettlement + "|" + tcExchangeOperation + "|" + tcBooktypecode + "|" + OptionName + "|" + lcPrimaryData + "|"
                + lcContractNaming + "|" + lcCompanyFinYear + "|" + lcAltClr + "|" + lcContractFileName + "|" + lcEmailsendOut + "|" + isBounced + "|" + isFailure + "|" + isMerged + "|" + tcWAPOperation
                + "|" + lcSpecialMessage + "|" + lcWhatsAppNotif + "|" + lcGSTContractReport + "|" + isSinglePageHeader;
            return lcParam1;
        }

        /// <summary>
        /// Handles the first derivatives stage. The first ListContainer's ListItem holds the client
        /// list, which fills the grid before the final PDF is requested with lcGlobalReportName and
        /// the XML file name from this result. An empty loRetLst would throw at index 0.
        /// </summary>
        private void loWebSrv_derivativescontractPDFCompleted(object sender, derivativescontractPDFCompletedEventArgs e)
        {
            // Detaching must come before loWebSrv is replaced below, or the handler would stay on
            // the old client.
            loWebSrv.derivativescontractPDFCompleted -= new EventHandler<derivativescontractPDFCompletedEventArgs>(loWebSrv_derivativescontractPDFCompleted);
            IsLoading = false;

            List<getContractClientMaster> loCntrctLst = new List<getContractClientMaster>();
            List<ListContainer> loRetLst = null;
            if (DeCompressor.ErrorHandle(e.Error)  )
            {
                 if   (DeCompressor.Execute<List<ListContainer>>(e.Result,out loRetLst,true,"",""))
                {
                    loCntrctLst = DeCompressor.Execute<List<getContractClientMaster>>(loRetLst[0].ListItem,"");
                  
                    InitialiseChartGrid(loCntrctLst);
                    MainTab.SelectedTabIndex = 1;
                    DuplexExpStatus.IntializeValue();
                    // A fresh duplex client carries the final-stage call and its completion
                    // handler.
                    loWebSrv = ServiceFactoryDuplex.CreateDuplex();
                    var toEmployee = new List<string>();
                    toEmployee.Add(e.vXmlFileName);
                    loWebSrv.derivativescontractFinalPDFAsync(lcGlobalReportName, toEmployee);
                    loWebSrv.derivativescontractFinalPDFCompleted += new EventHandler<derivativescontractFinalPDFCompletedEventArgs>(loWebSrv_derivativescontractFinalPDFCompleted);
                    
                    ServiceFactoryDuplex.PdfStatusReceived += new ServiceFactoryDuplex.PdfStatusRecd(loWebSrv_PdfStatusReceived);
                    // The status subscription is removed only when DuplexExpStatus raises
                    // PDFCompleted.
                    DuplexExpStatus.PDFCompleted += (s1, e1) => { ServiceFactoryDuplex.PdfStatusReceived -= new ServiceFactoryDuplex.PdfStatusRecd(loWebSrv_PdfStatusReceived); };
                }

            }
        }

        #region "Duplex PDF Completed & show Progress Bar"

        /// <summary>
        /// For each pushed entry, sets the status on every mlist row with a matching aiid, so
        /// duplicate aiids are all updated and unmatched entries change nothing, then refreshes the
        /// grid with the whole list.
        /// </summary>
        private void loWebSrv_PdfStatusReceived(object sender, ServiceFactoryDuplex.PdfStatusReceivedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
            DuplexStatusByte _DuplexStatus = e.ReportStatusn;
            List<DuplexStatus> dupstatus = (List<DuplexStatus>)Serialization.Server.Deserialize(_DuplexStatus.ClientDetails);
            foreach (var item in dupstatus)
            {
                mlist.Where(X => X.aiid == item.aiid).Select(Y => Y).ToList().ForEach(z => z.status = item.status);
                DuplexExpStatus.StatusUpdate(mlist, item.status, "PDF File Generation Completed");
            }
            }
        }

        /// <summary>
        /// Only detaches itself; progress is shown through the status pushes instead.
        /// </summary>
        private void loWebSrv_derivativescontractFinalPDFCompleted(object sender, derivativescontractFinalPDFCompletedEventArgs e)
        {
            loWebSrv.derivativescontractFinalPDFCompleted -= new EventHandler<derivativescontractFinalPDFCompletedEventArgs>(loWebSrv_derivativescontractFinalPDFCompleted);
        }
        
        #endregion

        /// <summary>
        /// Shows the status window only when it is hidden, centring it against an assumed 650
        /// width. A main window 1450 wide gives (1450-650)/2 = 400, which is above 50 and so used;
        /// at 700 wide the result is 25 and Left stays 450.
        /// </summary>
        private void showProgWindow()
        {
            if (wndEmailStatus.Visibility == Visibility.Collapsed || (wndEmailStatus.IsVisible == false))
            {
                double wHeight = ((double)Application.Current.MainWindow.ActualHeight - 360) / 2;
                double wWidth = ((double)Application.Current.MainWindow.ActualWidth - 650) / 2;

                    wndEmailStatus.Left = 450;
                    wndEmailStatus.Top = 20;
                    if (wWidth > 50)
                        wndEmailStatus.Left = wWidth;
               
                wndEmailStatus.Height = 650;
                wndEmailStatus.Show();
            }
        }
    }
}
