/*
 * Lets a user load, edit and save position limits for one exchange and one month of the company's
 * financial year. At construction it fills the month combo, requests the exchange list and the
 * user's role for POSITIONLIMIT, and keeps Save disabled until the role reply allows it. Refresh
 * validates the month combo, which turns the month and financial year into ldOpendate, then asks
 * the master service for that exchange's limits on that date and binds them to the grid. Save
 * serializes and compresses the grid rows and uploads them as a file; once the upload reports
 * Uploaded, the master service is asked to apply that file for the same date.
 */
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;

namespace FenraTo.Master.Company_Master
{
    public partial class PositionLimit : BaseControl, IBaseControl
    {
        #region Declarations

        /// <summary>
        /// A new client is created for every exchange, refresh and update call, so this holds only
        /// the most recent one, and Dispose aborts and detaches just that one.
        /// </summary>
        private MasterServiceClient mClient = null;
        private AddonServiceClient _AddonProxy = null;
        private List<ModPositionLimit> lstExch = null;
        /// <summary>
        /// Rows from the last refresh that returned data, bound to the grid; edits in the grid
        /// change these same objects.
        /// </summary>
        private List<ModPositionLimit> lstPoslmt = null;
        /// <summary>
        /// The grid's rows as captured at save time, which are then serialized for upload.
        /// </summary>
        List<ModPositionLimit> _lstModPosLimit = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// First day of the selected month, set only by month validation; both the fetch and the
        /// update send it, and it stays at the default DateTime until validation runs.
        /// </summary>
        DateTime ldOpendate;
        string _SelectedMonth = string.Empty;
        string SelectedExch = string.Empty;
        string _lfyear = string.Empty;
        App app = (App)Application.Current;
        private Uploader objUploader;
        /// <summary>
        /// The role permission, kept so a later refresh re-enables Save only when the role allowed
        /// it.
        /// </summary>
        bool lSaveEnable = false;

        #endregion

        #region Constructor

        public PositionLimit()
        {
            InitializeComponent();
            _CurrActionControl = navcrud;
            // The months must be in the combo before index 0 is selected below.
            FillmonthCombo();
            FillExchange();
            ccbomonth.SelectedIndex = 0;
            crudcall();
            CheckRole();
            ShortCutBind();
            cboExchangeBooktype.SelectedIndex = 0;
            // Queued on the dispatcher, so the focus is set after the constructor has finished
            // rather than during it.
            Dispatcher.BeginInvoke(() => { cboExchangeBooktype.Focus(); });
            // Save stays off until the role reply arrives and a refresh returns rows.
            navcrud.EnableButton(ButtonType.Save, false);

        }

        #endregion

        #region ActionControlMethods

        #region First Load
        public void crudcall()
        {
            navcrud.SaveFunc = SaveClick;
            navcrud.RefreshFunc = RefreshClick;
            // The Info button only raises the shortcut panel flag and always reports success.
            navcrud.InfoFunc = () => { InfoClick(); return true; };
        }
        private void FillExchange()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getExchangeCompleted += new EventHandler<getExchangeCompletedEventArgs>(mClient_getExchangeCompleted);
            // The reply arrives in mClient_getExchangeCompleted, which binds the exchange combo.
            mClient.getExchangeAsync(null);

        }

        private void FillmonthCombo()
        {
            // Zero-padded two-digit strings keep string comparison in calendar order and drop
            // straight into the dd/MM/yyyy text parsed during month validation.
            ccbomonth.Items.Add("01");
            ccbomonth.Items.Add("02");
            ccbomonth.Items.Add("03");
            ccbomonth.Items.Add("04");
            ccbomonth.Items.Add("05");
            ccbomonth.Items.Add("06");
            ccbomonth.Items.Add("07");
            ccbomonth.Items.Add("08");
            ccbomonth.Items.Add("09");
            ccbomonth.Items.Add("10");
            ccbomonth.Items.Add("11");
            ccbomonth.Items.Add("12");
        }

        #endregion

