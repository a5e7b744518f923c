/*
 * Dialog for listing, loading, adding, updating and deleting named layouts of the grid held by an
 * EvraNex, stored through the MIS reports service. Opening it with a layout object starts an
 * asynchronous fetch of the layout list for the report code. The reply sets the combo box source,
 * and the ItemsSource notification then picks the preselected entry, or switches to add mode when
 * the list is empty. Add, update and delete build a LayoutSC from the form and the grid, serialize
 * and compress it and upload it as a file; once the upload reports Uploaded, the service is asked
 * to save or delete using the uploaded file name. Loading fetches a stored stream and either
 * restores the grid layout from it or, for report code 100, replaces the grid rows, while the
 * second constructor skips the form and only applies the default layout.
 */
#region NameSpaces

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using AppControls;
using Model;
using System.Data;

#endregion

namespace FenraTo
{
    public partial class SaveLayout : IDisposable
    {
        #region Variables
        public MemoryStream teststream = new MemoryStream();
        /// <summary>
        /// Grid host whose layout is saved and restored: its Grid, ReportCode, LoadedLayout and
        /// ShowGroupPanel are read or set here. Dispose sets it to null, which makes later service
        /// replies do nothing.
        /// </summary>
        public EvraNex objTableView = null;

        /// <summary>
        /// Uploader of the most recent save or delete request; each request replaces it, and the
        /// upload handlers detach from whichever instance is current.
        /// </summary>
        private Uploader objUploader;
        const string TempDefaultLayoutFolderName = "gridDefaultLayout";
        #endregion
        #region Constructors
        public SaveLayout(EvraNex objlayout)
        {
            try
            {
                objTableView = objlayout;
                InitializeComponent();
                // Registration happens before getLayoutName starts the service call, so the list
                // set by its reply reaches ItemSourceChanged. The report code is copied into
                // ctxtReportCode first because getLayoutName sends that text.
                ControlFinder.RegisterForNotification("ItemsSource", cboLayoutName, typeof(DevExpress.Xpf.Editors.ComboBoxEdit), ItemSourceChanged);
                ctxtReportCode.Text = objlayout.ReportCode;
                getLayoutName();
                ctxtUserName.Text = CurrentUser.Userid;
                this.KeyDown += SaveLayout_KeyDown;
            }
            catch (Exception ex)
            {
                // Any failure while building the window is shown to the user rather than thrown to
                // the caller.
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        /// <summary>
        /// Escape disposes the window first, detaching handlers and releasing the grid host, then
        /// closes it.
        /// </summary>
        private void SaveLayout_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Escape)
            {
                this.Dispose();
                this.Close();
            }
        }
        #region Constructors
        /// <summary>
        /// Only loads the stored default layout into the grid and does not call
        /// InitializeComponent, so the named controls of the window are not created on this path.
        /// The empty name makes getLayoutStream mark the request "Default", which keeps the reply
        /// silent.
        /// </summary>
        public SaveLayout(EvraNex objlayout, string reportCode)
        {
            objTableView = objlayout;
            getLayoutStream(reportCode, "");
            this.KeyDown += SaveLayout_KeyDown;
        }

        #endregion

        /// <summary>
        /// Runs whenever the combo box ItemsSource changes, including each assignment made in
        /// loSvc1_GetLayoutGridCompleted, and returns early once objTableView is null, as after
        /// Dispose.
        /// </summary>
        protected void ItemSourceChanged(object o, DependencyPropertyChangedEventArgs e)
        {
            var comboEdit = o as ComboBoxEdit;
            if (comboEdit == null || objTableView == null) return;
            if (comboEdit.ItemsSource != null)
            {
                // The cast relies on the source being a List<LayoutSC>, which is what every
                // assignment in this class sets.
                List<LayoutSC> gridListSource = (List<LayoutSC>)comboEdit.ItemsSource;
                if (gridListSource.Count == 0)
                {
                    // An empty list means the report has no saved layout yet, so the form goes
                    // straight to add mode.
                    setControls("I");
                    MessageHelper.Show("Layout Details does not Exist.", "Layout Not Found");
                }
                else
                {
                    // When no layout is loaded or it is "Default", the first entry is preselected;
                    // otherwise the entry named LoadedLayout, or the first entry when that name is
                    // not in the list (getDefaultStream sets "DefaultLayout").
                    var upDet = objTableView.LoadedLayout == null || objTableView.LoadedLayout == "Default"
                        ? gridListSource[0]
                        : gridListSource.FirstOrDefault(c => c.LayoutName == objTableView.LoadedLayout) ?? gridListSource[0];
                    // Changing the index raises cboLayoutName_SelectedIndexChanged.
                    // setDefaultValue is also called directly so the default boxes match even when
                    // the index is already the chosen one.
                    comboEdit.SelectedIndex = gridListSource.IndexOf(upDet);
                    setDefaultValue(upDet);
                }
                // A fresh list means no add is in progress, so Cancel starts disabled in every
                // branch.
                btnCancel.IsEnabled = false;
            }
            else
            {
                // A null source, as set after a failed service call, also leaves the form in add
                // mode, but without a message.
                setControls("I");
                btnCancel.IsEnabled = false;

            }
        }

