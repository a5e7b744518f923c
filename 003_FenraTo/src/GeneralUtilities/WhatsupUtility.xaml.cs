/*
 * Lists client messages with their status, lets the user pick pending rows, add a reply text and
 * image to them, and upload the picked rows back. The constructor wires the toolbar callbacks,
 * binds an empty record and asks the add-on service for the save right, which turns Save on or off
 * when the reply comes. Refresh and save both call GetRMClientDetailsAsync and share one
 * completion handler; tcUserstate, set just before each call, decides whether that handler
 * rebuilds the grid and counts or only reports an error. Saving compresses the picked rows,
 * uploads them under a generated file name, and passes that name to the service only after the
 * upload succeeds.
 */
namespace FenraTo.GeneralUtilities
{
    using AppControls;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;
    using FenraTo.AddonProxy;
    using FenraTo.MISReportProxy;
    using FenraTo.LDErrorWriter;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.ServiceModel;
    using System.Windows;
    using DevExpress.Xpf.Controls;

    /// <summary>
    /// Interaction logic for WhatsupUtility.xaml
    /// </summary>
    public partial class WhatsupUtility : BaseControl, IBaseControl
    {
        /// <summary>
        /// The bound record is the DataContext itself, so assigning a grid row here rebinds the
        /// detail controls to that same row object; reading gives null when DataContext holds
        /// anything other than an RMClientResponse.
        /// </summary>
        private RMClientResponse param
        {
            get { return DataContext as RMClientResponse; }
            set { DataContext = value; }
        }

        /// <summary>
        /// tcStatus is passed to every GetRMClientDetailsAsync call; ",SendSms" is added per save
        /// and is not kept in it.
        /// </summary>
        private string tcStatus = string.Empty, fileName = string.Empty, tcUserstate = string.Empty;
        /// <summary>
        /// Rows from the last successful refresh; this list is the grid source and what select-all
        /// walks.
        /// </summary>
        private List<RMClientResponse> lstRMClient = null;
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Re-read from the grid's ItemsSource at each save, so it follows whatever list the grid
        /// shows.
        /// </summary>
        private List<RMClientResponse> lstSelected = new List<RMClientResponse>();
        private Uploader oUploader;
        /// <summary>
        /// A new client is created for each request and kept here so the completion handler can
        /// unhook itself and Dispose can abort it.
        /// </summary>
        private MISReportsServiceClient mProxy = null;
        private AddonServiceClient _AddonProxy = null;
        private FenraTo.App app = (FenraTo.App)Application.Current;

        public WhatsupUtility()
        {
            InitializeComponent();
            crudCall();
            param = new RMClientResponse();
            // The role check runs asynchronously, so the Save button state only changes once its
            // reply arrives.
            CheckRole();
        }

        #region Check Role
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                var address = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = address;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The "RMCLIENTRESPONSE" key is the same one carried by the Save shortcut row in
            // ShortCutBind.
            _AddonProxy.GetRolesDetailsAsync("RMCLIENTRESPONSE", "", "", null);

        }
        #endregion

        #region "Actions"
        private void crudCall()
        {
            _CurrActionControl = this.crud;
            // These callbacks return true straight away; the real work finishes later in the
            // service and upload handlers.
            this.crud.RefreshFunc = new Func<bool>(refreshclick);
            this.crud.SaveFunc = new Func<bool>(saveClick);
            this.crud.InfoFunc = new Func<bool>(InfoClick);
            ShortCutBind();
        }

