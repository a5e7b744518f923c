/*
 * Implements a screen that exports brokerage data for a date range and a product segment. The
 * constructor seeds the two date pickers with today and the product combo with four fixed entries.
 * FillData reads those filters, creates a service client, subscribes to its completion event and
 * then starts the asynchronous request. The completion handler fills the grid and, when the reply
 * names an output file, offers to save the unzipped text. The filters and the Save button stay
 * disabled from the request until the reply, and Dispose clears the fields the handler checks.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Net.NetworkInformation;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using DevExpress.Xpf.Grid;
using Model;
using Model;
using FenraTo.MasterProxy;
using System.ServiceModel;
using System.IO;

namespace FenraTo.Export
{
    /// <summary>
    /// Interaction logic for FTBrokExport.xaml
    /// </summary>
    public partial class FTBrokExport : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Backing list for the product combo; each Str1 is parsed as the segment number sent to
        /// the service.
        /// </summary>
        List<tblld> listProduct = new List<tblld>();

        MasterServiceClient mClient = null;

        public FTBrokExport()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = navCrud;
            ShortCutBind();
            ButtonFuncCall();
            // Formatting today as dd/MM/yyyy and parsing it back with the same pattern yields
            // today's date at midnight.
            dtpStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtpEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            listProduct.Add(new tblld { Str1 = "1", Str2 = "Delivery" });
            listProduct.Add(new tblld { Str1 = "2", Str2 = "Margin" });
            listProduct.Add(new tblld { Str1 = "8", Str2 = "MTF" });
            listProduct.Add(new tblld { Str1 = "64", Str2 = "PTST" });
            cboProduct.ItemsSource = listProduct;
            // Selecting index 0 ensures FillData finds a selected item before the user changes
            // anything.
            cboProduct.SelectedIndex = 0;
        }

        #region FillData

        /// <summary>
        /// FillData to Fill Data Table using Stored Procedure.
        /// </summary>
        public void FillData()
        {
            try
            {
                IsLoading = true;
                // The pickers' display text goes through Helper.year4Dig and must then match
                // dd/MM/yyyy exactly. Any other text throws a FormatException, which the catch
                // below logs before re-enabling the filters.
                DateTime startDt = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                DateTime endDt = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // Parses the selected entry's Str1, so "64" becomes segment 64. Without a
                // selection the cast yields null and the exception goes to the catch.
                int segment = Convert.ToInt32((cboProduct.SelectedItem as tblld).Str1);

                // A new client is created on every call, and its completion event is subscribed
                // below.
                mClient = ServiceFactory.CreateMasterClient();

                // The handler is attached before the async call at the end, so the reply cannot
                // arrive unobserved.
                mClient.GetFTBrokerageExportCompleted += (src, e) =>
                    {
                        // Runs when the service replies, success or error; the Save button and the
                        // filter controls are re-enabled on every path. A reply after Dispose
                        // is ignored.
                        if (navCrud == null)
                            return;
                        IsLoading = false;
                        navCrud.EnableButton(AppControls.ButtonType.SaveType, true);
                        List<ListContainer> collOutputContainer = null;

                        // Because of the short-circuit, Execute only unpacks the result when
                        // ErrorHandle accepts e.Error; otherwise the error is shown.
                        if (DeCompressor.ErrorHandle(e.Error)
                            && DeCompressor.Execute(e.Result, out collOutputContainer))
                        {
                            //Bind Data Grid
                            List<getFTBrokExport> listTable = DeCompressor.Execute<List<getFTBrokExport>>(collOutputContainer[0].ListItem);
                            // An empty result shows a message and leaves the grid's previous
                            // ItemsSource in place.
                            if (listTable.Count > 0)
                                grdFTBrok.ItemsSource = listTable;
                            else
                                AppControls.MessageHelper.Show("No Data found for criteria selected by you.");

                            //Create Text file
                            if (!string.IsNullOrWhiteSpace(e.lcBrokerageOutputFilename.ToString()))
                            {

                                // The returned file detail is unzipped into memory and read back
                                // as text through the StreamReader.
                                MemoryStream memoryStream = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, ".xml", "", false));
                                StreamReader sr = new StreamReader(memoryStream);

                                string filename = e.lcBrokerageOutputFilename.ToString();

                                var saveFile = new SaveFileDialog();
                                saveFile.DefaultExt = "*.txt";
                                saveFile.Filter = "All files (*.txt)|*.txt";
                                // Backslashes are stripped from the zip name so it can serve as a
                                // default file name.
                                saveFile.DefaultFileName = e.vFileDetail.ZipName.Replace("\\","");
                                // Only a confirmed dialog writes the file; cancelling skips the
                                // write and the follow-up prompt.
                                if (saveFile.ShowDialog() == true)
                                {
                                    var fileStreamWriter = new StreamWriter(saveFile.OpenFile());
                                    fileStreamWriter.Write(sr.ReadToEnd());
                                    fileStreamWriter.Close();

                                    AppControls.ErrorWindow.Result res = AppControls.MessageHelper.Show("File Downloaded Successfully ", "Export Completed", AppControls.MsgBoxBtnType.YesNoChoice);
                                    // When the prompt returns RetBtn4, the saved file is opened
                                    // through DeCompressor.UnZipFileOpen.
                                    if (res == AppControls.ErrorWindow.Result.RetBtn4)
                                        DeCompressor.UnZipFileOpen(saveFile.FileName);
                                }
                            }
                        }
                        else
                        {
                            AppControls.MessageHelper.Show(e.Error);
                        }

                        navCrud.EnableButton(AppControls.ButtonType.SaveType, true);
                        EnableDisableControls(true);
                    };
                // Locks the filters and Save while the request is pending; the completion handler
                // unlocks them.
                EnableDisableControls(false);
                navCrud.EnableButton(AppControls.ButtonType.SaveType, false);
                mClient.GetFTBrokerageExportAsync(startDt, endDt, segment);
            }
            catch (Exception e)
            {
                // This catch covers only the synchronous setup. Exceptions inside the completion
                // handler run later and are not caught here.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControls(true);
            }

        }

        #endregion


        #region ShortCutFunctions
        private void ButtonFuncCall()
        {
            // Routes the navigation control's Refresh and Info actions here; each callback returns
            // true.
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #region ShortCutBind

        private void ShortCutBind()
        {
            List<AppControls.tbllds> sht = new List<AppControls.tbllds>();

            // Supplies the single row shown in the shortcut-key info grid.
            sht.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Ctrl + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(sht, true);
        }

        #endregion ShortCutBind

        private void RefreshClick()
        {
            try
            {
                // Equal start and end dates pass this check; only an end date earlier than the
                // start date is rejected.
                if (dtpEndDate.DateTime < dtpStartDate.DateTime)
                {
                    AppControls.MessageHelper.Show("Start date should be less than End date", "FT Brokrage Export");
                }
                else
                {
                    // Disables Save before FillData starts the request.
                    navCrud.EnableButton(AppControls.ButtonType.SaveType, false);
                    FillData();
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        public void EnableDisableControls(bool cStatus)
        {
            // The three filter controls are always enabled or disabled together.
            dtpStartDate.IsEnabled = dtpEndDate.IsEnabled = cboProduct.IsEnabled = cStatus;
        }

        public string GetTitle()
        {
            return "FT Brokerage Export";
        }


        public Control DefaultFocusableControl
        {
            get { return dtpStartDate; }
        }

        /// <summary>
        /// Releases references held by the screen. Setting navCrud to null makes a late service
        /// reply return early.
        /// </summary>
        public void Dispose()
        {
            if (listProduct != null)
            {
                listProduct.Clear();
                listProduct = null;
            }
            mClient = null;
            cboProduct.ItemsSource = null;
            cboProduct = null;
            dtpEndDate = dtpStartDate = null;

            grdFTBrok.Columns.Clear();
            grdFTBrok.ItemsSource = null;
            grdFTBrok = null;
            tblVwFTBrok = null;
            lyoutGrid = null;

            lytItmEndDate = lytItmStrtDate = lytItmPrdct = null;
            navCrud = null;

            LayoutRoot.DataContext = null;
            LayoutRoot = null;

            this.DataContext = null;
            this.Content = null;
        }
    }
}
