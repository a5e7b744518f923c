/*
 * Handles the grid's editing rules, the callback that loads the receipt request MIS, Excel export
 * and saving for the payment import control. Each step branches on the lcOptionName string, which
 * decides which model type the main grid holds, which file name is used and which totals are
 * computed. Saving asks for confirmation and collects the selected rows. It computes the voucher
 * totals shown in the labels, then serializes and compresses the rows and hands the bytes to an
 * Uploader. The upload error and completion handlers are attached before StartUpload, so they take
 * over once the upload is running.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.LDErrorWriter;
using Model;
using TalteTra;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using AppControls;
using FenraTo.SystemSupportProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Controls;

namespace FenraTo.Import
{
    public partial class PaymentImport : BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Stops the user from ticking inSelected on rows flagged isError, so error rows cannot be
        /// chosen for saving. Only the 746 and 742 options are checked; for every other option the
        /// editor opens normally.
        /// </summary>
        private void grvwPaymentImport_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            // DevExpress uses negative row handles for non-data rows, such as group rows, so these
            // never carry a model object to check.
            if (e.RowHandle < 0)
                return;
            switch (lcOptionName)
            {
                case "ImportUtil746":
                    // The row is cast with as, so if the grid holds another model type the cast
                    // gives null and the editor is left alone.
                    Model.SCPaymentImport objscpayment = e.Row as Model.SCPaymentImport;
                    if (objscpayment == null)
                        return;
                    if (objscpayment.isError.Equals(true) && e.Column.FieldName == "inSelected")
                        e.Cancel = true;
                    break;
                // The JV import follows the same rule as the payment import, but the row is
                // checked as a ScJvImport.
                case "ImportUtil742":
                    Model.ScJvImport objscjv = e.Row as Model.ScJvImport;
                    if (objscjv == null)
                        return;
                    if (objscjv.isError.Equals(true) && e.Column.FieldName == "inSelected")
                        e.Cancel = true;
                    break;
                default:
                    return;
            }
        }

        #region Events
        /// <summary>
        /// Runs when the getRecReqMIS async call returns. The outer result is decompressed into a
        /// list of ListContainer, and the first container's ListItem is decompressed again into
        /// ModrecrequestImpSC rows that are bound to the main grid.
        /// </summary>
        void mClient_getRecReqMISCompleted(object sender, FenraTo.SystemSupportProxy.getRecReqMISCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> resultdata = new List<ListContainer>();
                // The MIS data is bound only when ErrorHandle accepts e.Error and the first
                // decompression succeeds; otherwise the grid keeps its previous source.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out resultdata, true, "", ""))
                {
                    // The rows are kept in _RecReqMIS as well as bound to the grid. An empty
                    // container list makes this index throw, and the catch block below then clears
                    // loading and sets the buttons with the second flag false.
                    _RecReqMIS = DeCompressor.Execute<List<Model.ModrecrequestImpSC>>(resultdata[0].ListItem);
                    grdPaymentImport.ItemsSource = _RecReqMIS;
                    BtnEnableDissable(true, true, false);
                }
                // IsLoading is cleared whether or not the data was bound, so the busy state never
                // stays on after a reply.
                IsLoading = false;
            }
            catch (Exception ex)
            {
                // "Error Handling"
                IsLoading = false;
                BtnEnableDissable(true, false, false);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Events

        #region Methods
        /// <summary>
        /// This is used to Excel data in Grid.
        /// </summary>
        public void ExcelClick()
        {
            // Exports whichever grid belongs to the selected tab. The first tab uses the main grid
            // with an option-specific heading, file name and highlight column; the second tab uses
            // the error grid.
            try
            {
                // Nothing is exported unless CheckRefresh returns true, but the button
                // accessibility call at the end still runs.
                if (CheckRefresh())
                {
                    if (lcOptionName == "JournalDrC2792")
                    {
                        _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                        // Records the click in option history before exporting; the async call
                        // gets a null user state and its reply is not awaited here.
                        _proxyaddon.OptionHistoryAsync("Day-To-Day", "Journal /Dr. Cr. Notes - Import Bulk Scanned Voucher - Excel Click", 2792, null);
                    }
                    if (tbiPayImportI.IsSelected)
                    {
                        if (grdPaymentImport.VisibleRowCount > 0)
                        {
                            Cursor = Cursors.Wait;
                            string strColumnDescription = string.Empty;
                            string strHighlightCol = string.Empty;
                            string strHighlightColcolor = string.Empty;
                            string strResposnse = string.Empty;
                            // The four payment-style options share one export layout. The heading
                            // is pipe-separated text holding the financial year and today's date
                            // formatted as dd/MM/yyyy.
                            if (lcOptionName == "ImportUtil746" || lcOptionName == "PersonalAd2071" || lcOptionName =="SEBICOMP" || lcOptionName == "Finacle_PaymentImport")
                            {
                                strColumnDescription = "Payment Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|";
                                strHighlightCol = "icclientcode";
                                strHighlightColcolor = "Cyan";
                                // The main grid is exported to PayImport.xml on sheet PayImp, with
                                // the icclientcode column highlighted in cyan.
                                strResposnse = TalteTra.ExportToExcel.ExportDataGrid(grdPaymentImport, "PayImport.xml", "PayImp", strColumnDescription, CurrentCompany.Telnofen, strHighlightCol, strHighlightColcolor, AppResources.XLVersion);
                            }
                            else if (lcOptionName == "ImportUtil742")
                            {
                                strColumnDescription = "JV Entries for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|";
                                // For the JV import the insettlement column is highlighted instead
                                // of the client code.
                                strHighlightCol = "insettlement";
                                strHighlightColcolor = "Cyan";
                                strResposnse = TalteTra.ExportToExcel.ExportDataGrid(grdPaymentImport, "JvImport.xml", "JvImp", strColumnDescription, CurrentCompany.Telnofen, strHighlightCol, strHighlightColcolor, AppResources.XLVersion);
                            }
                            else if (lcOptionName == "ImportUtil744" || lcOptionName == "Finacle_ReceiptImport")
                            {
                                strColumnDescription = "Receipt Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|";
                                strHighlightCol = "icclientcode";
                                strHighlightColcolor = "Cyan";
                                strResposnse = TalteTra.ExportToExcel.ExportDataGrid(grdPaymentImport, "ReImport.xml", "ReImp", strColumnDescription, CurrentCompany.Telnofen, strHighlightCol, strHighlightColcolor, AppResources.XLVersion);

                            }
                            else if (lcOptionName == "RecReqMIS")
                            {
                                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                                _proxyaddon.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - Receipt Request MIS - Excel Click",2220, null);

                                strColumnDescription = "Receipt Request MIS for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|";
                                // Two columns are highlighted, so the column and colour arguments
                                // are given as parallel pipe-separated lists: CCLIENTCODE with
                                // Cyan and BRANCHCODE with Yellow.
                                strHighlightCol = "CCLIENTCODE|BRANCHCODE";
                                strHighlightColcolor = "Cyan|Yellow";
                                strResposnse = TalteTra.ExportToExcel.ExportDataGrid(grdPaymentImport, "ReReqMIS.xml", "ReReqMIS", strColumnDescription, CurrentCompany.Telnofen, strHighlightCol, strHighlightColcolor, AppResources.XLVersion);

                            }
                            // Only a non-empty response is shown. An option that matches none of
                            // the branches above leaves the response empty, so it exports nothing
                            // and shows no message.
                            if (!string.IsNullOrWhiteSpace(strResposnse)) { AppControls.MessageHelper.Show(strResposnse, "Excel"); }
                            Cursor = Cursors.Arrow;
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Data does not Exist");
                        }
                    }
                    else if (tbiPayImportII.IsSelected)
                    {
                        if (grdErrorImport.VisibleRowCount > 0)
                        {
                            Cursor = Cursors.Wait;
                            string strColumnDescription = string.Empty;
                            string strHighlightCol = string.Empty;
                            string strHighlightColcolor = string.Empty;
                            string strResposnse = string.Empty;
                            strColumnDescription = "Error Report Charges |Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|";
                            // The error grid is exported with empty highlight settings, and its
                            // response string is not shown to the user.
                            strResposnse = TalteTra.ExportToExcel.ExportDataGrid(grdErrorImport, "ErrorImport.xml", "ErrorImp", strColumnDescription, CurrentCompany.Telnofen, strHighlightCol, strHighlightColcolor, AppResources.XLVersion);
                            Cursor = Cursors.Arrow;
                        }
                    }
                }
                // RecReqMIS skips this call, which leaves its button state as the MIS load set it.
                if (lcOptionName != "RecReqMIS") setButtonsAccessebility(true);
            }
            catch (Exception ex)
            {
                // "Error Handling"
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// This can used to save data to database.
        /// </summary>
        public void SaveClick()
        {
            try
            {
                // Save is disabled first so a second click cannot start another upload; it is
                // re-enabled here when the save is declined or stopped by a check.
                navCrud.EnableButton(ButtonType.Save, false);
                // Only the MIS option logs an option history entry on save.
                if (lcOptionName == "RecReqMIS")
                {
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    _proxyaddon.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - Receipt Request MIS - Ok Click", 2220, null);
                }

                string strSaveQuestion = string.Empty;
                string Fileid = string.Empty;
                // Each option group sets the confirmation prompt and the upload file name. For
                // example, ImportUtil746 gives "PayImportImportUtil746.txt". The scanned voucher
                // options get no name here; theirs is generated later. An option in none of the
                // groups gets an empty prompt.
                if (lcOptionName == "ImportUtil746" || lcOptionName == "PersonalAd2071" || lcOptionName ==  "SEBICOMP" || lcOptionName == "Finacle_PaymentImport")
                {
                    strSaveQuestion = "Would you like to Save Payment Entry ?";
                    Fileid = "PayImport" + lcOptionName + ".txt";
                }
                else if (lcOptionName == "ImportUtil742" || lcOptionName == "brDalvezoRe2636_JV" || lcOptionName == "PrintingCharges_JV")
                {
                    strSaveQuestion = "Would you like to Save JV Entry ?";
                    Fileid = "JvImport" + lcOptionName + ".txt";
                }
                else if (lcOptionName == "ImportUtil744" || lcOptionName == "brDalvezoRe2636" || lcOptionName == "Finacle_ReceiptImport")
                {
                    strSaveQuestion = "Would you like to Save Receipt Entry ?";
                    Fileid = "ReceiptImport" + lcOptionName + ".txt";
                }
                else if (lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794")
                {
                    strSaveQuestion = "Would you like to Save Scanned Vouhcer Images ?";
                }
                string strSelectedList = string.Empty;
                ErrorWindow.Result result = MessageHelper.Show(strSaveQuestion, "Save Confirmation", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    // Builds a list of client codes from visible rows whose inSelected text is
                    // "1", each followed by "~". For example, two selected rows A1 and B2 give
                    // "A1~B2~". The list is only tested for emptiness; the uploaded rows are
                    // filtered again from ItemsSource below.
                    for (int i = 0; i <= grdPaymentImport.VisibleRowCount - 1; i++)
                    {
                        if (grdPaymentImport.GetCellValue(i, grdPaymentImport.Columns["inSelected"]).ToString().Trim() == "1")
                        {
                            strSelectedList = strSelectedList + grdPaymentImport.GetCellValue(i, grdPaymentImport.Columns["icclientcode"]) + "~";
                        }
                    }

                    List<SCRptstatus> DrCrUpdates=null;
                    if (lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794")
                    {
                        // For the scanned voucher options, this takes the status rows from grdSign
                        // that are marked SourceUpdate and have a voucher number.
                        DrCrUpdates = ((grdSign.ItemsSource as List<SCRptstatus>).Where(x => x.SourceUpdate == true && !string.IsNullOrWhiteSpace(x.CVOUCHERNUMBER))).ToList();
                        if (DrCrUpdates != null && DrCrUpdates.Count > 0)
                        {
                            // A generated base name is used to zip the files named by each row's
                            // CDESCRIPTION. ".zip" is then appended so that the zip can be read
                            // back from the download path.
                            Fileid = bllBase.getFileName();
                            DeCompressor.createZip(Fileid, DrCrUpdates.Select(x => x.CDESCRIPTION).ToArray());
                            Fileid += ".zip";

                            // The upload package is a list of two containers, the compressed
                            // status rows first and the compressed zip bytes second, and the whole
                            // list is compressed once more.
                            List<ListContainer> FileCollection = new List<ListContainer>();
                            FileCollection.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(DrCrUpdates) });
                            FileCollection.Add(new ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(File.ReadAllBytes(bllBase.getDownloadPath() + Fileid)) });
                            byte[] _filenames = DeCompressor.ExecuteCompressInByte(FileCollection);
                            objUploader = new Uploader(Fileid, _filenames);
                            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                            // IsLoading is set after the upload starts; the attached handlers
                            // receive the outcome.
                            IsLoading = true;
                        }
                    }
                    // This step runs only when at least one visible row was ticked. For the
                    // scanned voucher options it can run after the zip upload above, in which case
                    // objUploader is replaced.
                    if (!string.IsNullOrEmpty(strSelectedList))
                    {
                        byte[] _filenames=null;
                        if (lcOptionName == "ImportUtil746" || lcOptionName == "PersonalAd2071" || lcOptionName == "SEBICOMP" || lcOptionName == "Finacle_PaymentImport")
                        {
                            _SCPaymentImport = new List<Model.SCPaymentImport>();
                            // The empty list created on the line above is replaced at once by the
                            // grid's source list, so this list is the one filtered below.
                            _SCPaymentImport = grdPaymentImport.ItemsSource as List<Model.SCPaymentImport>;
                            _SCPaymentImport = _SCPaymentImport.Where(x => x.inSelected == 1).ToList();
                            // The description check applies only when the grid shows the
                            // ChqBounceDesc column; the Save button is enabled again before
                            // returning.
                            if (grdPaymentImport.Columns["ChqBounceDesc"] != null && _SCPaymentImport.Where(x => string.IsNullOrWhiteSpace(x.ChqBounceDesc)).ToList().Count > 0)
                            {
                                MessageHelper.Show("Cheque Bounce Description cannot left enpty");
                                navCrud.EnableButton(ButtonType.Save, true);
                                return;
                            }
 
                            // The count is the number of distinct voucher numbers, not rows. For
                            // example, vouchers V1, V1 and V2 give "2". The debit total sums
                            // inamount and the credit total sums infundamount.
                            lcTotalCount = _SCPaymentImport.GroupBy(x => x.icvoucherno).Count().ToString();
                            // The "n2" format gives two decimals with group separators from the
                            // current culture, for example 1234.5 becomes "1,234.50".
                            lcTotalDebit = Convert.ToString(_SCPaymentImport.Sum(SCPaymentImport => SCPaymentImport.inamount).ToString("n2"));
                            lcTotalCredit = Convert.ToString(_SCPaymentImport.Sum(SCPaymentImport => SCPaymentImport.infundamount).ToString("n2"));

                            // The selected rows are serialized and then compressed, and the
                            // resulting bytes are what the Uploader sends under Fileid.
                            _filenames = ServerSerialization.Client.Serialize(_SCPaymentImport);
                            _filenames = DeCompressor.GetCompressedByteArray(_filenames);
                            objUploader = new Uploader(Fileid, _filenames);
                        }
                        else if (lcOptionName == "ImportUtil742" || lcOptionName == "brDalvezoRe2636_JV" || lcOptionName == "PrintingCharges_JV")
                        {
                            _ScJvImport = new List<Model.ScJvImport>();
                            _ScJvImport = grdPaymentImport.ItemsSource as List<Model.ScJvImport>;  
                            
                            _ScJvImport = _ScJvImport.Where(x => x.inSelected == 1).ToList();
                            lcTotalCount = _ScJvImport.GroupBy(x => x.icvoucherno).Count().ToString();
                            // JV totals are split by the debit/credit indicator, compared in upper
                            // case. For example, DR 100, cr 40 and DR 60 give debit "160.00" and
                            // credit "40.00". A row with any other indicator is in neither total,
                            // and a null indicator throws into the catch block.
                            lcTotalDebit = _ScJvImport.Where(Y=>Y.icdrcrindicator.ToUpper()=="DR").Select(x => x.inamount).Sum().ToString("n2");
                            lcTotalCredit = _ScJvImport.Where(Y => Y.icdrcrindicator.ToUpper() == "CR").Select(x => x.inamount).Sum().ToString("n2");
                            _filenames = ServerSerialization.Client.Serialize(_ScJvImport);
                            _filenames = DeCompressor.GetCompressedByteArray(_filenames);
                            objUploader = new Uploader(Fileid, _filenames);
                        }                             
                        else if (lcOptionName == "ImportUtil744" || lcOptionName == "brDalvezoRe2636" || lcOptionName == "Finacle_ReceiptImport")
                        {
                            _ScReciptImport = new List<Model.ScReciptImport>();
                            _ScReciptImport = grdPaymentImport.ItemsSource as List<Model.ScReciptImport>;
                            // The Atom bank flag is copied onto every row, including unselected
                            // ones, before the rows are filtered.
                            foreach (var item in _ScReciptImport)
                            {
                                item.AtomBankupdate = tlAtomBank==true?true:false;
                            }
                            _ScReciptImport = _ScReciptImport.Where(x => x.inSelected == 1).ToList();
                            lcTotalCount = _ScReciptImport.GroupBy(x => x.icVoucherNo).Count().ToString();
                            lcTotalDebit = Convert.ToString(_ScReciptImport.Sum(Re => Re.inAmount).ToString("n2"));
                            lcTotalCredit = Convert.ToString(_ScReciptImport.Sum(Re => Re.inDepositamount).ToString("n2"));
                            _filenames = ServerSerialization.Client.Serialize(_ScReciptImport);
                            _filenames = DeCompressor.GetCompressedByteArray(_filenames);
                            objUploader = new Uploader(Fileid, _filenames);
                        }
                        // The totals labels are filled before the upload starts, so they show the
                        // figures being sent even if the upload later fails.
                        ntxtTotalVouchers.Content = lcTotalCount;
                        ntxtVoucherCr.Content = lcTotalCredit;
                        ntxtVoucherDr.Content = lcTotalDebit;
                        // The handlers are attached before StartUpload so that no error or
                        // completion event can be missed.
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                        IsLoading = true;
                    }
                    else if (lcOptionName != "JournalDrC2792" && lcOptionName != "CashBankPa2796" && lcOptionName != "cashrecadd2794")
                    {
                        MessageHelper.Show("Please Select atleast Record to Save Data");
                        navCrud.EnableButton(ButtonType.Save, true);
                        return;
                    }
                }
                else
                {
                    // Declining the confirmation does nothing except enable Save again.
                    navCrud.EnableButton(ButtonType.Save, true);
                }
            }
            catch (Exception ex)
            {
                // "Error Handling"
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region PDF EXport

        /// <summary>
        /// Despite its name, this method exports the main grid's table view to PDF into a memory
        /// stream and then closes the stream, so nothing is written to disk or returned.
        /// </summary>
        void ExportToExcel()
        {
            PrintableControlLink link = new PrintableControlLink((TableView)this.grdPaymentImport.View);
            MemoryStream stream = new MemoryStream();
            DevExpress.XtraPrinting.PdfExportOptions options = new DevExpress.XtraPrinting.PdfExportOptions();
            link.ExportToPdf(stream, options);
            stream.Close();
        }

        #endregion

        #endregion Methods
    }
}
