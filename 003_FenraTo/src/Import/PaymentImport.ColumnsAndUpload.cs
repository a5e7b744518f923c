/*
 * Sets up the import screen's grids for the current option, turns selected payment rows into
 * pipe-delimited text, writes that text to disk and uploads a file, and checks the first line of
 * an input file before it is used. The import option held in lcOptionName decides which column set
 * GridColumnGenerator builds and how many fields FileCheck requires. The payment option also sets
 * OptionName to "Payment", "Journal" or "Receipt". GenerateDAT's output is meant to be passed to
 * WriteDATFile as its text. Upload completion and role lookups come back through event handlers,
 * so their results arrive after the starting call returns.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Data;
using System.Windows.Markup;
using System.Text;
using AppControls;
using DevExpress.Xpf.Core;
using TalteTra;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using System.Drawing;
using System.Reflection;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Controls;
using FenraTo.AddonProxy;
using System.Management;
using System.ServiceModel;
using System.IO.IsolatedStorage;
namespace FenraTo.Import
{
    public partial class PaymentImport : BaseControl, IBaseControl, IComponentConnector, IStyleConnector
    {
        /// <summary>
        /// Rebuilds the main grid from scratch: the columns are cleared, then six pipe-delimited
        /// strings are chosen for the current option and passed to SearchBox.Generate. Entries line
        /// up by position across the six strings, so adding, removing or reordering a column means
        /// editing the same slot in each string. If lcOptionName matches no branch, all six strings
        /// stay empty and Generate receives empty specs.
        /// </summary>
        private void GridColumnGenerator()
        {
            grdPaymentImport.Columns.Clear();
            SearchBox obj = new SearchBox();

            string Header = String.Empty;
            string FieldName = String.Empty;
            string Width = String.Empty;
            string Type = String.Empty;
            string Readonly = String.Empty;
            string Visible = String.Empty;

            // The four payment-style options share one 24-column layout, from Selection to Status.
            // In Visible, only the Amount and Fund Amount slots carry "Y".
            if (lcOptionName == "ImportUtil746" || lcOptionName =="PersonalAd2071" ||lcOptionName=="SEBICOMP" || lcOptionName == "Finacle_PaymentImport")
            {
                OptionName = "Payment";
                Header = "Selection|Voucher #|Voucher Date|Bank Code|Mode of Transfer|Exchange|Branch Code|Cheque number|Amount|Contra Entry|Client Code|Fund Amount|Dr./Cr.|Narration (1)|Narration (2)|Narration (3)|Narration (4)|Bank Reco|Cheque Bounce|Product Indicator|Sub Product Code|Entry Indicator|Purpose|Status";
                FieldName = "inSelected|icvoucherno|idvoucherdate|icbankcode|ModeofTransfer|icexchange|icbranchcode|icchequeno|inamount|iccontraentry|icclientcode|infundamount|icdrcrindicator|icnarration1|icnarration2|icnarration3|icnarration4|icbankreco|icbounce|icproductindicator|lnSubProductcode|icentryindicator|nPurposecode|icstatus";
                Width = "130|120|100|90|75|85|100|100|100|100|100|100|75|350|350|350|350|100|100|120|120|120|90|350";
                Type = "K|C|D|C|C|C|C|C|N2|C|C|N2|C|C|C|C|C|N|C|N|N|C|N|C";
                Readonly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|Y|Y";
                Visible = "N|N|N|N|N|N|N|N|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
            }

            else if ((lcOptionName == "ImportUtil742") || (lcOptionName == "brDalvezoRe2636_JV") || (lcOptionName == "PrintingCharges_JV")  || (lcOptionName == "JvforAtomBank") )
            {
                // ImportUtil742 differs from the other journal options only by a trailing "Sample
                // File" column of type "SF". Its strings therefore hold 23 entries, where the
                // other branch holds 22.
                if (lcOptionName == "ImportUtil742")
                {
                    OptionName = "Journal";
                    Header = "Selection|Voucher #|Voucher Date|Exchange|Settlement No.|Book Type|Branch Code|Special JV|Account Code|Amount|Dr./Cr.|Narration1|Narration2|Narration3|Narration4|EntryIndicator|Product Code|Sub Product|Invoicenumber|Incomeflag|RevInvoicenumber|Status|Sample File";
                    FieldName = "inSelected|icvoucherno|idvoucherdate|icexchange|insettlement|icBookTypecode|icbranchcode|icspecialjv|icclientcode|inamount|icdrcrindicator|icnarration1|icnarration2|icnarration3|icnarration4|inentryindicator|inproductcode|insubproductcode|inPrintChrg1|inPrintChrg2|inPrintChrg3|icstatus|cSampleFile";
                    Width = "130|120|100|90|85|85|85|85|100|100|75|350|350|350|350|85|85|85|85|85|85|350|80";
                    Type = "K|C|D|C|N|C|C|C|C|N2|C|C|C|C|C|N|N|N|N|N|N|C|SF";
                    Readonly = "Y|Y|Y|Y|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y";
                    Visible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    OptionName = "Journal";
                    Header = "Selection|Voucher #|Voucher Date|Exchange|Settlement No.|Book Type|Branch Code|Special JV|Account Code|Amount|Dr./Cr.|Narration1|Narration2|Narration3|Narration4|EntryIndicator|Product Code|Sub Product|Invoicenumber|Incomeflag|RevInvoicenumber|Status";
                    FieldName = "inSelected|icvoucherno|idvoucherdate|icexchange|insettlement|icBookTypecode|icbranchcode|icspecialjv|icclientcode|inamount|icdrcrindicator|icnarration1|icnarration2|icnarration3|icnarration4|inentryindicator|inproductcode|insubproductcode|inPrintChrg1|inPrintChrg2|inPrintChrg3|icstatus";
                    Width = "130|120|100|90|85|85|85|85|100|100|75|350|350|350|350|85|85|85|85|85|85|350";
                    Type = "K|C|D|C|N|C|C|C|C|N2|C|C|C|C|C|N|N|N|N|N|N|C";
                    Readonly = "Y|Y|Y|Y|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y";
                    Visible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }                
            }

            else if ((lcOptionName == "ImportUtil744") || (lcOptionName == "brDalvezoRe2636") || (lcOptionName == "Finacle_ReceiptImport") )
            {
                OptionName = "Receipt";
                Header = "Selection|Voucher Number|Voucher Date|Account Code|Exchange|Branch Code|Filler|Amount|Dr./Cr.|Contra Entry|Account Code|Deposit amount|Debit – Credit Indicator|Narration 1|Narration 2|Narration 3|Narration 4|Bank Reconciliation|Filler|Account Bank Code|Filler|Account Number|Receipt Cheque number|Cheque Bounce Status|Filler|Product Code|Entry Indicator|Entry Unique Identifier|Accepted Mode|Purpose|Status";
                FieldName = "inSelected|icVoucherNo|idVoucherDate|icBankCode|icExchange|icBranchCode|icFiller|inAmount|icdrcrindicator|icContraEntry|icclientcode|inDepositamount|iccrdrindicator|icnarration1|icnarration2|icnarration3|icnarration4|inBankReco|icFiller2|lcAcBkCode|icFiller3|icAccountNumber|icReChqNum|inChqBounStatus|inFiller4|inProdCode|inEntryIndicator|inEntryUID|ModeofTransfer|nPurposecode|icStatus";
                Width = "130|120|100|100|90|90|100|100|75|100|100|100|100|350|350|350|350|100|100|100|100|100|100|100|100|100|100|100|100|90|350";
                Type = "K|C|D|C|C|C|C|N2|C|C|C|N2|C|C|C|C|C|N|C|C|C|C|C|N|N|N|N|N|C|N|C";
                Readonly = "Y|Y|Y|Y|Y|Y|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|N|N|Y|N|Y|Y|N|N|Y|N|N|Y|Y|Y";
                Visible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            }
            else if (lcOptionName == "RecReqMIS")
            {
                // This branch does not assign OptionName, so it keeps whatever value an earlier
                // call left. The layout has no inSelected column and every Readonly entry is "Y".
                Header = "Token No. #|Request Date|Client Code|Client Name|Branch Code|Request Code|Request Type|Deposit Mode|Cheque No.|PIF No.|Amount Requested|Bank Code|Bank Name|Firm Bank|Status|Maker Checker|Entry Done By|Entry Done On|Entry Machine IP|Checked By|Checked On|Checked Machine IP|Bank Account No.|Bank Reco|Entry No.|Sign Status|Voucher|Reject Reason|Image Checked By|Image Checked On|Entry Done At|Realization Status|Remark1|Remark2|Remark3|Remark4|Error Status";
                FieldName = "NTOKENNUMBER|DREQUESTDATE|CCLIENTCODE|CCLIENTNAME|BRANCHCODE|NREQCODE|CREQUESTTYPE|CDEPOSITMODE|CCHEQUENO|CPIFNO|NAMOUNTREQUESTED|CBANKCODE|CBANKNAME|CFIRMBANK|CSTATUS|CMAKERCHEQUER|CENTRYDONEBY|DENTRYDONEON|CENTRYMACHINEIP|CCHECKEDBY|DCHECKEDON|CCHECKEDMACHINEIP|CBANKACCOUNTNUMBER|NBANKRECO|NENTRYNUMBER|CSIGNSTATUS|CVOUCHER|CREJECTREASON|CIMAGECHECKEDBY|DIMAGECHECKEDON|CENTRYDONEAT|CREALIZATIONSTATUS|REEMARK1|REEMARK2|REEMARK3|REEMARK4|Error";
                Width = "100|90|90|180|100|100|105|100|100|100|110|90|180|90|90|90|90|90|90|90|100|90|100|90|90|90|90|200|90|100|90|90|90|90|90|90|90";
                Type = "N|D|C|C|C|N|C|C|C|C|N2|C|C|C|C|C|C|D|C|C|D|C|C|N|N|C|C|C|C|D|C|C|C|C|C|C|C";
                Readonly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                Visible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }

            obj.Generate(Header, FieldName, Readonly, Width, Type, Visible, grdPaymentImport, "", false, "", "");

            // The inSelected column is not in the RecReqMIS layout, so the header template lookup
            // is skipped there. For the other options, the indexer relies on Generate having
            // created an inSelected column. Because of the "as" cast, the template is null if the
            // resource is not a DataTemplate.
            if (lcOptionName != "RecReqMIS")
            grdPaymentImport.Columns["inSelected"].HeaderTemplate = this.Resources["gridHeaderTemplate"] as DataTemplate;
            
        }
        /// <summary>
        /// Builds the error grid with a fixed four-column layout (voucher, description, value,
        /// success), whatever the current option is.
        /// </summary>
        private void GridErrorGenerator()
        {
            SearchBox obj = new SearchBox();
           


            string Header = String.Empty;
            string FieldName = String.Empty;
            string Width = String.Empty;
            string Type = String.Empty;
            string Readonly = String.Empty;
            string Visible = String.Empty;

          
                Header = "Voucher #|Error Description|Value|Success";
                FieldName = "CVOUCHERNUMBER|CDESCRIPTION|CVALUE|CSUCCESS";
                Width = "120|385|120|75";
                Type = "C|C|C|N";
                Readonly = "Y|Y|Y|Y";
                Visible = "N|N|N|N";
            

            obj.Generate(Header, FieldName, Readonly, Width, Type, Visible, grdErrorImport, "", false, "", "");
        }
        /// <summary>
        /// A new addon client replaces the one in _proxyaddon on each call. The completion handler
        /// is attached before the async request starts, so the result for "RECEIPTREQUESTMIS" is
        /// delivered to _proxyaddon_GetRolesDetailsCompleted rather than returned here.
        /// </summary>
        private void CheckRole()
        {

            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            _proxyaddon.GetRolesDetailsAsync("RECEIPTREQUESTMIS", "", "", null);
        }
        /// <summary>
        /// Passes the uploader's error text straight to the user as a message box.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Appends one CSV row: the fields are joined with commas and followed by a line break, so
        /// ["A","B"] becomes "A,B" plus a newline. Fields are not quoted, so a comma inside a field
        /// produces an extra column.
        /// </summary>
        private void BuildStringOfRow(StringBuilder strBuilder, List<String> lstFields, String strFormat, string lcStyle)
        {
            strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
        }
        /// <summary>
        /// Returns null rather than throwing when anything fails, after logging, so callers must
        /// check for null before writing the result.
        /// </summary>
        public string GenerateDAT(List<SCPaymentImport> loPaymentlst)
        {
            try
            {
                string lctext = string.Empty;
                // Only rows with inSelected == 1 are written, one line each, as 27 pipe-separated
                // values. Lines are joined with Environment.NewLine and no newline is added after
                // the last line. If nothing is selected, the result is an empty string. Dates use
                // dd/MM/yyyy. Amounts use "n2", which formats with the current culture, so 1234.5
                // becomes "1,234.50" under en-US.
                lctext = string.Join(Environment.NewLine, (from records in (from source in loPaymentlst where source.inSelected == 1 select source).ToList() select records.icvoucherno + "|" + records.idvoucherdate.ToString("dd/MM/yyyy") + "|" + records.icbankcode  + "|" + records.icexchange + "|" + records.icbranchcode + "|" + records.icchequeno + "|" + records.inamount.ToString("n2") + "|" + records.icdrcrindicator + "|" + records.iccontraentry + "|" + records.icclientcode + "|" + records.infundamount.ToString("n2") + "|" + records.iccrdrindicator + "|" + records.icnarration1 + "|" + records.icnarration2 + "|" + records.icnarration3 + "|" + records.icnarration4 + "|" + records.icbankreco + "|" + records.iccFiller + "|" + records.iccFiller1 + "|" + records.iccFiller2 + "|" + records.iccFiller3 + "|" + records.iccFiller4 + "|" + records.icbounce.ToString() + "|" + records.incFiller5.ToString() + "|" + records.icproductindicator.ToString() + "|" + records.icentryindicator.ToString() + "|" + records.incFiller6.ToString() ).ToArray()); 
                
                return lctext;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// The output path is the directory of the given FileInfo plus lcFileName, so the file is
        /// written alongside the source file. FileMode.Create overwrites any existing file of that
        /// name. Failures are only logged, and the caller gets no signal.
        /// </summary>
        public void WriteDATFile(FileInfo File, string lcFileContents, string lcFileName)
        {
            try
            {
                //Writing and saving the Payment Details Onto the File 
                FileStream dest1 = new FileStream(File.DirectoryName + "\\" + lcFileName, FileMode.Create, FileAccess.Write);
                // Closing the writer before the stream flushes its buffered text into the file. If
                // the order were reversed, the contents could be lost.
                StreamWriter writer1 = new StreamWriter(dest1);
                writer1.Write(lcFileContents);
                writer1.Close();
                dest1.Close();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
               
            }
        }
        /// <summary>
        /// Opens the file named by FileName for reading and queues it as the single item of a new
        /// UploadControl. The stream is handed to that item and is not closed in this method,
        /// because the upload continues after the method returns. Completion is reported through
        /// UploadProgressBar_FileUploadCompleted.
        /// </summary>
        public void UploadFile(FileInfo vFileInfo, string FileName)
        {
            Stream uploadStream = null;
            try
            {

                FileInfo info = new FileInfo(FileName);


                uploadStream = info.OpenRead();

                UploadControl uploadProgressBar = new UploadControl();
                uploadProgressBar.Items.Add(new ItemInfo(info.Name, uploadStream));
                // The handler address is resolved by ServiceFactory from a path relative to the
                // service location.
                uploadProgressBar.WebHandlerUri = ServiceFactory.GetUploadService("../FileUploadHandler.ashx");
                uploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(this.UploadProgressBar_UploadError);
                // Both handlers are attached before StartUpload, so that events raised once the
                // upload begins are received.
                uploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(this.UploadProgressBar_FileUploadCompleted);
                uploadProgressBar.Visibility = Visibility.Visible;
                uploadProgressBar.StartUpload();

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
               
            }
        }
        /// <summary>
        /// Receives upload errors from uploads started by UploadFile. Its body is empty, so these
        /// errors show no message, unlike errors handled by objUploader_UploadError.
        /// </summary>
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            
        }
        /// <summary>
        /// Builds a Binding on the SERIESCODE property whose value goes through a NumberGenerator
        /// converter, with the caller's string as the converter parameter. Any exception during
        /// setup is logged.
        /// </summary>
        protected void DoDocumentNoBinding(string ConverterParemeter)
        {
            try
            {
                Binding objDocumentCodeBinding = new Binding();
                objDocumentCodeBinding.Path = new PropertyPath("SERIESCODE");
                objDocumentCodeBinding.Converter = new NumberGenerator();
               
                objDocumentCodeBinding.ConverterParameter = ConverterParemeter;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Guards actions that need imported data: if the grid has no ItemsSource yet, the user is
        /// told to import first and false is returned. An exception also yields false, so callers
        /// treat any failure as "not ready".
        /// </summary>
        private bool CheckRefresh()
        {
            try
            {
                if (grdPaymentImport.ItemsSource == null)
                {
                    MessageHelper.Show("Data Does Not Exist. Please Click Import first");
                    return false;
                }
                else
                    return true;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }

        }
        /// <summary>
        /// Enables or disables all three buttons managed by BtnEnableDissable together with one
        /// flag.
        /// </summary>
        private void setButtonsAccessebility(Boolean setEnable)
        {
            try
            {
                BtnEnableDissable(setEnable, setEnable, setEnable);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Validates one line read from an import file and returns it unchanged if it passes, or
        /// null if it is rejected. A null line is returned as null without any message. Every
        /// rejection resets the screen the same way: IsLoading is cleared, only the first of the
        /// three buttons is left enabled so the user can retry, and the five summary labels are
        /// blanked.
        /// </summary>
        private string FileCheck(String ReadLine)
        {
            if (ReadLine != null)
            {
                // A line with no pipe at all is rejected for every option, before any per-option
                // check.
                if (ReadLine.IndexOf("|") < 0)
                {
                    MessageHelper.Show("This is not a valid file");
                    IsLoading = false;
                    BtnEnableDissable(true, false, false);
                    ntxtCorrectVouchers.Content = "";
                    ntxtTotalVouchers.Content = "";
                    ntxtVoucherCr.Content = "";
                    ntxtVoucherDr.Content = "";
                    ntxtVouchersPer.Content = "";
                    return null;
                }
                else
                {

                    // StringSplitOptions.None keeps empty fields, so "a||b" splits into three
                    // parts. The counts below therefore include blank columns between adjacent
                    // pipes.
                    string[] lcStr = ReadLine.Split(new string[] { "|" }, StringSplitOptions.None);

                    // These options need at least 29 fields, meaning 28 pipes. Longer lines pass,
                    // and a line with 27 pipes (28 fields) is rejected. ImportUtil744 is checked
                    // here even though the grid treats it as a receipt layout. Options not named
                    // in any branch get no field-count check.
                    if ((lcOptionName == "ImportUtil746" || lcOptionName == "PersonalAd2071" || lcOptionName == "SEBICOMP" || lcOptionName == "ImportUtil744"))
                    {
                        if (lcStr.Length < 29)
                        {
                            MessageHelper.Show("File is not in correct format.File Length has to be 29");
                            IsLoading = false;
                            BtnEnableDissable(true, false, false);
                            ntxtCorrectVouchers.Content = "";
                            ntxtTotalVouchers.Content = "";
                            ntxtVoucherCr.Content = "";
                            ntxtVoucherDr.Content = "";
                            ntxtVouchersPer.Content = "";
                            return null;
                        }

                    }

                    else if (lcOptionName == "ImportUtil742")
                    {
                        // ImportUtil742 journal lines need at least 17 fields.
                        if (lcStr.Length < 17)
                        {
                            MessageHelper.Show("File is not in correct format");
                            IsLoading = false;
                            BtnEnableDissable(true, false, false);
                            ntxtCorrectVouchers.Content = "";
                            ntxtTotalVouchers.Content = "";
                            ntxtVoucherCr.Content = "";
                            ntxtVoucherDr.Content = "";
                            ntxtVouchersPer.Content = "";
                            return null;
                        }

                    }
                    else if (lcOptionName == "RecReqMIS")
                    {
                        // RecReqMIS lines need at least six fields.
                        if (lcStr.Length < 6)
                        {
                            MessageHelper.Show("File is not in correct format");
                            IsLoading = false;
                            BtnEnableDissable(true, false, false);
                            ntxtCorrectVouchers.Content = "";
                            ntxtTotalVouchers.Content = "";
                            ntxtVoucherCr.Content = "";
                            ntxtVoucherDr.Content = "";
                            ntxtVouchersPer.Content = "";
                            return null;
                        }
                    } 
                  
                }
            }
            return ReadLine;

        }
    }
}
