/*
 * Year-end screen that carries collateral balances into the new year. When the checkbox is ticked,
 * Ok shows the loading state and calls the CollateralDet service with a null argument; the reply
 * clears loading and, on the result "99", reports the transfer. Ok returns true whether or not a
 * call was made, and Dispose aborts a pending call and releases control references.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

#region AppControls
using AppControls;
#endregion

namespace FenraTo.SystemSupport.YearEndFiles
{
    public partial class CollateralDet : BaseControl, IBaseControl
    {
        #region VARIABLE DECLARATION SECTION

        /// <summary>
        /// Created on each Ok that runs the transfer and kept so the completion handler and Dispose
        /// can detach from it and abort it.
        /// </summary>
        FenraTo.SystemSupportProxy.SystemSupportServiceClient mClient = null;

        #endregion

        #region INITIAL SETUP SCREEN, CALL WHILE CREATING  FORM INSTANCE
        public CollateralDet()
        {
            InitializeComponent();
            // _CurrActionControl is assigned before the Ok and Info delegates are wired onto the
            // same action control.
            _CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
        }
        #endregion

        public void ActionControl()
        {
            ActControl.OkFunc = Ok_Click;
            ActControl.InfoFunc = Info_Click;
        }

        #region ACTION CONTROL EVENTS


        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            //Key,Modifer,Visible,Filter,MenuName
            List<tbllds> Grid = new List<tbllds>();
            // One row, with STr1 "Ok", STr2 "Alt + O", STr3 "Ok" and STr4 "COLLATERALADD", is
            // loaded into the shortcut info grid.
            Grid.Add(new tbllds { STr1 = "Ok",STr2 = "Alt + O",STr3 = "Ok",STr4 = "COLLATERALADD"});
            ShortcutKeyInfo.FillGrid(Grid, false);
            Grid = null;
        }

        #region OK CONTROL OF ACTION CONTROL
        private bool Ok_Click()
        {
            // IsChecked is a nullable bool, so an unchecked or indeterminate box makes no call.
            if (chkCollateral.IsChecked == true)
            {
                #region START WAITING PROGRESS
                IsLoading = true;
                #endregion
              
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.CollateralDetCompleted += new EventHandler<FenraTo.SystemSupportProxy.CollateralDetCompletedEventArgs>(mClient_CollateralDetCompleted);
                mClient.CollateralDetAsync(null);
            }
            return true;
        }

        private void mClient_CollateralDetCompleted(object sender, FenraTo.SystemSupportProxy.CollateralDetCompletedEventArgs args)
        {
            #region END WAITING PROGRESS
            // Cleared before the error check, so loading ends on failure as well.
            IsLoading = false;
            #endregion

            mClient.CollateralDetCompleted -= new EventHandler<FenraTo.SystemSupportProxy.CollateralDetCompletedEventArgs>(mClient_CollateralDetCompleted);

            if (DeCompressor.ErrorHandle(args.Error, string.Empty, null))
            {
                // Only "99" produces a message; any other result passes silently.
                if(args.Result == "99")
                    MessageHelper.Show("Collateral Balance Successfully Transferred to New Year.");
            }
        }
        #endregion

        #endregion

        public string GetTitle()
        {
            return "Collateral Details";
        }

        public Control DefaultFocusableControl
        {
            get { return chkCollateral; }
        }

        public void Dispose()
        {
            // Aborts a pending call and detaches its handler before dropping the client and the
            // screen's control references.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.CollateralDetCompleted -= new EventHandler<FenraTo.SystemSupportProxy.CollateralDetCompletedEventArgs>(mClient_CollateralDetCompleted);
                mClient = null;
            }
            MainLayout = null;
            this.DataContext = null;
            this.Content = null;
            _CurrActionControl = null;
            ActControl = null;
            chkCollateral = null;
        }
    }
}
