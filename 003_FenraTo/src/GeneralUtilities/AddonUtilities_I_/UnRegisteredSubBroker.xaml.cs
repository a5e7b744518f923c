/*
 * Lets the user pick a client account and a date range, loads that account's unregistered
 * sub-broker rows from the utility service into a grid, and sends them back to be posted as
 * journal entries. The constructor wires the navigation bar, sets the range to the company's
 * financial year and starts an async role check whose result controls the Save button. Refresh
 * fills lstUnregistered. Ok serializes and compresses that list and uploads it under the name
 * "Unregistered". Only when the upload completes does it call SaveUnRegiSubBrokAsync, which
 * returns a zip the user may save and open.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Windows;
using System.Windows.Controls;
using System.IO;

using AppControls;

using ServerSerialization;
using Model;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using FenraTo.UtilityServiceProxy;
using FenraTo.GeneralUtilities;

using DevExpress.Xpf.Editors;

namespace FenraTo.GeneralUtilities.AddonUtilities_I_
{
    public partial class UnRegisteredSubBroker : BaseControl, IBaseControl
    {
        /// <summary>
        /// Utility service client, replaced by a new instance on every lookup, refresh and save, so
        /// Dispose only reaches the most recent one.
        /// </summary>
        private UtilityServiceProxy.UtilityServiceClient loWebSrv = null;
        private AddonProxy.AddonServiceClient _AddonProxy = null;
        private Uploader objUploader = null;
        private SaveFileDialog objSFD = null;

        /// <summary>
        /// Filled by the client-code lookup; only its first row is read, to show the account name.
        /// </summary>
        protected internal List<getClientlisttable> listClients = null;

        /// <summary>
        /// Rows from the last successful refresh, replaced as a whole by DeCompressor.Execute. This
        /// is the list OkClick serializes, and it starts empty.
        /// </summary>
        private List<getUnregisteredSubBrok> lstUnregistered = new List<getUnregisteredSubBrok>();
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Upload name shared by two steps: OkClick sets it to "Unregistered", and
        /// objUploader_FileUploadCompleted passes the same value to SaveUnRegiSubBrokAsync.
        /// </summary>
        private string tcXmlfile = string.Empty;
        private string lcMainString = string.Empty;
        /// <summary>
        /// Save-request parameters. The upload handler resets them to empty before each save,
        /// keeping only the offset account from ctxtAccCode and the backend "Oracle".
        /// </summary>
        private string tcSeriescode = string.Empty;
        private string tcSeriestag = string.Empty;
        private string tcExchcode = string.Empty;
        private string tcNarrationline1 = string.Empty;
        private string tcNarrationline2 = string.Empty;
        private string tcNarrationline3 = string.Empty;
        private string tcNarrationline4 = string.Empty;
        private string tcOffsetaccount = string.Empty;
        private string tcProducttype = string.Empty;
        private string tcBackend = string.Empty;
        private string Roles = string.Empty;
        /// <summary>
        /// Outcome of the role check. It stays false until GetRolesDetails returns a true first
        /// element, and a successful refresh copies it onto the Save button.
        /// </summary>
        private bool lOptionEnable = false;

        public UnRegisteredSubBroker()
        {
            InitializeComponent();

            CrudNavigation();

            // Save starts disabled and is enabled only after a successful refresh, and then only
            // if the role check allowed it.
            navCrudOK.EnableButton(ButtonType.Save,false);

            this.ShortCutBind();

            // The financial-year dates are strings read day first, then month, then four-digit
            // year; ParseExact throws if either string has any other shape.
            ddpFromDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            ddpToDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            // Asynchronous, so lOptionEnable stays false until its handler runs. A refresh that
            // completes earlier leaves Save disabled.
            CheckRole();
        }

        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Detaches itself and clears the busy flag so the screen is usable after a failed
            // upload; FileUploadCompleted stays attached.
            objUploader.UploadError -= objUploader_UploadError;
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            // An empty code triggers no lookup, and the account name is left as it was.
            if (!string.IsNullOrEmpty(ctxtAccCode.Text))
            {
                IsLoading = true;

                loWebSrv = ServiceFactory.CreateUtilityServiceClient();
                // Single quotes are doubled so the code fits inside the quoted literal of this
                // filter fragment, e.g. O'NEIL becomes O''NEIL.
                lcMainString = string.Format(" and Ldfibs.OOWNCODE ='{0}' ", ctxtAccCode.Text.Replace("'", "''"));
                loWebSrv.getClientlisttableCompleted += new EventHandler<FenraTo.UtilityServiceProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlisttableCompleted);
                loWebSrv.getClientlisttableAsync(50, 0, string.Empty, "FIBSACCT", lcMainString, string.Empty, "Oracle", null);
            }
        }

        /// <summary>
        /// Runs after OkClick's upload succeeds and sends the save request for the current date
        /// range and client code. The response arrives in loWebSrv_SaveUnRegiSubBrokCompleted.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            DateTime tdFromDate = Convert.ToDateTime(ddpFromDate.EditValue);
            DateTime tdToDate = Convert.ToDateTime(ddpToDate.EditValue);

            // Series code and option value are always sent as zero here.
            int tnSeriescode = 0;
            tcSeriescode = string.Empty;
            tcSeriestag = string.Empty;
            tcExchcode = string.Empty;
            tcNarrationline1 = string.Empty;
            tcNarrationline2 = string.Empty;
            tcNarrationline3 = string.Empty;
            tcNarrationline4 = string.Empty;
            tcOffsetaccount = ctxtAccCode.Text;
            int tnOptval=0;
            tcProducttype = string.Empty;
            tcBackend = "Oracle";


            loWebSrv = ServiceFactory.CreateUtilityServiceClient();
            loWebSrv.SaveUnRegiSubBrokCompleted += new EventHandler<SaveUnRegiSubBrokCompletedEventArgs>(loWebSrv_SaveUnRegiSubBrokCompleted);
            loWebSrv.SaveUnRegiSubBrokAsync(tdFromDate, tdToDate, tnSeriescode, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcOffsetaccount, tnOptval, tcProducttype, tcBackend, tcXmlfile, null);
        }
        /// <summary>
        /// Asks the addon service for the UNREGISTEREDSUBBROK role details; the answer is handled
        /// in _AddonProxy_GetRolesDetailsCompleted.
        /// </summary>
        private void CheckRole()
        {
              _AddonProxy = ServiceFactory.CreateAddonServiceClient();
              _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
              _AddonProxy.GetRolesDetailsAsync("UNREGISTEREDSUBBROK", "","", null);
           
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut help grid. Only the Ok row carries the role name; the Refresh row
        /// has none.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            Roles = "UNREGISTEREDSUBBROK";
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok",STr4=Roles });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Routes the navigation bar's Refresh, Ok and Info buttons to this screen. Each lambda
        /// returns true whatever the call does.
        /// </summary>
        private void CrudNavigation()
        {
            navCrudOK.RefreshFunc = () =>
            {
                RefreshClick(); return true;
            };
            navCrudOK.OkFunc = () =>
            {
                OkClick(); return true;
            };
            navCrudOK.InfoFunc = () =>
            {
                InfoClick(); return true;
            };
        }

        public void RefreshClick()
        {
            // Whitespace-only input counts as empty and only shows a message; no request is sent.
            if (string.IsNullOrWhiteSpace(ctxtAccCode.Text))
            {
                MessageHelper.Show("Client Code cannot be left empty", "Infomartion", ctxtAccCode);
            }
            else
            {
                IsLoading = true;
                // The grid is cleared before the request, so it stays empty if the response fails.
                grConUnregistered.ItemsSource = null;
                loWebSrv = ServiceFactory.CreateUtilityServiceClient();
                loWebSrv.getUnregisteredSubBrokDetailsCompleted += new EventHandler<getUnregisteredSubBrokDetailsCompletedEventArgs>(loWebSrv_getUnregisteredSubBrokDetailsCompleted);
                loWebSrv.getUnregisteredSubBrokDetailsAsync(ctxtAccCode.Text, ddpFromDate.DateTime, ddpToDate.DateTime, null);
            }
        }
       
        /// <summary>
        /// Uploads the current lstUnregistered, serialized and then compressed. The save request
        /// itself only starts from objUploader_FileUploadCompleted.
        /// </summary>
        public void OkClick()
        {
            tcXmlfile = "Unregistered";
            byte[] Input = ServerSerialization.Client.Serialize(lstUnregistered);
            byte[] actual = DeCompressor.GetCompressedByteArray(Input);
            objUploader = new Uploader(tcXmlfile, actual);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }

        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            // On a service error the handler returns early, and lOptionEnable keeps its earlier
            // value, false at first.
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                return;
            // True only for a non-null, non-empty result whose first element converts to true; any
            // other answer denies the option.
            lOptionEnable = e.Result != null && e.Result.Any() && Convert.ToBoolean(e.Result[0]);
            if (!lOptionEnable)
            {
                MessageHelper.Show("You do not have rights to access this option");
            }
        }

        void loWebSrv_SaveUnRegiSubBrokCompleted(object sender, SaveUnRegiSubBrokCompletedEventArgs e)
        {
            loWebSrv.SaveUnRegiSubBrokCompleted -= loWebSrv_SaveUnRegiSubBrokCompleted;
            IsLoading = false;
            // Runs after IsLoading is cleared, so the busy indicator goes away on error too.
            if (!DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                return;
            // Only Yes continues. No and Cancel leave the returned zip unsaved, although the
            // service call has already completed.
            ErrorWindow.Result liRes = MessageHelper.Show("Do you want to Save ?", "Sub-Brokerage Details", MsgBoxBtnType.YesNoCancel);

            if (liRes == ErrorWindow.Result.Yes)
            {
                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.zip";
                objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                objSFD.DefaultFileName = e.SaveFile.ZipName + ".zip";
                objSFD.FilterIndex = 1;

                // ShowDialog returns a nullable bool, so a cancelled dialog gives false and
                // nothing is written.
                if (objSFD.ShowDialog() == true)
                {
                    // The writer is closed before the file is opened below, so its bytes are
                    // flushed to disk first.
                    BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                    writer.Write(e.SaveFile.ZipStream);
                    writer.Close();

                    ErrorWindow.Result liRes1 = MessageHelper.Show("Sub-Brokerage Journal Entries updated to the database", "Saved Completed", MsgBoxBtnType.Ok);
                    if (liRes1 == ErrorWindow.Result.Ok)
                        DeCompressor.UnZipFileOpen(objSFD.FileName);
                }
            }
        }

        private void loWebSrv_getUnregisteredSubBrokDetailsCompleted(object sender, getUnregisteredSubBrokDetailsCompletedEventArgs e)
        {
            IsLoading = false;

            // Both checks must pass. Execute also fills lstUnregistered, and on failure the grid
            // stays empty from RefreshClick.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                 && DeCompressor.Execute(e.Result, e.Error, out lstUnregistered))
            {
                // The grid shows rows sorted by client name, but lstUnregistered keeps the
                // service's order, and that order is what OkClick uploads.
                grConUnregistered.ItemsSource = lstUnregistered.OrderBy(i => i.cclientname);
                this.navCrudOK.EnableButton(ButtonType.Save, lOptionEnable);
                // Refresh is disabled after a successful load, so the screen loads rows only once.
                this.navCrudOK.EnableButton(ButtonType.Refresh, false);

            }
        }

        void loWebSrv_getClientlisttableCompleted(object sender, FenraTo.UtilityServiceProxy.getClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;

            // The name is shown only when at least one row comes back; otherwise txtAccName keeps
            // its previous text.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                 && DeCompressor.Execute(e.Result, out listClients)
                 && listClients != null && listClients.Count > 0)
            {
                txtAccName.Text = listClients[0].FIBSACCT;
            }
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Un-Registered Sub-Brokers JV Transfer";
        }

        public Control DefaultFocusableControl
        {
            get { return ddpFromDate; }
        }

        #endregion

        /// <summary>
        /// Aborts the open service clients and detaches this control's handlers from them and from
        /// the uploader, then drops references to fields and named elements.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getUnregisteredSubBrokDetailsCompleted -= loWebSrv_getUnregisteredSubBrokDetailsCompleted;
                loWebSrv.getClientlisttableCompleted -= loWebSrv_getClientlisttableCompleted;
                loWebSrv.SaveUnRegiSubBrokCompleted -= loWebSrv_SaveUnRegiSubBrokCompleted;
                loWebSrv = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            tcXmlfile = null;
            lcMainString = null;
            tcSeriescode = null;
            tcSeriestag = null;
            tcExchcode = null;
            tcNarrationline1 = null;
            tcNarrationline2 = null;
            tcNarrationline3 = null;
            tcNarrationline4 = null;
            tcOffsetaccount = null;
            tcProducttype = null;
            tcBackend = null;
            Roles = null;

            ctxtAccCode.LostFocus -= ctxtAccCode_LostFocus;

            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                objUploader.UploadError -= objUploader_UploadError;
            }

            listClients = null;
            lstUnregistered = null;
            lstShortcutInfo = null;
            objUploader = null;
            objSFD = null;

            LayoutRoot = null;
            lytDateCriteria = null;
            lblDateFrom = null;
            ddpFromDate = null;
            ddpToDate = null;
            lcAcccode = null;
            lytAccountDetails = null;
            txtActName = null;
            ctxtAccCode = null;
            navCrudOK = null;
            _CurrActionControl1 = null;
            layoutGroup22 = null;
            grConUnregistered = null;
            dgvUnregistered = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