        #region INFO Button
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region ShortCut
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "POSITIONLIMIT" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region REFRESH Button
        public bool RefreshClick()
        {
            // The typed or displayed text is used, so an empty combo stops the refresh before any
            // service call.
            SelectedExch = cboExchangeBooktype.Text;
            if (String.IsNullOrEmpty(SelectedExch))
            {
                MessageHelper.Show("Exchange can not be left Empty", "Error Message", cboExchangeBooktype);
            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getPosLimitCompleted += new EventHandler<getPosLimitCompletedEventArgs>(mClient_getPosLimitCompleted);
                ccbomonth.DoValidate();
                mClient.getPosLimitAsync(SelectedExch, ldOpendate);
            }
            return true;
        }
        #endregion

        #region SaveClick
        public bool SaveClick()
        {
            // The grid's source is the lstPoslmt list from the last refresh, so edits made in the
            // grid are what get serialized.
            _lstModPosLimit = grdPosLimit.ItemsSource as List<ModPositionLimit>;
            byte[] lobjByte;
            lobjByte = ServerSerialization.Client.Serialize(_lstModPosLimit);
            byte[] compressed = DeCompressor.GetCompressedByteArray(lobjByte);
            // A fixed file name; after the upload, the server is given the uploaded item's name in
            // objUploader_FileUploadCompleted.
            String _filename = "POslimit.txt";
            objUploader = new Uploader(_filename, compressed);
            objUploader.StartUpload();
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            return true;
        }
        #endregion