        #region Methods
        /// <summary>
        /// Turns the layout combo box and the Yes default box on or off together; the No box is not
        /// touched.
        /// </summary>
        private void isEnable(bool enable)
        {
            try
            {

                cboLayoutName.IsEnabled = enable;
                chkIsDefaultYes.IsEnabled = enable;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Resets the form after a save: the first layout entry is selected and the default is set
        /// to No. No is set after the index, so a selection change that checks Yes is overridden.
        /// </summary>
        private void clear()
        {
            try
            {
                cboLayoutName.SelectedIndex = 0;
                chkIsDefaultNo.IsChecked = true;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Builds the request object for the service from the form and the grid. lcUact is the
        /// action code sent as Status: "I" takes the name typed in txtReportName, while "U" and "D"
        /// take the combo box text.
        /// </summary>
        private LayoutSC getLayoutInfo(string lcUact)
        {
            LayoutSC objNew = new LayoutSC();

            objNew.Gridname = objTableView.Grid.Name;
            objNew.gcUserName = ctxtUserName.Text;
            objNew.Status = lcUact;
            // A null (indeterminate) check state counts as not default and gives "N".
            objNew.LCDefault = chkIsDefaultYes.IsChecked.GetValueOrDefault() && chkIsDefaultYes.IsChecked.HasValue ? "Y" : "N";
            if (lcUact != "I")
            {
                objNew.LayoutName = cboLayoutName.Text;
            }
            else
            {
                objNew.LayoutName = txtReportName.Text;
            }
            // An empty report code only shows a message: the object is still returned with
            // NReportCode left unset. A non-numeric code makes Convert.ToInt32 throw, and the
            // calling button handler shows that error.
            if (objTableView.ReportCode == "")
            {
                MessageHelper.Show("Report Code Not Found!!");
            }
            else
            {
                objNew.NReportCode = Convert.ToInt32(objTableView.ReportCode);
            }
            // For report code 100 the stored payload is the grid's current rows, compressed,
            // rather than its layout. loSvc1_GetLayoutStreamGridCompleted reverses this by putting
            // the rows back into ItemsSource.
            if (objTableView.ReportCode == "100")
            {
                List<GetClientQuery> gridlist = objTableView.Grid.ItemsSource as List<GetClientQuery>;
                objNew.LayoutStream = DeCompressor.ExecuteCompressInByte(gridlist);
            }
            else
            {
                // Otherwise the grid writes its layout into a memory stream, which is rewound and
                // copied into an array of its full length.
                MemoryStream memoryStream = new MemoryStream();
                objTableView.Grid.SaveLayoutToStream(memoryStream);
                memoryStream.Position = 0;
                int contentsize = Convert.ToInt32(memoryStream.Length);
                Byte[] bytearray = new Byte[contentsize];
                memoryStream.Read(bytearray, 0, contentsize);
                //as we are getting BOM in the stream.
                if (bytearray != null && bytearray.Length > 3 && bytearray[0] == 0xef && bytearray[1] == 0xbb && bytearray[2] == 0xbf)
                    bytearray = bytearray.Skip(3).ToArray();

                // The three UTF-8 byte order mark bytes EF BB BF are dropped only when the array
                // is longer than three bytes; for example, a 500-byte layout starting with them is
                // stored as 497 bytes.
                objNew.LayoutStream = bytearray;
                memoryStream.Flush();
                memoryStream.Close();
            }
            return objNew;
        }
        #endregion
        #region Service Calls

        #region Get
        /// <summary>
        /// Starts the asynchronous request for the saved layouts of the report code in
        /// ctxtReportCode, and loSvc1_GetLayoutGridCompleted handles the reply. When the combo box
        /// already has text, that name is sent with the "LayoutStream" output parameter; otherwise
        /// both are empty. Failures to start the call go to the error log and are not shown.
        /// </summary>
        private void getLayoutName()
        {
            try
            {
                string reportname = string.Empty;
                string softwareType = "WP";
                // A new client is created for each call, so the completed handler detaches itself
                // from the client that raised it.
                var loSvc1 = ServiceFactory.CreateMISReportsClient();
                loSvc1.GetLayoutGridCompleted += loSvc1_GetLayoutGridCompleted;
                string outputParam = "";

                if (cboLayoutName.Text != "")
                {
                    reportname = cboLayoutName.Text;
                    outputParam = "LayoutStream";
                }

                loSvc1.GetLayoutGridAsync(ctxtReportCode.Text, reportname, softwareType, outputParam);
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Save
        /// <summary>
        /// Sends an insert or update by upload rather than directly. The LayoutSC is tagged "WP",
        /// serialized, compressed and written as a file through Uploader. Only when that upload
        /// completes does objUploader_FileUploadCompleted ask the service to save it by file name.
        /// </summary>
        private void layoutsave(LayoutSC layoutParam)
        {
            try
            {
                layoutParam.cSoftwaretype = "WP";
                byte[] _serialize = ServerSerialization.Client.Serialize(layoutParam);
                byte[] _Compressedbyte = DeCompressor.GetCompressedByteArray(_serialize);
                Random rnd = new Random();
                // The file name is a random number from 1 to 999999 followed by the UTC time of
                // day without ':' or '.'; for example, 4821 and 13:05:22.1234567 give
                // "48211305221234567.txt".
                string lcFileName = string.Format("{0}{1}", rnd.Next(1, 1000000),
                                                       Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

                objUploader = new Uploader(lcFileName, _Compressedbyte);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the upload failure and detaches itself. Removing with a new delegate works because
        /// delegates for the same method and target compare equal.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
        }
        /// <summary>
        /// Only the "Uploaded" state goes on: the handler detaches and passes the uploaded file
        /// name to SaveLayoutGridAsync, whose reply text loSvc1_SaveLayoutGridCompleted shows. Any
        /// other state leaves the handler attached for a later event.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                var loSvc1 = ServiceFactory.CreateMISReportsClient();
                loSvc1.SaveLayoutGridCompleted += loSvc1_SaveLayoutGridCompleted;
                loSvc1.SaveLayoutGridAsync(e.ItemInfo.Name.ToString(), null);
            }
        }
        #endregion
        #region Delete
        /// <summary>
        /// Uses the same upload path as layoutsave, but its completion handler asks the service to
        /// delete the layout described in the uploaded file.
        /// </summary>
        private void deleteGridLayout(LayoutSC mParam)
        {
            try
            {

                mParam.cSoftwaretype = "WP";
                byte[] _serialize = ServerSerialization.Client.Serialize(mParam);
                byte[] _Compressedbyte = DeCompressor.GetCompressedByteArray(_serialize);
                Random rnd = new Random();
                string lcFileName = string.Format("{0}{1}", rnd.Next(1, 1000000),
                                                       Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

                objUploader = new Uploader(lcFileName, _Compressedbyte);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadDeleteCompleted);
                objUploader.StartUpload();
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Counterpart of objUploader_FileUploadCompleted for deletes: once the state is
        /// "Uploaded", it calls DeleteLayoutGridAsync with the file name.
        /// </summary>
        private void objUploader_FileUploadDeleteCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadDeleteCompleted);
                var loSvc1 = ServiceFactory.CreateMISReportsClient();
                loSvc1.DeleteLayoutGridCompleted += loSvc1_DeleteLayoutGridCompleted;
                loSvc1.DeleteLayoutGridAsync(e.ItemInfo.Name.ToString(), null);
            }
        }
        #endregion
        #endregion

        #region Events
        #region Button
        /// <summary>
        /// One button serves two steps, told apart by its caption. "Add" switches the form to add
        /// mode and enables Cancel; setControls also changes the caption to "Save". "Save" checks
        /// that a name was typed, sends an insert built from the form and the grid, and resets the
        /// form and the caption.
        /// </summary>
        private void btnAddLyut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (btnAddLyut.Content.ToString() == "Add")
                {
                    setControls("I");
                    btnAddLyut.Content = "Save";
                    ContentControl toolTip = new ContentControl();
                    toolTip.Content = "Click to save grid layout.";
                    btnAddLyut.SetToolTip(toolTip);
                    btnCancel.IsEnabled = true;
                }
                else
                {
                    // An empty name stops here and leaves the form in add mode, so the user can
                    // type one and press Save again.
                    if (txtReportName.Text == "")
                    {
                        MessageHelper.Show("Please Enter Layout Name", "Information Missing");
                        return;
                    }
                    LayoutSC objSave = getLayoutInfo("I");
                    layoutsave(objSave);
                    // The save runs asynchronously, so the form is reset before the service reply
                    // arrives.
                    clear();
                    ContentControl toolTip = new ContentControl();
                    toolTip.Content = "Click to add new grid layout.";
                    btnAddLyut.SetToolTip(toolTip);
                    btnAddLyut.Content = "Add";
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// After confirmation, sends an update ("U") for the layout named in the combo box and
        /// hides the window; the service result arrives later as a message.
        /// </summary>
        private void btnUpdtlyut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ErrorWindow.Result res = MessageHelper.Show("Would you like to Update this Layout ?", "Confirmation Window", MsgBoxBtnType.YesNo);
                if (res == ErrorWindow.Result.No)
                    return;
                LayoutSC objUpdt = getLayoutInfo("U");
                layoutsave(objUpdt);
                this.Hide();
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        private void btnDeletLyut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                ErrorWindow.Result res = MessageHelper.Show("Would you like to Delete this Layout ?", "Confirmation Window", MsgBoxBtnType.YesNo);
                if (res == ErrorWindow.Result.No)
                    return;
                LayoutSC objDel = getLayoutInfo("D");
                // If the deleted layout is the one currently loaded, LoadedLayout falls back to
                // "Default", so a later list preselects the first entry instead of looking for a
                // removed name.
                if (objDel.LayoutName == objTableView.LoadedLayout) objTableView.LoadedLayout = "Default";
                deleteGridLayout(objDel);
                this.Hide();
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Restores the layout chosen in the combo box. Empty combo text loads the default layout
        /// silently, because getLayoutStream then marks the request "Default".
        /// </summary>
        private void btnLoad_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                getLayoutStream(objTableView.ReportCode, cboLayoutName.Text);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Leaves add mode: the browse controls return, the caption and tooltip are reset and the
        /// typed name is cleared. The default boxes are reloaded from the selected entry, or stay
        /// as they are when nothing is selected.
        /// </summary>
        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {
            setControls("C");
            btnAddLyut.Content = "Add";
            txtReportName.Text = "";
            btnAddLyut.SetToolTip(new ToolTip { Content = "Click to add new grid layout." });
            LayoutSC objDefault = cboLayoutName.SelectedItem as LayoutSC;
            setDefaultValue(objDefault);
        }
        #endregion
        #region CheckBox
        /// <summary>
        /// The Checked and Unchecked handlers keep Yes and No as one choice: checking one clears
        /// the other, and unchecking one checks the other. For example, setDefaultValue with "N"
        /// unchecks Yes, whose Unchecked handler checks No, whose Checked handler leaves Yes
        /// cleared.
        /// </summary>
        private void chkIsDefaultYes_Checked(object sender, RoutedEventArgs e)
        {
            if (chkIsDefaultYes.IsChecked.GetValueOrDefault() && chkIsDefaultYes.IsChecked.HasValue)
            {
                chkIsDefaultNo.IsChecked = false;
            }
        }
        private void chkIsDefaultNo_Checked(object sender, RoutedEventArgs e)
        {
            if (chkIsDefaultNo.IsChecked.GetValueOrDefault() && chkIsDefaultNo.IsChecked.HasValue)
            {
                chkIsDefaultYes.IsChecked = false;
            }
        }
        #endregion
        /// <summary>
        /// Shows the stored default flag of the newly selected layout; index -1, meaning no
        /// selection, is ignored.
        /// </summary>
        private void cboLayoutName_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboLayoutName.SelectedIndex != -1)
                {
                    LayoutSC layoutList = (cboLayoutName.SelectedItem as LayoutSC);
                    if (layoutList != null)
                    {
                        setDefaultValue(layoutList);
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Requests a stored layout stream, and loSvc1_GetLayoutStreamGridCompleted handles the
        /// reply. That reply announces success unless its UserState is "Default". lcReportName is
        /// "Default" only when reportName is empty, so only default loads stay silent.
        /// </summary>
        public void getLayoutStream(string reportCode, string reportName)
        {
            try
            {
                string lcReportName = "";
                if (reportName == "")
                {
                    lcReportName = "Default";
                }

                string softwareType = "WP";
                var loSvc1 = ServiceFactory.CreateMISReportsClient();
                loSvc1.GetLayoutStreamGridCompleted += loSvc1_GetLayoutStreamGridCompleted;
                loSvc1.GetLayoutStreamGridAsync(reportCode, reportName, softwareType, lcReportName);
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region Complete Event
        /// <summary>
        /// Detaches itself from the client that raised it, then fills the combo box. It sets null
        /// after a service error, the decompressed list on success, and an empty list when
        /// decompression fails. Each assignment reaches ItemSourceChanged, which picks the
        /// selection or add mode.
        /// </summary>
        private void loSvc1_GetLayoutGridCompleted(object sender, FenraTo.MISReportProxy.GetLayoutGridCompletedEventArgs e)
        {
            var loSvc = (FenraTo.MISReportProxy.MISReportsServiceClient)sender;
            if (loSvc != null) loSvc.GetLayoutGridCompleted -= loSvc1_GetLayoutGridCompleted;
            loSvc = null;
            List<LayoutSC> gridList_lis = new List<LayoutSC>();
            // ErrorHandle is treated as false when the call failed, which leaves the combo box
            // without a source.
            if (!DeCompressor.ErrorHandle(e.Error))
            {
                cboLayoutName.ItemsSource = null;
                return;
            }

            if (DeCompressor.Execute(e.Result, out gridList_lis)) cboLayoutName.ItemsSource = gridList_lis;
            else cboLayoutName.ItemsSource = new List<LayoutSC>();
        }
        /// <summary>
        /// Shows the text the service returned for the save or update, but only when the call
        /// succeeded.
        /// </summary>
        private void loSvc1_SaveLayoutGridCompleted(object sender, FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            var loSvc = (FenraTo.MISReportProxy.MISReportsServiceClient)sender;
            if (loSvc != null) loSvc.SaveLayoutGridCompleted -= loSvc1_SaveLayoutGridCompleted;
            loSvc = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }
        /// <summary>
        /// Confirms a delete with a fixed message, but only when the call succeeded.
        /// </summary>
        private void loSvc1_DeleteLayoutGridCompleted(object sender, FenraTo.MISReportProxy.DeleteLayoutGridCompletedEventArgs e)
        {
            var loSvc = (FenraTo.MISReportProxy.MISReportsServiceClient)sender;
            if (loSvc != null) loSvc.DeleteLayoutGridCompleted -= loSvc1_DeleteLayoutGridCompleted;
            loSvc = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Layout deleted successfully", "Layout Deleted");
            }
        }
        /// <summary>
        /// Applies a fetched stream to the grid. Nothing happens on a service error, on a null
        /// result, or when objTableView is null, as after Dispose.
        /// </summary>
        private void loSvc1_GetLayoutStreamGridCompleted(object sender, FenraTo.MISReportProxy.GetLayoutStreamGridCompletedEventArgs e)
        {
            try
            {
                var loSvc = (FenraTo.MISReportProxy.MISReportsServiceClient)sender;
                if (loSvc != null) loSvc.GetLayoutStreamGridCompleted -= loSvc1_GetLayoutStreamGridCompleted;
                loSvc = null;
                byte[] response = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    response = e.Result;
                    if (response != null)
                    {
                        if (objTableView != null)
                        {
                            // Report code 100 holds grid rows rather than a layout: the bytes are
                            // decompressed and deserialized into the grid's ItemsSource, and any
                            // failure there is ignored.
                            if (objTableView.ReportCode == "100")
                            {
                                try
                                {
                                    byte[] removetab = BLL.Compressor.getUncompressByteArray(response);
                                    objTableView.Grid.ItemsSource = Serialization.Server.Deserialize(removetab) as List<GetClientQuery>;
                                }
                                catch { }
                            }
                            else
                            {
                                // Every other code restores the grid layout from the bytes and
                                // then hides the group panel.
                                using (var memStream = new System.IO.MemoryStream(response))
                                {
                                    objTableView.Grid.RestoreLayoutFromStream(memStream);
                                    objTableView.ShowGroupPanel = false;
                                }
                            }
                            // Named loads announce success; loads marked "Default" stay silent.
                            if (e.UserState.ToString() != "Default") MessageHelper.Show("Layout restored Successfully", "Layout Restored");
                        }
                    }
                }
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Helpers
        /// <summary>
        /// "I" is add mode: the name text box replaces the combo box, Update and Delete are
        /// disabled, Load is hidden, Cancel is shown and the default is set to No. Any other
        /// status, "C" here, restores the browse layout with Load, Update and Delete available.
        /// </summary>
        private void setControls(string status)
        {
            try
            {

                lNameCboItem.Visibility = status == "I" ? Visibility.Collapsed : Visibility.Visible;
                lNametxtItem.Visibility = status == "I" ? Visibility.Visible : Visibility.Collapsed;
                if (status == "I")
                {

                    btnUpdtlyut.IsEnabled = false;
                    btnDeletLyut.IsEnabled = false;
                    btnCancel.Visibility = Visibility.Visible;
                    btnLoad.Visibility = Visibility.Collapsed;
                    btnAddLyut.Content = "Save";
                    chkIsDefaultNo.IsChecked = true;
                    chkIsDefaultYes.IsChecked = false;
                }
                else
                {
                    btnUpdtlyut.IsEnabled = true;
                    btnDeletLyut.IsEnabled = true;
                    btnCancel.Visibility = Visibility.Collapsed;
                    btnLoad.Visibility = Visibility.Visible;
                    btnAddLyut.Content = "Add";
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Copies the IsDefault flag of a layout into the two boxes ("Y" checks Yes, "N" checks
        /// No); a null layout leaves them unchanged.
        /// </summary>
        private void setDefaultValue(LayoutSC obj)
        {
            try
            {
                if (obj != null)
                {
                    chkIsDefaultYes.IsChecked = obj.IsDefault == "Y" ? true : false;
                    chkIsDefaultNo.IsChecked = obj.IsDefault == "N" ? true : false;
                }

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion

        /// <summary>
        /// Clearing Yes selects No, so the default choice does not end up empty when the user
        /// clears the checked box.
        /// </summary>
        private void chkIsDefaultYes_Unchecked(object sender, RoutedEventArgs e)
        {
            chkIsDefaultNo.IsChecked = true;
        }

        /// <summary>
        /// Mirror of the handler above: clearing No selects Yes.
        /// </summary>
        private void chkIsDefaultNo_Unchecked(object sender, RoutedEventArgs e)
        {
            chkIsDefaultYes.IsChecked = true;
        }

        /// <summary>
        /// Detaches event handlers, disposes the current uploader and sets fields and named
        /// controls to null, so the window no longer holds the grid host or its controls. Service
        /// replies that arrive later find objTableView null, and the stream reply and
        /// ItemSourceChanged check for that.
        /// </summary>
        public void Dispose()
        {
            if (chkIsDefaultYes != null)
                chkIsDefaultYes.Unchecked -= chkIsDefaultYes_Unchecked;
            if (chkIsDefaultNo != null)
                chkIsDefaultNo.Unchecked -= chkIsDefaultNo_Unchecked;
            teststream = null;
            objTableView = null;
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }
            ctxtUserName = ctxtReportCode = txtReportName = null;
            ctxtOpt = null;
            chkIsDefaultYes = chkIsDefaultNo = null;
            // ItemsSource is cleared before the combo box reference is dropped, which releases the
            // layout list.
            if (cboLayoutName != null)
            {
                cboLayoutName.ItemsSource = null;
                cboLayoutName = null;
            }
            prgrBarSvGrdLyt = null;
            this.KeyDown -= SaveLayout_KeyDown;
            if (btnAddLyut != null)
                btnAddLyut.Click -= btnAddLyut_Click;
            if (btnUpdtlyut != null)
                btnUpdtlyut.Click -= btnUpdtlyut_Click;
            if (btnDeletLyut != null)
                btnDeletLyut.Click -= btnDeletLyut_Click;
            if (btnLoad != null)
                btnLoad.Click -= btnLoad_Click;
            if (btnCancel != null)
                btnCancel.Click -= btnCancel_Click;

            btnAddLyut = btnUpdtlyut = btnDeletLyut = btnLoad = btnCancel = null;
            lNametxtItem = lNameCboItem = null;
            // The children of the main layout group are removed before its reference is dropped.
            if (lytGroupMain != null)
                lytGroupMain.Children.Clear();
            lytGroupMain = null;
        }
    }
}
