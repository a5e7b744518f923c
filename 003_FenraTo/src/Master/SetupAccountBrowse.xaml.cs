/*
 * Runs a browse screen for account setup records and handles exports started from its navigation
 * bar. The constructor stores a CSV name and a row count, then hooks the bar's export action to
 * the export handler. Above one million rows, that handler offers only a zipped CSV download.
 * Otherwise the user chooses between that download and an Excel export of the grid on screen.
 * Downloads end in the completion handler, which clears the loading state and can unzip and open
 * the file.
 */
using AppControls;
using DevExpress.Data.Filtering;
using System;
using System.Windows.Input;
using System.Windows.Controls;
using Model;
using TalteTra;
using System.IO;
using System.Windows;

namespace FenraTo.Master
{
    public partial class SetupAccountsBrowse : BaseControl, IBaseControl
    {
        /// <summary>
        /// Row count from the caller, compared with one million to decide whether Excel export is
        /// offered at all.
        /// </summary>
        private double lnROWCount;
        public SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// A blank name means nothing has been downloaded yet, so export only shows a refresh
        /// prompt.
        /// </summary>
        private string CsvFileName = string.Empty;
        public SetupAccountsBrowse(string CSVFileName, double lnRowCount)
        {
            InitializeComponent();
            _CurrActionControl = navCrud;
            CsvFileName = CSVFileName;
            lnROWCount = lnRowCount;
            // Runs after InitializeComponent, because it assigns to navCrud, which must already
            // exist.
            ButtonFuncCall();
        }
        private void ButtonFuncCall()
        {
            // The delegate returns true after the handler runs, even when the handler caught and
            // reported an error.
            navCrud.ExportToExcelFunc = delegate
            {
                this.BasicButtons_ExcelClick();
                return true;
            };
        }
        private void BasicButtons_ExcelClick()
        {
            try
            {
                // Example: 1,500,000 rows land here, while exactly 1,000,000 falls through to the
                // next branch, where Excel is offered.
                if (!string.IsNullOrWhiteSpace(CsvFileName) && lnROWCount > 1000000)
                {
                    var funcR0 = MessageHelper.Show("Export Data to CSV", "Export Completed", MsgBoxBtnType.YesNo);
                    if (funcR0 == ErrorWindow.Result.Yes)
                    {
                        try
                        {
                            DownloadEngine objDEng = new DownloadEngine();
                            objDEng.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                            // The zip name is the CSV name plus .zip. For example, accounts.csv
                            // becomes accounts.csv.zip, which is both the dialog default and the
                            // name handed to the engine.
                            string lcCompressFileName = CsvFileName + ".zip";
                            SaveFileDialog objSFD = new SaveFileDialog();
                            objSFD.DefaultFileName = lcCompressFileName;
                            bool? dialogT = objSFD.ShowDialog();
                            // Proceeds only when the dialog returns true. A false or null result
                            // skips the download without a message.
                            if (dialogT.GetValueOrDefault() && dialogT != null)
                            {
                                // The engine gets the opened stream and the dialog. The completion
                                // handler was attached earlier, so it is in place before the
                                // download starts.
                                objDEng.fileStream = objSFD.OpenFile();
                                objDEng.fileDialog = objSFD;
                                objDEng.DownloadFile(lcCompressFileName, objSFD.FileName);
                                // The loading panel shown here is ended in
                                // DownloadEngine_DownloadFileCompleted, which sets IsLoading to
                                // false.
                                StartLoadingPanel("Downloading Files..");
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
                else if (!string.IsNullOrWhiteSpace(CsvFileName) && lnROWCount <= 1000000)
                {
                    // Yes downloads the zipped CSV exactly as in the branch above, No exports the
                    // grid to Excel, and Cancel does nothing.
                    var funcR0 = MessageHelper.Show("Press Yes to Export to CSV or Press No to Export to EXCEL", "Export Completed", MsgBoxBtnType.YesNoCancel);
                    if (funcR0 == ErrorWindow.Result.Yes)
                    {
                        try
                        {
                            DownloadEngine objDEng = new DownloadEngine();
                            objDEng.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                            string lcCompressFileName = CsvFileName + ".zip";
                            SaveFileDialog objSFD = new SaveFileDialog();
                            objSFD.DefaultFileName = lcCompressFileName;
                            bool? dialogT = objSFD.ShowDialog();
                            if (dialogT.GetValueOrDefault() && dialogT != null)
                            {
                                objDEng.fileStream = objSFD.OpenFile();
                                objDEng.fileDialog = objSFD;
                                objDEng.DownloadFile(lcCompressFileName, objSFD.FileName);
                                StartLoadingPanel("Downloading Files..");
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                    else if (funcR0 == ErrorWindow.Result.No)
                    {
                        // Excel export runs only when the grid shows at least one row.
                        if (GrConBrowse.VisibleRowCount > 0)
                        {
                            this.Cursor = Cursors.Wait;
                            string lsFilter = "Setup Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                            // Pipe-delimited lists, each with a trailing pipe, passed to the
                            // export along with a title that includes the financial year.
                            string lsHideC = "FIBSACCT|ADDRESS1|"; string lCHColors = "Cyan|Yellow|";
                            string lcX = TalteTra.ExportToExcel.ExportDataGrid(this.GrConBrowse, "SetupAccounts", "SetupAccounts", lsFilter, CurrentCompany.Telnofen, lsHideC, lCHColors, AppResources.XLVersion, 0, null);
                            // Any non-empty string returned by the export is shown to the user.
                            if (!string.IsNullOrWhiteSpace(lcX))
                            {
                                MessageHelper.Show(lcX, "Excel");
                            }
                            this.Cursor = Cursors.Arrow;
                        }
                        else
                        {
                            MessageHelper.Show("No records found for Export to Excel");
                        }
                        // The search box is closed whether or not any rows were exported.
                        mBrowseBox.Close();
                    }
                }
                else
                    MessageHelper.Show("Data has not been Downloaded. Please click on Refresh Button");
            }
            catch (Exception ex)
            {
                // Catches errors not handled by the inner download blocks, including those from
                // the Excel export.
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Receives the path of the downloaded file from the engine.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(String DownloadFile)
        {
            base.IsLoading = false;
            var funcR0 = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.Open);
            // The file is unzipped and opened only when the user picks Open.
            if (funcR0 == ErrorWindow.Result.Open)
                FenraTo.DeCompressor.UnZipFileOpen(DownloadFile);
        }
        /// <summary>
        /// The header, width, type and field name arrays run in parallel with 27 entries each, so
        /// position n in every array describes the same column. A value of "Browse" uses the N and
        /// K type codes and the NRESTRICT field. Any other value marks every column C and uses
        /// RESTRICT.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            mBrowseBox.SetTitle("Browse Financial Acccounts Information");
            mBrowseBox.SetFieldHeader(new string[] { "Account Code", "Account Name", "Account Type", "Branch /H.O.", "Cheque Print Name", "Prefix", "Address (1)", "Address (2)", "Address (3)", "City", "Pincode", "State", "Country", "ISD-STD", "Telephone (1)", "Telephone (2)", "Telephone (3)", "Fax", "Mobile", "Pager", "Email-Id", "PAN/G.I.R.", "Referred By", "Restrict Branch", "Oracle E-Financial Code", "GST Number", "GST Type" });

            mBrowseBox.SetColumnWidth(new string[] { "90", "210", "150", "80", "200", "60", "150", "150", "150", "80", "90", "120", "120", "80", "140", "140", "140", "100", "100", "100", "200", "100", "120", "85", "140", "110", "150" });
            // Both branches below call SetDataType again, so the types that take effect come from
            // the branch taken.
            mBrowseBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "C", "C", "N", "N", "N", "N", "N", "N", "N", "C", "C", "C", "K", "C", "C", "C" });
            if (lcBrExcel == "Browse")
            {
                mBrowseBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "C", "C", "N", "N", "N", "N", "N", "N", "N", "C", "C", "C", "K", "C", "C", "C" });
                mBrowseBox.SetFieldName(new string[] { "OOWNCODE", "FIBSACCT", "ACCTTYPE", "BRANCHCODE", "CHEQUEPRINTNAME", "PREFIX", "ADDRESS1", "ADDRESS2", "ADDRESS3", "CITY", "PINCODE", "STATE", "COUNTRY", "STDNO", "TEL1", "TEL2", "TEL3", "FAX", "MOBILE", "PAGER", "EMAIL", "PANGIR", "REFERRED", "NRESTRICT", "ORAEFINCODE", "CGSTNO", "GSTTYPEVAL" });
            }
            else
            {
                mBrowseBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C" });
                mBrowseBox.SetFieldName(new string[] { "OOWNCODE", "FIBSACCT", "ACCTTYPE", "BRANCHCODE", "CHEQUEPRINTNAME", "PREFIX", "ADDRESS1", "ADDRESS2", "ADDRESS3", "CITY", "PINCODE", "STATE", "COUNTRY", "STDNO", "TEL1", "TEL2", "TEL3", "FAX", "MOBILE", "PAGER", "EMAIL", "PANGIR", "REFERRED", "RESTRICT", "ORAEFINCODE", "CGSTNO", "GSTTYPEVAL" });
            }
            // Every column passed is marked visible.
            mBrowseBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
        }
        public string GetTitle()
        {
            return "Setup Accounts Browse";
        }
        /// <summary>
        /// Returns null, so no control is named for default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// Empty body, so nothing is released when this is called.
        /// </summary>
        public void Dispose()
        {
        }
    }
}
