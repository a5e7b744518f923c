/*
 * Shows SMSSEND rows in a DevExpress grid and sends the checked ones for SMS delivery through a
 * two-stage remote call. When the confirm toggle is checked, the selected rows are serialized in
 * chunks, wrapped into one byte payload and handed to an Uploader. When that upload finishes, the
 * addon service's SendSMSAsync is called with nReportCode and the shared file name. Its completion
 * either locks the grid onto the returned list or re-enables the toggle. The caller must set
 * nReportCode above zero beforehand, and unloading the window runs Dispose, which tears down the
 * service client, the uploader and the controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Utils;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using BLL;
using TalteTra;
using Model;
using AppControls;
using FenraTo.AddonProxy;
using Xceed.Wpf.Toolkit;


namespace FenraTo
{
    public partial class LDSendSMS : BaseDXWindow, IDisposable
    {
        /// <summary>
        /// Created anew on each confirm, and kept so that Dispose can detach its two events and
        /// dispose it.
        /// </summary>
        Uploader objUploader;

        /// <summary>
        /// Exposes the grid, its columns, its view and its data source so that the code opening
        /// this window can load and shape the rows.
        /// </summary>
        public GridControl GridControl
        {
            get { return grdSMSDetails; }
        }

        public GridColumnCollection Columns
        {
            get { return grdSMSDetails.Columns; }
        }

        public TableView TableView
        {
            get { return vwSMSDetails; }
        }

        public object ItemsSource
        {
            get { return grdSMSDetails.ItemsSource; }
            set { grdSMSDetails.ItemsSource = value; }
        }

        /// <summary>
        /// The service client whose SendSMSCompleted event finishes the send; Dispose aborts it and
        /// sets it to null.
        /// </summary>
        private AddonServiceClient _loWebServer = ServiceFactory.CreateAddonServiceClient();
        /// <summary>
        /// Must be set above zero before confirming; zero or less clears the grid and shows a
        /// message instead of sending.
        /// </summary>
        public int nReportCode = 0;
        /// <summary>
        /// Set when the upload starts and read again in the upload-completed handler, so both
        /// stages use the same name.
        /// </summary>
        string lcXmlFileName = string.Empty;

        public LDSendSMS()
        {
            InitializeComponent();
            this.Unloaded += LDSendSMS_Unloaded;
        }

        private void btnSrchCnfm_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // For this licence value, a CurrentUser with OleClass set is stopped with a
                // message before any data is read.
                if (((App)App.Current).lcLicVal == "GSS-000001" && CurrentUser.OleClass)
                {
                    MessageHelper.Show("Not enable for Branch");
                    return;
                }

                // For this licence value, report code 555 returns silently, leaving the toggle
                // checked and nothing sent.
                if (((App)App.Current).lcLicVal == "ASK-000001" && nReportCode == 555)
                    return;

                // A null or non-List ItemsSource makes the cast or the Where throw; the catch
                // below only logs the exception.
                var loData = ((List<SMSSEND>)grdSMSDetails.ItemsSource).Where(x => x.NSelect).ToList();
                var lChkDelete = grdSMSDetails.Columns.GetColumnByFieldName("NSelect");

                if (nReportCode > 0)
                {
                    if (lChkDelete != null)
                    {
                        if (grdSMSDetails.ItemsSource != (object)"")
                        {
                            var lbITLExists = false;
                            var lcItemsCountToSend = 100;

                            if (lbITLExists)
                                loData = loData.Take(lcItemsCountToSend).ToList();

                            // Stays busy until either objUploader_UploadError or
                            // _loWebServer_SendSMSCompleted clears it.
                            bsyIndctr.IsBusy = true;

                            #region

                            lcXmlFileName = "SMSProcess.zip";
                            // Each chunk is serialized and passed through DeCompressor.GunZipByte
                            // on its own, then the list of chunk bytes is serialized and passed
                            // through it again, giving one byte array for the upload.
                            var loResultList = Compressor.SplitIntoChunks(loData, 5000);
                            var loBytes = new List<byte[]>();

                            foreach (var loItem in loResultList)
                            {
                                var datas = Serialization.Server.Serialize(loItem);
                                var loByte = DeCompressor.GunZipByte(datas);
                                loBytes.Add(loByte);
                            }
                            var loSerilizedData = Serialization.Server.Serialize(loBytes);
                            var lobyt = DeCompressor.GunZipByte(loSerilizedData);
                            #endregion

                            // Both handlers are attached before StartUpload, so a quick completion
                            // or error is not missed.
                            objUploader = new Uploader(lcXmlFileName, lobyt);
                            objUploader.UploadError += objUploader_UploadError;
                            objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                            objUploader.StartUpload();
                        }
                    }
                }
                else
                {
                    // Clearing the grid and unchecking the toggle leaves the window ready for a
                    // retry once a report code is assigned.
                    grdSMSDetails.ItemsSource = null;
                    MessageHelper.Show("Report Code is not Defined");
                    btnSrchCnfm.IsChecked = false;
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnSrchCncl_Checked(object sender, RoutedEventArgs e)
        {
            grdSMSDetails.ItemsSource = null;
            Hide();
        }

        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            // Applies only to rows visible under the grid's current filter; hidden rows keep their
            // NSelect value. For example, with 10 rows and a filter showing 3, only those 3 are
            // unchecked.
            var loSelectAll = grdSMSDetails.ItemsSource as List<Model.SMSSEND>;

            if (loSelectAll != null)
            {
                var loFilteredRecords = new List<SMSSEND>();

                // FILTERED RECORDS
                for (int x = 0; x < grdSMSDetails.VisibleRowCount; x++)
                {
                    var lrvitem = grdSMSDetails.GetRow(x) as Model.SMSSEND;
                    loFilteredRecords.Add(lrvitem);
                }

                // Contains compares SMSSEND references, which match because GetRow returns the
                // same objects held in the bound list.
                loSelectAll.Select(x => x).ToList().ForEach(y =>
                  y.NSelect = loFilteredRecords.Contains(y) ? false : y.NSelect);

                // Rebinding through null makes the grid redraw the changed NSelect values.
                grdSMSDetails.ItemsSource = null;
                grdSMSDetails.ItemsSource = loSelectAll;
            }
        }

        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            // Mirror of chkSelectAll_Unchecked, setting NSelect to true on the filtered rows only.
            var loSelectAll = grdSMSDetails.ItemsSource as List<Model.SMSSEND>;

            if (loSelectAll != null)
            {
                var loFilteredRecords = new List<SMSSEND>();

                // FILTERED RECORDS
                for (int x = 0; x < grdSMSDetails.VisibleRowCount; x++)
                {
                    var lrvitem = grdSMSDetails.GetRow(x) as Model.SMSSEND;
                    loFilteredRecords.Add(lrvitem);
                }

                loSelectAll.Select(x => x).ToList().ForEach(y =>
                  y.NSelect = loFilteredRecords.Contains(y) ? true : y.NSelect);

                grdSMSDetails.ItemsSource = null;
                grdSMSDetails.ItemsSource = loSelectAll;
            }
        }

        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // The confirm toggle stays checked after an upload error.
            MessageHelper.Show(e.Message);
            bsyIndctr.IsBusy = false;
        }

        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // Only the "Uploaded" state moves on to the service call; any other state leaves
                // the busy indicator as it is.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    _loWebServer.SendSMSCompleted += _loWebServer_SendSMSCompleted;
                    // Passes the same nReportCode and file name used for the upload, so the
                    // service can pick up the uploaded data.
                    _loWebServer.SendSMSAsync(nReportCode, lcXmlFileName.Replace(".txt", ".xml"), null);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void _loWebServer_SendSMSCompleted(object sender, SendSMSCompletedEventArgs we)
        {
            try
            {
                bsyIndctr.IsBusy = false;

                // Locks the grid only when ErrorHandle returns true and Errorlist is longer than
                // two characters and begins with "99". For example, "99 Sent" qualifies, while
                // "99" alone, being two characters, takes the else branch.
                if (DeCompressor.ErrorHandle(we.Error, "", null, "") && we.Errorlist.Length  > 2 && we.Errorlist.Substring(0, 2)== "99")
                {
                    // Replaces the selection list with the service's UpdateList and turns off
                    // editing, so results cannot be reselected and sent again.
                    grdSMSDetails.ItemsSource = we.UpdateList;
                    grdSMSDetails.View.AllowEditing = false;
                    grdSMSDetails.Columns["NSelect"].AllowEditing = DefaultBoolean.False;

                    btnSrchCnfm.IsChecked = false;
                    btnSrchCnfm.IsEnabled = false;
                    MessageHelper.Show(we.Errorlist);
                }
                else
                {
                    // Any other outcome unchecks the toggle but keeps it enabled, so the user can
                    // confirm again.
                    btnSrchCnfm.IsChecked = false;
                    btnSrchCnfm.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void LDSendSMS_Unloaded(object sender, RoutedEventArgs e)
        {
            // Detaches itself before calling Dispose, so this handler runs once per window.
            this.Unloaded -= LDSendSMS_Unloaded;
            Dispose();
        }


        public void Dispose()
        {
            if (_loWebServer != null)
            {
                // Aborting rather than closing ends any pending SendSMSAsync without waiting; the
                // completed handler is then removed so no late callback reaches the cleared
                // controls.
                _loWebServer.Abort();
                _loWebServer.SendSMSCompleted -= _loWebServer_SendSMSCompleted;
                _loWebServer = null;
            }

            this.Unloaded -= LDSendSMS_Unloaded;
            btnSrchCnfm.Checked -= btnSrchCnfm_Checked;
            btnSrchCncl.Checked -= btnSrchCncl_Checked;

            if (objUploader != null)
            {
                // The uploader's events are detached before it is disposed, so no error or
                // completion callback can touch this window afterwards.
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader.Dispose();
            }

            #region OBJECTS
            objUploader = null;
            lcXmlFileName = null;

            ItemsSource = null;
            // Columns are cleared through the grid before the column fields below are set to null.
            if (Columns != null) Columns.Clear();

            colSelect.HeaderTemplate = null;
            colSelect.Header = null;
            colClientCode.Header = null;
            colClientName.Header = null;
            colMobile.Header = null;
            colMessage.Header = null;
            colStatus.Header = null;

            //Bindings
            colSelect.FieldName = null;
            colClientCode.FieldName = null;
            colClientName.FieldName = null;
            colMobile.FieldName = null;
            colMessage.FieldName = null;
            colStatus.FieldName = null;

            colSelect = null;
            colClientCode = null;
            colClientName = null;
            colMobile = null;
            colMessage = null;
            colStatus = null;

            if (grdSMSDetails != null)
            {
                grdSMSDetails.DataContext = null;
                grdSMSDetails.TotalSummary.Clear();
                grdSMSDetails.GroupSummary.Clear();
                grdSMSDetails.ItemsSource = null;
                grdSMSDetails.Columns.Clear();
            }

            vwSMSDetails = null;
            grdSMSDetails = null;

            bsyIndctr.Style = null;
            bsyIndctr.Content = null;
            bsyIndctr = null;

            lytGrpRadio.Children.Clear();
            lytGrpRadio = null;

            lytGrpGrid.Children.Clear();
            lytGrpGrid = null;

            btnSrchCnfm = null;
            btnSrchCncl = null;

            layoutControl1.DataContext = null;
            layoutControl1.Children.Clear();
            layoutControl1 = null;

            // Dropping these resource entries and the window Content releases the templates and
            // visual tree once the named controls above are set to null.
            Resources["RadioButtonControlTemplate"] = null;
            Resources["gridHeaderTemplate"] = null;
            Content = null;
            #endregion
        }
    }
}
