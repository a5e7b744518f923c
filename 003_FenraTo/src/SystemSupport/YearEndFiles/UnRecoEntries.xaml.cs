/*
 * Screen that sends a voucher series to the system-support service and shows a message when the
 * service answers with its success code. The constructor loads the markup, hands the action bar to
 * the base control and wires its Ok and Info buttons. Ok starts an asynchronous call, and its
 * completion handler clears the loading state and unhooks itself. Dispose aborts any client still
 * held and drops the control references.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.SystemSupportProxy;
using DevExpress.Xpf.Grid;
using System.CodeDom.Compiler;
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Printing;

using DevExpress.XtraReports.UI;
using TalteTra;
using Model;

namespace FenraTo.SystemSupport.YearEndFiles
{
    public partial class UnRecoEntries : BaseControl, IBaseControl
    {
        SystemSupportServiceClient mClient = null;

        public UnRecoEntries()
        {
            // This call must come first, because ActControl and txtVoucherSer are only set once
            // the markup is loaded.
            InitializeComponent();
            _CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
        }

        public void ActionControl()
        {
            ActControl.OkFunc = new Func<bool>(Ok_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
        }

        bool Info_Click()
        {
            base.ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Builds two rows for the shortcut-help grid; the list is only needed for the FillGrid
        /// call.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> liSh = new List<tbllds>();
            liSh.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "ALDERIACLIENTSEBICOMPLIANCE" });
            liSh.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok",STr4 = "CMSRECEIPTREQUEST" });
            ShortcutKeyInfo.FillGrid(liSh,false);
            liSh = null;
           
        }

        /// <summary>
        /// Returns true as soon as the request is sent, and the outcome arrives later in
        /// mClient_UnRecoEntriesCompleted. Each press creates a new client in mClient, so Dispose
        /// only reaches the most recent one.
        /// </summary>
        bool Ok_Click()
        {
            base.IsLoading = true;

            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.UnRecoEntriesCompleted += new EventHandler<UnRecoEntriesCompletedEventArgs>(mClient_UnRecoEntriesCompleted);
            mClient.UnRecoEntriesAsync(txtVoucherSer.Text.Trim(), null);
           
           
            return true;
        }

        private void txtVoucherSer_KeyUp(object sender, KeyEventArgs e)
        {
            // Keeps the field upper case as the user types, so Ok_Click sends the typed series in
            // upper case.
            txtVoucherSer.Text = txtVoucherSer.Text.ToString().ToUpper();
        }

        void mClient_UnRecoEntriesCompleted(object sender, UnRecoEntriesCompletedEventArgs e)
        {
            // Loading is cleared and the handler is removed from the client that raised the event
            // before the result is checked, so both happen even when the call failed.
            base.IsLoading = false;
            ((SystemSupportServiceClient)sender).UnRecoEntriesCompleted -= new EventHandler<UnRecoEntriesCompletedEventArgs>(mClient_UnRecoEntriesCompleted);
            
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // Only the result "99" produces a message; any other result ends here without one.
                if (e.Result == "99")
                {
                    MessageHelper.Show("Successfully Completed");
                }
            }
        }

        public string GetTitle()
        {
            return "UnReconciled Entries";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return txtVoucherSer; }
        }

        /// <summary>
        /// Aborts the client still held, then removes the handlers and clears the references so the
        /// screen's parts can be released.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.UnRecoEntriesCompleted -= new EventHandler<UnRecoEntriesCompletedEventArgs>(mClient_UnRecoEntriesCompleted);
                mClient = null;
            }
            this.txtVoucherSer.KeyUp -= new KeyEventHandler(txtVoucherSer_KeyUp);
            _CurrActionControl = null;
            this.MainLayout = null;
            this.DataContext = null;
            this.Content = null;
            this.ActControl = null;
            this.txtVoucherSer = null;
        }
    }
}
