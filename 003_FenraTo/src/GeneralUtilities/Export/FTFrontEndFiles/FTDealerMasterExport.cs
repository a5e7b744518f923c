/*
 * Exports one master-data category, chosen in the FilesList combo box, as a zipped CSV file the
 * user saves. OnDownloadFile matches the selected item to a category, fetches that category's CSV
 * text, and packs it into an in-memory zip byte array. It then runs a shared save routine that
 * asks for a location, writes the bytes there and reports success. The file name, label and zip
 * bytes are locals that this routine captures. Any exception along the way is shown as a message.
 */
using System.Windows;



namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    using AppControls;
    using System;
    using System.Windows.Controls;
    using System.IO;
    using System.Linq;


    /// <summary>
    /// Interaction logic for FTDealerMasterExport.xaml
    /// </summary>
    public partial class FTDealerMasterExport : BaseControl
    {
        public FTDealerMasterExport()
        {
            this.InitializeComponent();

            // Insert code required for object creation below this point.
        }

        #region Event Handlers

        /// <summary>
        /// Every branch sets lcWord, lcFileName and lcZipStream before it calls lcSaveFile, because
        /// the lambda reads those captured locals when it runs. A selection that matches no branch
        /// does nothing.
        /// </summary>
        protected void OnDownloadFile()
        {
            string lcWord = "";
            string lcFileName = "";
            byte[] lcZipStream = null;

            // Writes nothing unless paraFlag is true.
            Action<bool> lcSaveFile = paraFlag =>
            {
                if (paraFlag)
                {
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.Zip";
                    objSFD.Filter = "All files (*.Zip)|*.Zip";
                    // Swaps the extension so the suggested name fits the archive, for example
                    // "DE-ExportFile.csv" becomes "DE-ExportFile.zip". The .csv name was already
                    // passed to CreateZipFileStream.
                    lcFileName = lcFileName.Replace(".csv", ".zip");
                    objSFD.DefaultFileName = lcFileName;

                    // ShowDialog returns a nullable bool, so closing or cancelling the dialog
                    // leaves nothing written.
                    if (objSFD.ShowDialog() == true)
                    {
                        var writer = new BinaryWriter(objSFD.OpenFile());
                        writer.Write(lcZipStream);
                        writer.Close();

                        // In this OK/Cancel prompt, Cancel is the choice that opens the saved
                        // archive through DeCompressor.UnZipFileOpen. OK only dismisses the
                        // prompt.
                        ErrorWindow.Result lcRes = MessageHelper.Show(lcWord + " file Downloaded Successfully", "Download Data", MsgBoxBtnType.OkCancel);
                        if (lcRes == ErrorWindow.Result.Cancel)
                        {
                            DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }

                    }
                }
            };

            try
            {
                string lcFileData;
                // The combo box is looked up by its XAML name, and each branch compares its
                // selected item with a fixed label.
                var btn = this.FindName("FilesList") as ComboBox;
                if (btn.SelectedItem == "Dealers")
                {
                    lcWord = "Dealers";
                    lcFileName = "DE-ExportFile.csv"; 
                    lcFileData = CmdFTMasterExportOut.Fn_CmdFTMasterExportOutGetDealerCsv();
                    lcZipStream = DeCompressor.CreateZipFileStream(lcFileData, lcFileName);
                    lcSaveFile(true);
                }
                else if (btn.SelectedItem == "Dealer DA")
                {
                    lcWord = "Dealer DA";
                    lcFileName = "DD_ExportFile.csv";
                    lcFileData = CmdFTMasterExportOut.Fn_GetDealerDiscountAgreeMentCsv();
                    lcZipStream = DeCompressor.CreateZipFileStream(lcFileData, lcFileName);
                    lcSaveFile(true);
                }
                else if (btn.SelectedItem == "Customers")
                {
                    lcWord = "Customers";
                    lcFileName = "CU_ExportFile.csv";
                    // Customers is built in two steps: the detail list is fetched first, and
                    // FTCustomerMasterHelper then turns it into CSV text. The other categories get
                    // their CSV straight from CmdFTMasterExportOut.
                    var CustomerDataList = CmdFTMasterExportOut.Fn_CmdFTMasterExportOutGetCustomerDetails();
                    FTCustomerMasterHelper lcCustMast = new FTCustomerMasterHelper();
                    lcFileData = lcCustMast.Fn_CmdFTMasterExportOutGetCustomerCsv(CustomerDataList);
                    lcZipStream = DeCompressor.CreateZipFileStream(lcFileData, lcFileName);
                   
                    lcSaveFile(true);
                    
                }
                else if (btn.SelectedItem == "Customer DC")
                {
                    lcWord = "Customer DC";
                    lcFileName = "CD_ExportFile.csv";

                    lcFileData  = CmdFTMasterExportOut.Fn_GetCustomerDiscountCsv();
                    lcZipStream = DeCompressor.CreateZipFileStream(lcFileData, lcFileName);
                   
                    lcSaveFile(true);


                }
                else if (btn.SelectedItem == "Customer ST")
                {
                    lcWord = "Customer ST";
                    lcFileName = "CS_ExportFile.csv";
                    lcFileData = CmdFTMasterExportOut.Fn_GetCustomerShipTo();
                    lcZipStream = DeCompressor.CreateZipFileStream(lcFileData, lcFileName);
                    lcSaveFile(true);
                }
                else if (btn.SelectedItem == "Customer KYB")
                {

                    lcWord = "Customer KYB";
                    lcFileName = "CK_ExportFile.csv";
                    lcFileData = CmdFTMasterExportOut.Fn_GetCustomerKnowYourBuyer();
                    lcZipStream = DeCompressor.CreateZipFileStream(lcFileData, lcFileName);
                    lcSaveFile(true);

                }
            }

            catch (Exception exception)
            {
                // Failures in fetching, zipping, showing the dialog or writing all end here. Only
                // the exception message is shown, and the method returns normally.
                MessageRender.ShowMessage(exception.Message);
            }
        }

        #endregion
    }
}
