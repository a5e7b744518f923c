/*
 * Runs the financial-balances step for the profit-loss account code the user enters. The
 * constructor binds the Ok and Info buttons and fills the shortcut grid. It then asks the add-on
 * service for role details, and the first entry of that reply enables or disables the Update
 * button. Ok checks the code, then calls the system-support service's getFinBal with the code, the
 * company's financial start date and the internal-code checkbox as a number. Each async completion
 * handler removes itself, and Dispose aborts both clients and drops the control references.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.SystemSupportProxy;
using Model;

namespace FenraTo.SystemSupport.YearEndFiles
{
    /// <summary>
    /// Interaction logic for FinBalances.xaml
    /// </summary>
    public partial class FinBalances : BaseControl, IBaseControl
    {
        #region "Variable Assignment"
        /// <summary>
        /// Kept so that CheckRole can point the add-on proxy at the application's Current_Url.
        /// </summary>
        readonly App app = (App)Application.Current;
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        FenraTo.SystemSupportProxy.SystemSupportServiceClient mClient = null;
        #endregion
        #region Constructor
        public FinBalances()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
            CheckRole();
        }
        private void CheckRole()
        {
            // The proxy is created only once, and its endpoint is replaced with app.Current_Url so
            // the role query goes to the application's current address.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress RemoveAdd = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = RemoveAdd;
            }
            // The handler is attached before the async call so the reply cannot be missed; the
            // handler detaches itself, so a later call does not add a second subscription.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // "FINBALANCES" is the same key given as STr4 for the Ok shortcut in ShortCutBind.
            _AddonProxy.GetRolesDetailsAsync("FINBALANCES", "", "");
        }
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                // Only the first entry is read, through Convert.ToBoolean. A null or empty result
                // leaves the Update button as it was.
                if (e.Result != null && e.Result.Count > 0)
                    ActControl.EnableButton(ButtonType.Update, Convert.ToBoolean(e.Result[0]));
            }
        }
        #endregion

        #region Action Button Function
        public void ActionControl()
        {
            ActControl.OkFunc = new Func<bool>(Ok_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
        }
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        #endregion
        #region Shortcut Bind
        private void ShortCutBind()
        {
            List<AppControls.tbllds> tblList = new List<AppControls.tbllds>();
            tblList.Add(new AppControls.tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "FINBALANCES" });
            ShortcutKeyInfo.FillGrid(tblList, true);
            tblList = null;
        }
        #endregion

        #region Update Starts
        public bool Ok_Click()
        {
            // Text of only spaces trims to "" and counts as missing, so no service call is made.
            if (txtProfLossCode.Text.Trim() == "")
                MessageHelper.Show("Please Enter Profit-Loss A/c Code");
            else
            {
                IsLoading = true;
                // A new client is created on every Ok. The field keeps the latest one so the
                // completion handler and Dispose can reach it.
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getFinBalCompleted += new EventHandler<getFinBalCompletedEventArgs>(mClient_getFinBalCompleted);
                // IsChecked is a bool?, and boxing it lets Convert.ToInt16 take the null case:
                // checked gives 1, unchecked gives 0, and indeterminate boxes to null, which also
                // gives 0.
                mClient.getFinBalAsync(txtProfLossCode.Text.Trim(), Convert.ToDateTime(CurrentCompany.FinStartdate), Convert.ToInt16((object)chkUseIntCode.IsChecked));
            }
            // Returns true whether or not the call was started.
            return true;
        }
        private void txtProfLossCode_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            txtProfLossCode.Text = txtProfLossCode.Text.ToUpper();
        }
        void mClient_getFinBalCompleted(object sender, getFinBalCompletedEventArgs e)
        {
            // Loading is cleared before the error check, so the busy state also ends when the call
            // fails.
            IsLoading = false;
            mClient.getFinBalCompleted -= new EventHandler<getFinBalCompletedEventArgs>(mClient_getFinBalCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Only an exact "99" result shows the success message. Any other result, or an
                // error, shows nothing here.
                if (e.Result == "99")
                {
                    MessageHelper.Show("Successfully Completed");
                }
            }
        }
        #endregion
        #region Support Methods

        public string GetTitle()
        {
            return "Financial Balances";
        }

        public Control DefaultFocusableControl
        { get { return txtProfLossCode; } }

        #endregion
        #region Disposable
        /// <summary>
        /// Each client is aborted before its handler is detached and the field is cleared, so no
        /// late completion reaches a disposed control.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getFinBalCompleted -= new EventHandler<getFinBalCompletedEventArgs>(mClient_getFinBalCompleted);
                mClient = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            // Detaches the upper-casing handler so the text box no longer calls into this control.
            this.txtProfLossCode.KeyDown -= new System.Windows.Input.KeyEventHandler(this.txtProfLossCode_KeyDown);
            MainLayout = null;
            this.DataContext = null;
            this.Content = null;
            _CurrActionControl = null;
            txtProfLossCode = null;
            chkUseIntCode = null;
            ActControl = null;

        }
        #endregion
    }
}
