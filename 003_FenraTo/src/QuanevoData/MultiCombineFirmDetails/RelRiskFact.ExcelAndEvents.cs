/*
 * Builds the spreadsheet export for the risk report grid and holds the form's input handlers. When
 * the grid has no filter, ExcelClick downloads a zipped CSV from the add-on service; when it is
 * filtered, it exports the grid itself to Excel. FormatField, NumberFormatField and
 * BuildStringOfRow make XML spreadsheet or CSV text for one cell or one row. The header row also
 * reads the current filter controls into the class's lc fields and writes them as title rows. The
 * remaining handlers keep the spin editors within 1 to 30, refill dates when the transaction date
 * changes and check the cash pay-in date against the transaction date.
 */
#region Using directives

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Markup;
using DevExpress.Xpf.Editors;
using FenraTo.Common;
using System.IO;
using System.Data.SqlClient;
using System.Management;
using System.Xml.Serialization;
using AppControls;
using DevExpress.Xpf.Grid;
using System.ServiceModel;
using FenraTo.QuanevoData;
using FenraTo.AddonProxy;
using System.Windows.Threading;
using Model;
#endregion

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    public partial class RelRiskFact : BaseControl, IBaseControl
    {
        #region Public Variable/Function Declaration Part

        /// <summary>
        /// Wraps one value as a string cell for the XML spreadsheet format or as a quoted CSV
        /// field. Any other format returns the value unchanged. The XML value is escaped.
        /// </summary>
        private static string FormatField(string data, string format, string lcStyle)
        {
            // Format names must match exactly and are case-sensitive. An unknown format such as
            // "xml" falls through to the plain return below.
            switch (format)
            {
                case "XML":
                    // The style ID is put into the attribute without escaping, so callers pass
                    // known style names only. SecurityElement.Escape turns characters such as <
                    // and & into entities, so free text cannot break the XML.
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data));
                case "CSV":
                    // Doubles each quote and removes CR and LF so the field stays on one CSV line.
                    // For example, the text 12"A with a line break becomes "12""A".
                    return string.Format("\"{0}\"", data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));
            }
            return data;
        }

        /// <summary>
        /// Same as FormatField, but the XML cell is typed Number and the value is written without
        /// escaping. The data must therefore already be plain numeric text. The CSV branch is the
        /// same as in FormatField.
        /// </summary>
        private static string NumberFormatField(string data, string format, string lcStyle)
        {
            switch (format)
            {
                case "XML":
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"Number\">{0}</Data></Cell>", data);
                case "CSV":
                    return string.Format("\"{0}\"", data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));
            }
            return data;
        }

        /// <summary>
        /// Appends one complete row to strBuilder. lstFields must already hold cells made by
        /// FormatField or NumberFormatField in the same format. The style "HeaderStyle" marks the
        /// first call, which also writes the column widths and the title block.
        /// </summary>
        private void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle)
        {
            // A format other than XML or CSV appends nothing.
            switch (strFormat)
            {
                case "XML":
                    // Column elements must come before the first Row in a worksheet table. That is
                    // why they are written only with the header row, which must therefore be the
                    // first row appended.
                    if (lcStyle == "HeaderStyle")
                    {
                        // There are 102 widths in all, one per column in sheet order. Most are 70.
                        // The wider ones are text columns: 200 at positions 4, 24 and 57, 80 at 67
                        // and 68, and 90 at 97. Adding or removing a report column means editing
                        // this list at the matching position.
                        strBuilder.AppendLine("<Column ss:Width=\"55\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"75\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"200\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"200\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"200\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"80\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"80\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");

                        // The date texts are cut to their first ten characters further below, so
                        // each editor's Text must hold at least ten characters when the header is
                        // built.
                        lcTransactionDate = dtxtTransactiondate.Text;
                        lcCashPayinDate = dtxtCashPayindate.Text;
                        lcFOPayinDate = dtxtFOPayindate.Text;
                        lcStartDate = dtxtStartDate.Text;
                        lcEndDate = dtxtEndDate.Text;

                        // An empty numeric editor is shown as 0 in the title rather than left
                        // blank. The same rule applies to the other percentage and amount fields
                        // below.
                        if (ntxtlosspercentage.DisplayText != "")
                        {
                            lcLossPer = "Loss % : " + ntxtlosspercentage.DisplayText;
                        }
                        else
                        {
                            lcLossPer = "Loss % : 0";
                        }
                        if (ntxtProfitpercentage.DisplayText != "")
                        {
                            lcProfitPer = " Profit % : " + ntxtProfitpercentage.DisplayText;
                        }
                        else
                        {
                            lcProfitPer = " Profit % : 0";
                        }
                        if (ntxtHaircut.DisplayText != "")
                        {
                            lcHaircut = " Hair Cut : " + ntxtHaircut.DisplayText;
                        }
                        else
                        {
                            lcHaircut = " Hair Cut : 0";
                        }
                        if (ntxtOssalesper.DisplayText != "")
                        {
                            lcOssalesper = " O/S Sales % : " + ntxtOssalesper.DisplayText;
                        }
                        else
                        {
                            lcOssalesper = " O/S Sales % : 0";
                        }
                        // With the entire-exchange box ticked, the list selection is ignored and
                        // ALL is printed. The firm number check below works the same way.
                        if (nchkEntireExchange.IsChecked == true)
                        {
                            lcExchangeString = "Exchange : ALL ";
                        }
                        else
                        {
                            lcExchangeString = "Exchange : " + ccboExchange.DisplayText;
                        }
                        if (nchkEntireFirmnumber.IsChecked == true)
                        {
                            lcFirmString = " Firm Number : ALL ";
                        }
                        else
                        {
                            lcFirmString = " Firm Number : " + ccboFirmnumber.DisplayText;
                        }
                        // Each option is read by substring search on the combined text of the
                        // selection-criteria combo. An item whose text contains another's phrase
                        // would set both flags.
                        if (cboSelectionCriteria.Text.Contains("Clear Stocks"))
                        {
                            lcClearStock = "Clear Stocks : Yes ";
                        }
                        else
                        {
                            lcClearStock = "Clear Stocks : No ";
                        }
                        if (cboSelectionCriteria.Text.Contains("Product Group"))
                        {
                            lcProductGroup = " Product Group : Yes ";
                        }
                        else
                        {
                            lcProductGroup = " Product Group : No ";
                        }
                        if (cboSelectionCriteria.Text.Contains("Categorized Clients"))
                        {
                            lcCategoryClient = " Categorized Clients : Yes ";
                        }
                        else
                        {
                            lcCategoryClient = " Categorized Clients : No ";
                        }
                        if (cboSelectionCriteria.Text.Contains("Ignore Span"))
                        {
                            lcIgnoreSpan = " Ignore Span : Yes ";
                        }
                        else
                        {
                            lcIgnoreSpan = " Ignore Span : No ";
                        }
                        if (cboSelectionCriteria.Text.Contains("Clear Balance"))
                        {
                            lcClearFinBalance = " Clear Financial Balance : Yes ";
                        }
                        else
                        {
                            lcClearFinBalance = " Clear Financial Balance : No ";
                        }
                        if (cboSelectionCriteria.Text.Contains("Balance Margin"))
                        {
                            lcBalMargin = " Balance Margin : Yes ";
                        }
                        else
                        {
                            lcBalMargin = " Balance Margin : No ";
                        }
                        if (cboSelectionCriteria.Text.Contains("Ignore Max Position"))
                        {
                            lcIgnoreMaxPos = " Ignore Max Position : Yes ";
                        }
                        else
                        {
                            lcIgnoreMaxPos = " Ignore Max Position : No ";
                        }

                        if (nchkAccruedInterest.IsChecked == true)
                        {
                            lcAccruedInterest = "Accrued Interest : Yes ";
                        }
                        else
                        {
                            lcAccruedInterest = "Accrued Interest : No ";
                        }

                        // These labels are local because they are used only in the seventh title
                        // row.
                        String lc_Asc_ChkCrBalInt = null;
                        String lc_Asc_ChkSetOffBal = null;
                        String lc_Asc_IntAbove = null;
                        String lc_Asc_ChkExclFO = null;
                        String lc_Asc_ChkSetOffCash = null;
                        if (nchkCrBalInt.IsChecked == true)
                        {
                            lc_Asc_ChkCrBalInt = " Cr. Bal. Int. : Yes ";
                        }
                        else
                        {
                            lc_Asc_ChkCrBalInt = " Cr. Bal. Int. : No ";
                        }
                        if (nchkSetoffBal.IsChecked == true)
                        {
                            lc_Asc_ChkSetOffBal = " Set Off Bal. : Yes ";
                        }
                        else
                        {
                            lc_Asc_ChkSetOffBal = " Set Off Bal. : No ";
                        }
                        if (ntxtIntAbove.DisplayText != "")
                        {
                            lc_Asc_IntAbove = " Int. Above : " + ntxtIntAbove.DisplayText;
                        }
                        else
                        {
                            lc_Asc_IntAbove = " Int. Above : 0";
                        }
                        if (nchkExclFO.IsChecked == true)
                        {
                            // The ampersand is written pre-escaped as &amp; because these strings
                            // are put into the XML without SecurityElement.Escape.
                            lc_Asc_ChkExclFO = " Excl. F &amp; O : Yes ";
                        }
                        else
                        {
                            lc_Asc_ChkExclFO = " Excl. F &amp; O : No ";
                        }
                        if (nchkSetOffCash.IsChecked == true)
                        {
                            lc_Asc_ChkSetOffCash = " Set Off Cash : Yes ";
                        }
                        else
                        {
                            lc_Asc_ChkSetOffCash = " Set Off Cash : No ";
                        }

                        // Seven single-cell title rows, all in style s70, come before the column
                        // header row. Only the company value is escaped here. The other parts are
                        // fixed labels or editor texts put in as they are.
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + System.Security.SecurityElement.Escape(CurrentCompany.Telnofen.ToUpper()) + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">Margin Funding Risk Monitoring Report for the Financial Year " + CurrentCompany.FinancialYear + "</Data></Cell></Row>");
                        // Substring(0, 10) keeps the date part of each editor text. Shorter text
                        // would throw ArgumentOutOfRangeException.
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">Transaction Date : " + lcTransactionDate.Substring(0, 10) + "  Cash Pay-in Date : " + lcCashPayinDate.Substring(0, 10) + "  F &amp; O Pay-in Date : " + lcFOPayinDate.Substring(0, 10) + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcLossPer + lcProfitPer + lcHaircut + lcOssalesper + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcClearStock + lcProductGroup + lcCategoryClient + lcIgnoreSpan + lcClearFinBalance + lcBalMargin + lcIgnoreMaxPos + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcExchangeString + lcFirmString + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcAccruedInterest + lc_Asc_ChkCrBalInt + lc_Asc_ChkSetOffBal + lc_Asc_IntAbove + lc_Asc_ChkExclFO + lc_Asc_ChkSetOffCash + lcTransactionDate.Substring(0, 10) + "  Start Date : " + lcStartDate.Substring(0, 10) + "  End Date : " + lcEndDate.Substring(0, 10) + "</Data></Cell></Row>");
                        // The header row is taller, 34 points, so wrapped column titles fit. Its
                        // cells are the joined lstFields.
                        strBuilder.AppendLine("<Row ss:Height=\"34\">");
                        strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                        strBuilder.AppendLine("</Row>");
                    }
                    else
                    {
                        // Data rows have a fixed height and the row style s156. The style set on
                        // each cell inside still applies to that cell.
                        strBuilder.AppendLine("<Row ss:Height=\"18\" ss:StyleID=\"s156\">");
                        strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                        strBuilder.AppendLine("</Row>");
                    }
                    break;

                case "CSV":
                    // The fields are already quoted and escaped by the Format methods, so a plain
                    // comma join gives a valid CSV line.
                    strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
                    break;
            }
        }
        /// <summary>
        /// Chooses the export path from the grid filter. An empty or whitespace filter means the
        /// full report, which is fetched as a zipped CSV from the service. A filtered grid is
        /// exported from what it shows, so the output matches the visible rows.
        /// </summary>
        private void ExcelClick()
        {
            if (string.IsNullOrWhiteSpace(grdRelRiskFact.FilterString))
            {
                // A new service client replaces loWeb on each click, so the handler below is
                // attached to that client only.
                loWeb = ServiceFactory.CreateAddonServiceClient();
                // The completion handler is attached before DownloadFileAsync starts, so the
                // result cannot arrive unhandled. Nothing runs unless DeCompressor.ErrorHandle
                // returns true for the call's error.
                loWeb.DownloadFileCompleted += (srv, e) =>
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        AppControls.ErrorWindow.Result oResult = AppControls.MessageHelper.Show("Would you Wish To Download the Csv file ?", "Confirmation Window", AppControls.MsgBoxBtnType.YesNo);
                        if (oResult == AppControls.ErrorWindow.Result.Yes)
                        {
                            // The user picks where to save. Cancelling the dialog skips the write,
                            // the success message and the refocus.
                            SaveFileDialog dialog = new SaveFileDialog();
                            dialog.DefaultExt = "*.Zip";
                            dialog.Filter = "All files (*.Zip)|*.Zip";
                            dialog.DefaultFileName = e.Result.ZipName;
                            if (dialog.ShowDialog() == true)
                            {
                                // The server's bytes in e.Result.ZipStream are written unchanged
                                // to the chosen file, using the name suggested by
                                // e.Result.ZipName.
                                BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                                writer.Write(e.Result.ZipStream);
                                writer.Close();
                                AppControls.ErrorWindow.Result oRes = AppControls.MessageHelper.Show("Csv file Downloaded Successfully", "Done", AppControls.MsgBoxBtnType.Ok);
                                // Only the Open answer unzips and opens the saved file. Any other
                                // answer just closes the message.
                                if (oRes == AppControls.ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(dialog.FileName);

                                // The focus request is queued on the dispatcher so it runs after
                                // the dialogs and this handler are finished, and focus returns to
                                // the transaction date.
                                Dispatcher.BeginInvoke(() =>
                                {
                                    dtxtTransactiondate.Focus();
                                });
                            }
                        }
                    }
                };

                // The file requested on the server is CsvFileName with .zip added, so CsvFileName
                // must already be set by an earlier report run.
                loWeb.DownloadFileAsync(CsvFileName + ".zip");
            }
            else
            {
                string lcTitle = "STOCK LIMIT RISK MONITORING REPORT FOR THE FINANCIAL YEAR : " + CurrentCompany.FinancialYear;
                // Exports the grid directly. The pipe-separated lists give two column names and
                // two colours for the export routine. It returns the saved path, or an empty or
                // whitespace value when nothing is reported.
                string strPath = TalteTra.ExportToExcel.ExportDataGrid(grdRelRiskFact, "StockLimitDtls", "StockLimitDtls", lcTitle, CurrentCompany.Telnofen, "CCLIENTCODE|COPERATION", "Cyan|Yellow", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(strPath))
                {
                    AppControls.MessageHelper.Show(strPath, "Export Done", dtxtTransactiondate);
                }
                // The loading flag is cleared only on this branch. On the download branch the
                // asynchronous call is still running when ExcelClick returns.
                base.IsLoading = false;
            }
        }

        #endregion

        #region Event Part

        /// <summary>
        /// Keeps the client type between 1 and 30. Any value outside that range, for example 0 or
        /// 31, resets to 1. The event is marked handled and a message is shown focused on the
        /// editor. Convert.ToInt16 of the editor text would throw on text that is not a short
        /// integer.
        /// </summary>
        private void nspnClTypeforComp_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToInt16(nspnClTypeforComp.Text) < 1)
            {
                nspnClTypeforComp.EditValue = 1;
                e.Handled = true;
                AppControls.MessageHelper.Show("Client Type for Company can not be Less than 1", "Client Type Problem", nspnClTypeforComp);
            }
            else if (Convert.ToInt16(nspnClTypeforComp.Text) > 30)
            {
                nspnClTypeforComp.EditValue = 1;
                e.Handled = true;
                AppControls.MessageHelper.Show("Client Type for Company can not be greater than 30", "Client Type Problem", nspnClTypeforComp);
            }

        }

        /// <summary>
        /// Same 1 to 30 range check, but an out-of-range BDR code resets to 3 rather than to the
        /// bound it crossed. For example, 45 becomes 3.
        /// </summary>
        private void nspnBDRCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToInt16(nspnBDRCode.Text) < 1)
            {
                nspnBDRCode.EditValue = 3;
                e.Handled = true;
                AppControls.MessageHelper.Show("BDR Code can not be Less than 1", "BDR Code Problem", nspnBDRCode);
            }
            else if (Convert.ToInt16(nspnBDRCode.Text) > 30)
            {
                nspnBDRCode.EditValue = 3;
                e.Handled = true;
                AppControls.MessageHelper.Show("BDR Code can not be greater than 30", "BDR Code Problem", nspnBDRCode);
            }
        }

        /// <summary>
        /// Same range check for the product type. Any out-of-range value resets to 2.
        /// </summary>
        private void nspnProdTypeforComp_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToInt16(nspnProdTypeforComp.Text) < 1)
            {
                nspnProdTypeforComp.EditValue = 2;
                e.Handled = true;
                AppControls.MessageHelper.Show("Product Type of Company Name can not be Less than 1", "Product Type Problem", nspnProdTypeforComp);
            }
            else if (Convert.ToInt16(nspnProdTypeforComp.Text) > 30)
            {
                nspnProdTypeforComp.EditValue = 2;
                e.Handled = true;
                AppControls.MessageHelper.Show("Product Type of Company Name can not be greater than 30", "Product Type Problem", nspnProdTypeforComp);
            }
        }

        /// <summary>
        /// Same range check for the client category. Any out-of-range value resets to 4.
        /// </summary>
        private void nspnClientCategory_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToInt16(nspnClientCategory.Text) < 1)
            {
                nspnClientCategory.EditValue = 4;
                e.Handled = true;
                AppControls.MessageHelper.Show("Client Category can not be Less than 1", "Client Category Problem", nspnClientCategory);
            }
            else if (Convert.ToInt16(nspnClientCategory.Text) > 30)
            {
                nspnClientCategory.EditValue = 4;
                e.Handled = true;
                AppControls.MessageHelper.Show("Client Category can not be greater than 30", "Client Category Problem", nspnClientCategory);
            }
        }

        /// <summary>
        /// Acts only when validation was raised by losing focus, so typing does not trigger it. It
        /// compares against tdTransactiondate and refills the dependent dates only when the
        /// whole-day difference is not zero.
        /// </summary>
        private void dtxtTransactiondate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                // TimeSpan.Days truncates, so two values less than 24 hours apart count as the
                // same day and FillDates is not called.
                if ((tdTransactiondate - (DateTime)dtxtTransactiondate.EditValue).Days != 0)
                     FillDates();
            }
        }

        #endregion

        /// <summary>
        /// Space opens the exchange drop-down, so the list can be reached from the keyboard. Other
        /// keys keep their normal behaviour.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }

        /// <summary>
        /// Same keyboard shortcut for the firm number list.
        /// </summary>
        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }


        /// <summary>
        /// Runs only on loss of focus. It compares the cash pay-in date with the transaction date
        /// in whole days and only warns: the entered value is left as it is.
        /// </summary>
        private void dtxtCashPayindate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                // Both display texts go through Helper.year4Dig and are then parsed strictly as
                // day/month/four-digit year with British culture. Text that does not match that
                // pattern makes ParseExact throw.
                DateTime ldSttlementdate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime ldCashPayindate = DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // A difference of zero or less means the pay-in is on or before the transaction
                // date. For example, a transaction on 10/03/2024 with pay-in 10/03/2024 gives 0
                // and the first message.
                if ((ldCashPayindate - ldSttlementdate).Days <= 0)
                {
                    AppControls.MessageHelper.Show("Cash Pay-in Date can not be less than or equal to Transaction Date", "Date Problem", dtxtCashPayindate);
                }
                else if ((ldCashPayindate - ldSttlementdate).Days <= 1)
                {
                    AppControls.MessageHelper.Show("Cash Pay-in Date should be in T+2 Format", "Date Problem", dtxtCashPayindate);
                }
            }
        }

    }
}
