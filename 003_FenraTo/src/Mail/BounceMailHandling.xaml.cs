/*
 * Shows bounced-mail records in a grid, fetched from a remote mail service using the user name and
 * password typed into this control. The constructor hooks the navigation bar's Refresh and Info
 * buttons, fills the shortcut-help grid and asks the addon service for this screen's role, which
 * enables or disables Refresh. A refresh sends an OptionHistory call through the addon client. It
 * then requests the bounce data asynchronously, and the completion handler deserializes the reply
 * into the shared list and binds it to the grid. Dispose aborts both clients and releases the
 * grid, list and field references.
 */
#region NameSpace

using DevExpress.Xpf.Grid;
using Model;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.ServiceProxy;
using System;
using System.Collections.Generic;
using System.Reflection;
using System.ServiceModel;
using System.Windows.Controls;
using AppControls;

#endregion NameSpace

namespace FenraTo.Mail
{
    /// <summary>
    /// Interaction logic for BounceMailHandling.xaml
    /// </summary>
    public partial class BounceMailHandling : BaseControl, IBaseControl
    {
        #region Globals

        /// <summary>
        /// Holds the records from the latest successful refresh. Each reply replaces it, and
        /// Dispose empties it.
        /// </summary>
        List<BounceEmailData> mBounceEmailData = null;
        /// <summary>
        /// CheckRole creates this client if none exists. RefreshClick replaces it with a new client
        /// on every call.
        /// </summary>
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// A new client is made on every refresh, so each completion handler is attached to exactly
        /// one request.
        /// </summary>
        FenraTo.ServiceProxy.ServiceAddonClient _MailConfigProxy = null;
        #endregion Globals

        #region Constructor

        public BounceMailHandling()
        {
            AllowMultipleInstance = false;
            // Must run before the calls below, because they use navCrud and ShortcutKeyInfo, which
            // the markup defines.
            InitializeComponent();
            ShortCutBind();
            ButtonFuncCall();
            CheckRole();
        }


        #endregion Constructor

        #region Methods
        void ButtonFuncCall()
        {
            // The navigation control calls these delegates, and each returns true once its click
            // logic has run.
            navCrud.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            navCrud.InfoFunc =  () =>
            {
                InfoClick();
                return true;
            };
        }

        private void RefreshClick()
        {
            try
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.OptionHistoryAsync("Personal Addon I", "Parameter Settngs - Bounce Mail Handling - Refresh Click", 2056, null);
                _MailConfigProxy = ServiceFactory.CreateAddonClient();
                gcBounceData.ShowLoadingPanel = true;
                // The handler checks gcBounceData for null first, because Dispose sets it to null
                // and the reply can arrive after that.
                _MailConfigProxy.getBounceMailDataCompleted += (src, res) =>
                {
                    if (gcBounceData == null)
                        return;
                    if (res.Error == null)
                    {
                        mBounceEmailData = new List<BounceEmailData>();
                        // A null result is treated as a service-side failure: res.Message is shown
                        // and the grid is emptied before returning.
                        if (res.Result != null)
                            mBounceEmailData = Serialization.Server.Deserialize(res.Result) as List<BounceEmailData>;
                        else
                        {
                            MessageHelper.Show(res.Message);
                            gcBounceData.ItemsSource = null;
                            gcBounceData.ShowLoadingPanel = false;
                            return;
                        }

                        if (mBounceEmailData.Count > 0)
                        {
                            gcBounceData.ItemsSource = mBounceEmailData;
                        }
                        else
                        {
                            // An empty list leaves the grid unbound and tells the user that
                            // nothing has bounced.
                            gcBounceData.ItemsSource = null;
                            MessageHelper.Show("No mail is bounced");
                        }
                        gcBounceData.ShowLoadingPanel = false;
                    }
                    else
                    {
                        MessageHelper.Show(res.Error);
                        gcBounceData.ShowLoadingPanel = false;
                    }
                };
                // The credentials are read straight from the text boxes. The call returns at once,
                // and the handler above receives the outcome.
                _MailConfigProxy.getBounceMailDataAsync(txtUserName.Text, txtPassword.Text);  
            }
            catch (Exception ex)
            {
                // Only failures that happen while creating the clients or starting the calls end
                // up here. Errors from the remote call arrive in res.Error instead.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            List<tbllds> ShortCutCollection = new List<tbllds>();
            ShortCutCollection.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            // The role key in this row is the same one that CheckRole sends to the role service.
            ShortCutCollection.Add(new tbllds { STr3 = "Role to view", STr4 = "BOUNCEMAILHANDLING" });
            ShortcutKeyInfo.FillGrid(ShortCutCollection, true);
        }

        void CheckRole()
        {
            if (_AddonProxy == null) _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("BOUNCEMAILHANDLING", "", "", null);
        }

        private void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Detaches itself first so that this handler runs only once.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The first result item is converted to a boolean that enables or disables Refresh. A
            // null or empty result leaves the button unchanged.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                navCrud.EnableButton(ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Bounce Mail Handling";
        }


        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // This text box gets the initial focus, since a refresh needs the user name.
            get { return txtUserName; }
        }

        #endregion

        public void Dispose()
        {
            if (_AddonProxy != null)
            {
                // Detaches the role handler in case the role reply never arrived.
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.Abort();
                _AddonProxy = null;
            }
            if (_MailConfigProxy != null)
            {
                _MailConfigProxy.Abort();
                _MailConfigProxy = null;
            }
            // Clears the columns and the items source before dropping the field, so the grid no
            // longer holds the data.
            gcBounceData.Columns.Clear();
            gcBounceData.ItemsSource = null;
            gcBounceData = null;
            if (mBounceEmailData != null)
            {
                mBounceEmailData.Clear();
                mBounceEmailData = null;
            }
            txtPassword = null;
            txtUserName = null;
            vwClient = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