        private bool InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "RMCLIENTRESPONSE" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

        }

        private bool saveClick()
        {
            tcUserstate = "Save";

            Random random = new Random();
            // Random number from 1 to 999999, then the UTC time of day with ':' and '.' removed,
            // then a GUID; e.g. 4821 at 10:15:30.1234567 gives "4821" + "1015301234567" + the GUID
            // + ".txt". The name is kept in fileName for the call made after the upload.
            fileName = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + Guid.NewGuid() + ".txt";

            List<RMClientResponse> lstSelect = new List<RMClientResponse>();
            lstSelected = grdInfo.ItemsSource as List<RMClientResponse>;
            // Only rows with NSelect true are sent; if the grid source is not a
            // List<RMClientResponse>, lstSelected is null and the user sees the selection message.
            lstSelect = lstSelected != null ? lstSelected.Where(p => p.NSelect == true).ToList() : null;
            if (lstSelect != null && lstSelect.Count > 0)
            {
                // The service is not called here; it is called from oUploader_FileUploadCompleted
                // once the bytes are uploaded.
                byte[] bytes = DeCompressor.ExecuteCompressInByte(lstSelect);
                oUploader = new Uploader(fileName, bytes);
                oUploader.UploadError += new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
                oUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                oUploader.StartUpload();
            }
            else
                MessageHelper.Show("Select at least one Record to save");
            return true;
        }

        private void oUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Any state other than Uploaded leaves the save unfinished with no message.
            if (e.ItemInfo.State == UploadDataState.Uploaded)
            {
                string lcStatus = tcStatus;
                // With tcStatus empty, as it starts, a ticked box sends ",SendSms" as the status.
                if (chkSMS.IsChecked == true)
                    lcStatus = tcStatus + ",SendSms";

                // Unhooked once the upload succeeds, so a later completion from the same uploader
                // does not send the file again.
                oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                mProxy = ServiceFactory.CreateMISReportsClient();
                mProxy.GetRMClientDetailsCompleted += new EventHandler<GetRMClientDetailsCompletedEventArgs>(mProxy_GetRMClientDetailsCompleted);
                mProxy.GetRMClientDetailsAsync(lcStatus, fileName, null);
            }
        }

        private void oUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            oUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
            MessageHelper.Show(e.Message, "Error");
        }

        private bool refreshclick()
        {
            // Cleared again in mProxy_GetRMClientDetailsCompleted.
            IsLoading = true;
            tcUserstate = "Refresh";
            mProxy = ServiceFactory.CreateMISReportsClient();
            mProxy.GetRMClientDetailsCompleted += new EventHandler<GetRMClientDetailsCompletedEventArgs>(mProxy_GetRMClientDetailsCompleted);

            // An empty file name marks this as a read rather than a submit of uploaded rows.
            mProxy.GetRMClientDetailsAsync(tcStatus, "", null);
            
            return true;

        }

        private void IsActive(bool vValue)
        {
            chkSMS.IsEnabled = UploadImg.IsEnabled = txtUploadMsg.IsEnabled = vValue;
        }
        /// <summary>
        /// Shared by both image controls; the sender's name picks the field, viewImg filling
        /// PSENDERIMAGE and UploadImg PRETURNIMAGE, on whichever row param currently holds.
        /// </summary>
        private void imagebox1_ExtendedImageChanged(object sender, EventArgs e)
        {
            MyExtendedImage obj = sender as MyExtendedImage;
            if (obj.Name == viewImg.Name)
                param.PSENDERIMAGE = obj.ImageByte;
            else if (obj.Name == UploadImg.Name)
                param.PRETURNIMAGE = obj.ImageByte;
        }
        #endregion

        #region Controls Events
        private void view_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {

            var obj = e.NewRow as RMClientResponse;
            // Pending grid edits are committed before param moves to the new row.
            view.CommitEditing();
            if (obj != null)
            {
                var vNselect = obj.NSelect;
                txtUploadMsg.IsReadOnly = false;
                txtUploadMsg.IsEnabled = true;
                UploadImg.IsEnabled = true;
                txtViewMesg.Text = obj.CSENDERMESSAGE;
                param = obj;
            }

        }

        /// <summary>
        /// Writes the tick onto the focused row; ticking also opens the reply controls, shows the
        /// sender message and stamps today's local date, time zero, as the return date, while
        /// unticking only clears NSelect.
        /// </summary>
        private void chkSelect_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            var obj = grdInfo.GetFocusedRow() as RMClientResponse;
            if (obj != null)
            {
                obj.NSelect = (bool)e.NewValue;
                var vNselect = obj.NSelect;
                if (vNselect == true)
                {
                    txtUploadMsg.IsReadOnly = false;
                    txtUploadMsg.IsEnabled = true;
                    UploadImg.IsEnabled = true;
                    txtViewMesg.Text = obj.CSENDERMESSAGE;
                    obj.DRETURNDATE = DateTime.Now.Date;

                    param = obj;
                }
            }
        }

        /// <summary>
        /// Space marks the focused row only when its status is "Pending" and never unmarks it.
        /// </summary>
        private void view_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                var obj = grdInfo.GetFocusedRow() as RMClientResponse;
                if (obj != null)
                {
                    if (obj.CSTATUS == "Pending")
                        obj.NSelect = true;
                }

            }
        }

        /// <summary>
        /// Ticking selects only "Pending" rows; unticking clears every row. Setting ItemsSource to
        /// null before reassigning the same list makes the grid reload it so the changed NSelect
        /// values show.
        /// </summary>
        private void chkAllSelect_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue && grdInfo.ItemsSource != null)
            {
                foreach (var item in lstRMClient)
                {
                    var rec = item;
                    if (rec.CSTATUS == "Pending")
                        rec.NSelect = true;
                }
            }
            else if (lstRMClient != null)
            {
                foreach (var item in lstRMClient)
                {
                    var rec = item;
                    rec.NSelect = false;
                }
            }
            grdInfo.ItemsSource = null;
            grdInfo.ItemsSource = lstRMClient;
        }
        #endregion


        #region "Service Events"

        /// <summary>
        /// The first result item is read as a bool: true enables Save, false disables it and warns;
        /// a null or empty result leaves Save as it was.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                crud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                { MessageHelper.Show("You do not have rights to access this option"); }
            }
        }

        private void mProxy_GetRMClientDetailsCompleted(object sender, GetRMClientDetailsCompletedEventArgs e)
        {
            try
            {
                mProxy.GetRMClientDetailsCompleted -= new EventHandler<GetRMClientDetailsCompletedEventArgs>(mProxy_GetRMClientDetailsCompleted);
                IsLoading = false;
                // Completions from a save reach this handler too; only their error is reported,
                // so the counts are not refreshed after a submit.
                if (tcUserstate == "Save")
                    DeCompressor.ErrorHandle(e.Error, "", null, "");
                if (tcUserstate == "Refresh")
                {
                    grdInfo.ItemsSource = null;
                    lstRMClient = new List<RMClientResponse>();
                    // Execute decodes e.Result into lstRMClient; if the error check or decoding
                    // fails, the grid stays empty with no rows.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstRMClient, true, "", ""))
                    {
                        if (lstRMClient != null && lstRMClient.Count > 0)
                        {
                            grdInfo.ItemsSource = lstRMClient;
                            // The first row becomes the bound record so the detail area is filled
                            // at once.
                            param = lstRMClient[0];
                            DataContext = param;
                            // E.g. 10 rows with 6 "Pending" and 3 "Replied" show 6, 3 and 10; rows
                            // with any other status count only in the total.
                            txtPendingRequest.Content = lstRMClient.Where(x => x.CSTATUS == "Pending").ToList().Count;
                            txtCompleted.Content = lstRMClient.Where(x => x.CSTATUS == "Replied").ToList().Count;
                            txtTotal.Content = lstRMClient.Count;
                        }
                        else
                        {
                            MessageHelper.Show("No Details does not Exist for Criteria Selected by you", "Message");
                        }
                    }


                }
            }
            catch (Exception ex)
            {
                // Any exception is logged and the three count labels are blanked.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                txtPendingRequest.Content = txtCompleted.Content = txtTotal.Content = "";
            }
        }
        #endregion

        #region IBaseControl Interface implementation
        public string GetTitle()
        {
            return "RM Client Response";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.grdInfo;
            }
        }

        /// <summary>
        /// Aborts both service clients, unhooks every handler this control attached, then drops
        /// fields and named controls so the closed screen keeps no references.
        /// </summary>
        public void Dispose()
        {
            if (mProxy != null)
            {
                mProxy.Abort();
                mProxy.GetRMClientDetailsCompleted -= new EventHandler<GetRMClientDetailsCompletedEventArgs>(mProxy_GetRMClientDetailsCompleted);
                mProxy = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new System.EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            viewImg.ExtendedImageChanged -= new MyExtendedImage.ImageChangedHandler(imagebox1_ExtendedImageChanged);
            UploadImg.ExtendedImageChanged -= new MyExtendedImage.ImageChangedHandler(imagebox1_ExtendedImageChanged);

            if (oUploader != null)
            {
                oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                oUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
                oUploader = null;
            }
            tcStatus = string.Empty;
            fileName = string.Empty;
            tcUserstate = string.Empty;
            lstRMClient = null;
            lstSelected = null;
            param = null;
            mainlayout = null;
            lySelection = null;
            txtViewMesg = txtUploadMsg = null;
            DataContext = null;

        }
        #endregion
    }
}