        #region Check Role
        void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                // The add-on client is pointed at the application's current URL, replacing its
                // configured endpoint.
                EndpointAddress endPointAdd = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endPointAdd;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The first item of the reply is read as a boolean that decides whether Save is
            // allowed.
            _AddonProxy.GetRolesDetailsAsync("POSITIONLIMIT", "", "");
        }
        #endregion

        #endregion

        #region Private Methods

        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {

                DateTime nopendate;
                // Only the "Uploaded" state starts the update; any other state reported here is
                // ignored.
                if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
                {
                    // ldOpendate is turned into text and read back as day/month/year, and the
                    // result is the date sent with the update.
                    nopendate = DateTime.ParseExact(Convert.ToString(ldOpendate.ToShortDateString()), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.UpdatePosLimitCompleted += new EventHandler<UpdatePosLimitCompletedEventArgs>(mClient_UpdatePosLimitCompleted);
                    mClient.UpdatePosLimitAsync(e.ItemInfo.Name, nopendate);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void cboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboExchangeBooktype.Text == "")
            {
                MessageHelper.Show("Exchange can not be left Empty", "Error Message", cboExchangeBooktype);
            }
        }

        private void ccbomonth_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            _lfyear = CurrentCompany.FinancialYear;
            // ldOpendate is set only when the month combo validates, so a refresh validates the
            // combo before it sends the date.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DoValidate)
            {
                // Months "04" to "12" take the first four characters of the financial year, and
                // "01" to "03" take characters 5 to 8, the following year. For example, with a
                // year string shaped like YYYY-YYYY, month "06" is dated in the first year and
                // month "02" in the second.
                if ((_SelectedMonth.CompareTo("04") == 0 || _SelectedMonth.CompareTo("04") == 1) && (_SelectedMonth.CompareTo("12") == 0 || _SelectedMonth.CompareTo("12") == -1))
                {
                    ldOpendate = DateTime.ParseExact("01" + "/" + _SelectedMonth + "/" + _lfyear.PadLeft(4).Substring(0, 4), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                    ldOpendate = DateTime.ParseExact("01" + "/" + _SelectedMonth + "/" + _lfyear.PadRight(4).Substring(5, 4), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
        }

        private void ccbomonth_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // This keeps the month text that month validation later turns into ldOpendate.
            _SelectedMonth = ccbomonth.SelectedItem.ToString();
        }


        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // The handler removes itself, so each CheckRole call is answered only once.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The flag is stored as well as applied, because mClient_getPosLimitCompleted
                // enables Save from it after each refresh that returns rows.
                lSaveEnable = Convert.ToBoolean(e.Result[0]);
                navcrud.EnableButton(ButtonType.Save, (Convert.ToBoolean(e.Result[0])));
            }
        }
        #endregion

        #region Service Call

        #region mClient_getExchangeCompleted
        private void mClient_getExchangeCompleted(object sender, getExchangeCompletedEventArgs e)
        {
            // Both checks must pass: the call raised no error and the compressed result unpacked
            // into lstExch.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstExch))
            {
                cboExchangeBooktype.ItemsSource = lstExch;
                cboExchangeBooktype.DisplayMember = "cExchange";
                cboExchangeBooktype.ValueMember = "cExchange";
                cboExchangeBooktype.SelectedIndex = 0;
                // The first exchange is shown as the initial choice, so a refresh can run without
                // the user picking one.
                cboExchangeBooktype.Text = lstExch.FirstOrDefault().cExchange;
            }
            Dispatcher.BeginInvoke(() => { cboExchangeBooktype.Focus(); });


        }
        #endregion

        #region mClient_getPosLimitCompleted
        private void mClient_getPosLimitCompleted(object sender, getPosLimitCompletedEventArgs e)
        {
            // The grid is cleared before unpacking, so a failed or empty reply never leaves the
            // previous exchange's rows on screen.
            grdPosLimit.ItemsSource = null;
            lstPoslmt = new List<ModPositionLimit>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstPoslmt))
                {
                    if (lstPoslmt.Count > 0)
                    {
                        grdPosLimit.ItemsSource = lstPoslmt;
                        // Rows are present, so Save follows the stored role permission instead of
                        // being forced on.
                        navcrud.EnableButton(ButtonType.Save, (lSaveEnable));
                    }
                    else
                    {
                        MessageHelper.Show("No Details exist for Selected Criteria", "Message", cboExchangeBooktype);
                        grdPosLimit.ItemsSource = null;
                        // With no rows, there is nothing to save.
                        navcrud.EnableButton(ButtonType.Save, false);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region mClient_UpdatePosLimitCompleted
        private void mClient_UpdatePosLimitCompleted(object sender, UpdatePosLimitCompletedEventArgs e)
        {
            try
            {
                // The server's reply text is shown to the user as the outcome of the update.
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
                {
                    MessageHelper.Show(e.Result.ToString());
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            //Set the title of the page here
            return "Derivatives Underlying and Client Position Limit";
        }

        /// <summary>
        /// This is the control the host focuses first: the exchange combo, the same one the
        /// constructor focuses.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return this.cboExchangeBooktype; }
        }

        /// <summary>
        /// Aborts both service clients and detaches every handler this class attached to them and
        /// to the uploader, then drops the lists and the control references.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getPosLimitCompleted -= new EventHandler<getPosLimitCompletedEventArgs>(mClient_getPosLimitCompleted);
                mClient.UpdatePosLimitCompleted -= new EventHandler<UpdatePosLimitCompletedEventArgs>(mClient_UpdatePosLimitCompleted);
                mClient.getExchangeCompleted -= new EventHandler<getExchangeCompletedEventArgs>(mClient_getExchangeCompleted);
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            }
            _lstModPosLimit = null;
            lstPoslmt = null;
            lstExch = null;
            lstShortcutInfo = null;
            _SelectedMonth = null;
            SelectedExch = null;
            _lfyear = null;
            // The combo and grid event handlers are removed before their fields are set to null,
            // because afterwards they could no longer be reached.
            ccbomonth.SelectedIndexChanged -= ccbomonth_SelectedIndexChanged;
            ccbomonth.Validate -= ccbomonth_LostFocus;
            ccbomonth = null;
            grdPosLimit.ItemsSource = null;
            grdPosLimit = null;
            cboExchangeBooktype.SelectedIndexChanged -= cboExchangeBooktype_SelectedIndexChanged;
            cboExchangeBooktype = null;
            objUploader = null;
        }

        #endregion
    }
}
