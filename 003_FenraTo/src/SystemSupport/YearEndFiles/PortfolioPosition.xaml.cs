/*
 * Runs the year-end transfer of portfolio positions from the previous financial year into the
 * current one. On construction the control loads the exchange list into the Transfer To Exchange
 * combo and asks the addon service whether the user may use the OK action. OK validates the
 * inputs, confirms the year pair, starts the transfer on the report progress client and then
 * listens on ServiceFactory's static progress event. A status carrying a file name triggers a zip
 * request on the report data client, whose result the user can save and open; Dispose unhooks the
 * handlers and aborts the clients.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using AppControls;
using DevExpress.Xpf.Editors;
using FenraTo.AddonProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.SystemSupportProxy;
using Model;

namespace FenraTo.SystemSupport.YearEndFiles
{
    /// <summary>
    /// Interaction logic for PortfolioPosition.xaml
    /// </summary>
    public partial class PortfolioPosition : BaseControl, IBaseControl
    {
        /// <summary>
        /// Client for the exchange list request; OkClick replaces it with a fresh client when a
        /// transfer starts, and Dispose aborts whichever one is current.
        /// </summary>
        SystemSupportServiceClient sobject = null;
        /// <summary>
        /// Created per transfer in OkClick; only its completion event is handled here, while status
        /// updates arrive through ServiceFactory's static event.
        /// </summary>
        private ReportProgressServiceClient _ReportProgressDuplexProxy = null;

        /// <summary>
        /// My report service client
        /// </summary>
        private MyServiceClient _ReportDataProxy = null;
        /// <summary>
        /// Addon client used once for the role check; its handler detaches itself after the first
        /// reply.
        /// </summary>
        AddonServiceClient loSrvAddon = null;
        /// <summary>
        /// Both service calls are asynchronous, so the constructor returns with IsLoading still
        /// set; the exchange reply clears it, and the OK button's enabled state is set only when
        /// the role reply arrives.
        /// </summary>
        public PortfolioPosition()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = navCrud;
            // Initialized here so Dispose can call Clear even when the exchange request reports an
            // error, since DeCompressor.Execute is then never reached.
            _listExchanges = new List<getExchangemaster>();
            // The delegates return true whatever OkClick or InfoClick does.
            navCrud.OkFunc = delegate { OkClick(); return true; };
            navCrud.InfoFunc = delegate { InfoClick(); return true; };
            sobject = ServiceFactory.CreateSystemSupportClient();
            IsLoading = true;
            sobject.getExchangeSecurityCodeCompleted += new EventHandler<getExchangeSecurityCodeCompletedEventArgs>(sobject_getExchangeSecurityCodeCompleted);
            sobject.getExchangeSecurityCodeAsync(null);
            ShortCutBind();
            CheckRole();
        }

        private void CheckRole()
        {
            loSrvAddon = ServiceFactory.CreateAddonServiceClient();
            loSrvAddon.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(loSrvAddon_GetRolesDetailsCompleted);
            // Only the first element of the reply is read, as a boolean granting access to this
            // option.
            loSrvAddon.GetRolesDetailsAsync("PORTFOLIOPOSITION", "", "", null);
        }

        private void loSrvAddon_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Removing a newly created delegate works because delegates compare equal by target
            // and method, so this detaches the handler added in CheckRole.
            loSrvAddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loSrvAddon_GetRolesDetailsCompleted);
            // The same converted value decides both whether OK is enabled and whether the denial
            // message is shown.
            navCrud.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
            if (!Convert.ToBoolean(e.Result[0]))
            {
                AppControls.MessageHelper.Show("You do not have rights to access this option");
            }
        }
        #region Shortcut key settings
        /// <summary>
        /// InfoClick
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Short Cut Bind 
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _tbllds = new List<tbllds>();
            // STr4 repeats the option code that CheckRole sends to the addon service.
            _tbllds.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "PORTFOLIOPOSITION" });
            ShortcutKeyInfo.FillGrid(_tbllds, true);
        }
        #endregion
        private void OkClick()
        {
            // The financial year is parsed before Validation runs, so it must be two integers
            // separated by a hyphen; for example "10-11" gives lnStYr 10 and lnEndYr 11, and the
            // prompt offers a transfer from 9-10.
            string[] loFinYr = CurrentCompany.FinancialYear.Split(new char[] { '-' });
            int lnStYr = Convert.ToInt32(loFinYr[0]);
            int lnEndYr = Convert.ToInt32(loFinYr[1]);
          
            if (Validation())
            {
                AppControls.ErrorWindow.Result _Result = AppControls.MessageHelper.Show("Would you like to Transfer Data from Financial Year " + (lnStYr - 1) + "-" + (lnEndYr - 1) + " to " + CurrentCompany.FinancialYear + " ? ", "Export Data", AppControls.MsgBoxBtnType.YesNo);
                // Loading is set before the answer is checked and cleared again in the No branch.
                IsLoading = true;
                if (_Result == ErrorWindow.Result.Yes)
                {
                    // The flipper timer runs until the zip reply, a failed transfer call or an
                    // error status stops it.
                    myFlipper.StartTimer();
                    sobject = ServiceFactory.CreateSystemSupportClient();
                    int ExchangeCode = Convert.ToInt32(ctxtTransferPosToSettle.Text);
                    int IsOnlyClient = Convert.ToInt32(chkExportOnlyPortClin.IsChecked);
                    string Criteria = ccboExportCriteria.Text;
                    string Exchange = ccboTransToExch.Text;
                    string GlPosCarFrwd = ccboGlobalPoscarryForward.Text;
                    string InterCodeCompare = System.Convert.ToString(chkInterCodeCompare.IsChecked);
                    bool file = chkOnlyFile.IsChecked.Value;
                    IsLoading = true;

                    _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                    // The static progress event is hooked before the transfer starts so no status
                    // update is missed. It is unhooked once a status carries a file name or an
                    // error description, or when the transfer call itself fails.
                    ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    _ReportProgressDuplexProxy.MyportfoliotransferCompleted += new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_MyportfoliotransferCompleted);
                    // Check boxes go to the service as 0 or 1 through Convert.ToInt32, except the
                    // only-file flag, which is passed as a bool; the settlement text must parse as
                    // an integer, because Validation only checks that it is non-empty.
                    _ReportProgressDuplexProxy.MyportfoliotransferAsync(Convert.ToInt32(ctxtTransferPosToSettle.Text), Convert.ToInt32(chkExportOnlyPortClin.IsChecked), ccboExportCriteria.Text, ccboTransToExch.Text, ccboGlobalPoscarryForward.Text, Convert.ToInt32(chkInterCodeCompare.IsChecked),file);
                }
                else
                {
                    myFlipper.StopTimer();
                    IsLoading = false;
                }
            }
            else
            {
                myFlipper.StopTimer();
                IsLoading = false;
            }
           
        }

        /// <summary>
        /// On success nothing is reset here, because the end of the transfer is reported through
        /// the progress status instead.
        /// </summary>
        private void _ReportProgressDuplexProxy_MyportfoliotransferCompleted(object sender, AsyncCompletedEventArgs e)
        {
            if (!DeCompressor.ErrorHandle(e.Error))
            {
                myFlipper.StopTimer();
                IsLoading = false;
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            }
        }
        #region PDF Status Receiver
        /// <summary>
        /// Pdfs the generated count received.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="PdfGeneratedCountReceivedEventArgs"/> instance containing the event data.</param>
        private void ServiceFactory_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            // Each status update resets the loading text, whatever the status holds.
            LoadingText = "Updating In Process";
            Model.ReportStatusByre _ReportStatus = e.ReportStatusn;
            // ClientDetails holds a serialized list of statuses; only the first entry is examined,
            // and a null or empty list leaves everything running until the next update.
            List<Model.ReportStatus> _Result = (List<Model.ReportStatus>)Serialization.Server.Deserialize(_ReportStatus.ClientDetails);
            if (_Result != null && _Result.Count > 0)
            {
                // A file name takes precedence over an error description; a status with neither
                // counts as still in progress and keeps the subscription.
                if (!string.IsNullOrWhiteSpace(_Result[0].FileName))
                {
                    // The timer keeps running here; it is stopped only when the zip reply arrives.
                    IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();

                    _ReportDataProxy.FiletoClszipCompleted += new EventHandler<ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
                    // The generated file name is sent back to the report service, and
                    // _ReportDataProxy_FiletoClszipCompleted handles the zipped content it
                    // returns.
                    _ReportDataProxy.FiletoClszipAsync(_Result[0].FileName, null);
                }
                else if (!string.IsNullOrWhiteSpace(_Result[0].ErrorDescription))
                {
                    myFlipper.StopTimer();
                    IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    AppControls.MessageHelper.Show(_Result[0].ErrorDescription);
                }
            }
        }
        #endregion
        private bool Validation()
        {
            // Checks stop at the first empty field, so only one message appears per click.
            if (string.IsNullOrEmpty(ccboTransToExch.Text))
            {
                AppControls.MessageHelper.Show("Transfer To Exchange cannot be left Empty.");
                return false;
            }
            else if (string.IsNullOrEmpty(ctxtTransferPosToSettle.Text))
            {
                AppControls.MessageHelper.Show("Transfer Position To Settlement cannot be left Empty.");
                return false;
            }
            return true;
        }
        List<getExchangemaster> _listExchanges = null;
        /// <summary>
        /// On success the combo binds to the returned list, using CODE as both the displayed and
        /// the stored value, and preselects the first exchange; loading ends whether or not the
        /// request succeeded.
        /// </summary>
        private void sobject_getExchangeSecurityCodeCompleted(object sender, getExchangeSecurityCodeCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listExchanges))
            {
                ccboTransToExch.ItemsSource = _listExchanges;
                ccboTransToExch.DisplayMember = "CODE";
                ccboTransToExch.ValueMember = "CODE"; ccboTransToExch.SelectedIndex = 0;
                IsLoading = false;
            }
            else IsLoading = false;
        }

        /// <summary>
        /// Handles the FiletoClszipCompleted event of the _ReportDataProxy control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.ReportDataProxy.FiletoClszipCompletedEventArgs"/> instance containing the event data.</param>
        void _ReportDataProxy_FiletoClszipCompleted(object sender, ReportDataProxy.FiletoClszipCompletedEventArgs e)
        {
            // The handler detaches itself first, and loading and the timer stop even when the
            // reply carries an error.
            _ReportDataProxy.FiletoClszipCompleted -= new EventHandler<ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
            IsLoading = false;
            myFlipper.StopTimer();
            
            if (DeCompressor.ErrorHandle(e.Error))
            {
                string msg = string.Empty;

                // The wording follows the only-file check box as it is when the reply arrives,
                // which may differ from the value sent with the transfer if it was changed in
                // between.
                if (chkOnlyFile.IsChecked == true)
                {
                    msg = "File Generate Successfully for ";
                }
                else
                {
                    msg = "Record Inserted Successfully Into ";
                }
                ErrorWindow.Result _Result = AppControls.MessageHelper.Show(msg + CurrentCompany.FinancialYear + " Would you like to download", "Confirmation", AppControls.MsgBoxBtnType.YesNo);
                if (_Result == ErrorWindow.Result.Yes)
                {
                    SaveFileDialog sfd = new SaveFileDialog();
                    sfd.DefaultExt = "*.Zip";
                    sfd.Filter = "All files (*.Zip)|*.Zip";
                    string strfilename = e.Result.ZipName;
                    // The server name keeps its base but swaps the extension, so "pos.txt" becomes
                    // "pos.zip"; a name without ".txt" is left unchanged.
                    strfilename = strfilename.Replace(".txt",".zip");
                    sfd.DefaultFileName = strfilename;
                    bool? screen = sfd.ShowDialog();

                    if (screen == true)
                    {
                        // The zip content from e.Result.ZipStream is written to the file chosen in
                        // the dialog, and the writer is closed before the file is opened.
                        System.IO.BinaryWriter writer = new System.IO.BinaryWriter(sfd.OpenFile());
                        writer.Write(e.Result.ZipStream);
                        writer.Close();
                        // Only pressing OK on this confirmation opens the saved archive through
                        // DeCompressor.UnZipFileOpen.
                        ErrorWindow.Result dialog = AppControls.MessageHelper.Show("File Downloaded Successfully ", "Export Completed", AppControls.MsgBoxBtnType.Button_Ok);
                        if (dialog == ErrorWindow.Result.Ok)
                            DeCompressor.UnZipFileOpen(sfd.FileName);
                    }
                }
            }
        }
        private void nchkExportCriteria_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Portfolio Position";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Focus goes to the settlement field, one of the two inputs Validation requires.
            get { return ctxtTransferPosToSettle; }
        }

        #endregion
        public void Dispose()
        {
            // The progress event is static, so its delegate keeps this control reachable until it
            // is unhooked; it is removed first in case a transfer is still running.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            if (_ReportProgressDuplexProxy != null)
                _ReportProgressDuplexProxy.MyportfoliotransferCompleted -= new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_MyportfoliotransferCompleted);
            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.FiletoClszipCompleted -= new EventHandler<ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
                // Each client is aborted and its handler removed before the reference is cleared.
                _ReportDataProxy.Abort();
                _ReportDataProxy = null;
            }

            if (sobject != null)
            {
                sobject.Abort();
                sobject.getExchangeSecurityCodeCompleted -= new EventHandler<getExchangeSecurityCodeCompletedEventArgs>(sobject_getExchangeSecurityCodeCompleted);
                sobject = null;
            }
            if (loSrvAddon != null)
            {
                loSrvAddon.Abort();
                loSrvAddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loSrvAddon_GetRolesDetailsCompleted);
                loSrvAddon = null;
            }

            _ReportProgressDuplexProxy = null;
            // Item sources are cleared so the released control no longer holds the bound lists.
            ccboExportCriteria.ItemsSource = null;
            ccboTransToExch.ItemsSource = null;
            ccboTransToExch.DisplayMember = ccboTransToExch.ValueMember = null;
            ccboGlobalPoscarryForward.ItemsSource = null;

            lytgExchange = null;

            ctxtTransferPosToSettle = null;
            chkExportOnlyPortClin = null;
            ccboExportCriteria = null;
            ccboTransToExch = null;
            layoutFlip= null;
            myFlipper = null;
            ccboGlobalPoscarryForward = null;
            chkInterCodeCompare = null;
            navCrud = null;
            DataContext = null;
            Content = null;

            lytgExchange = null;
            // _listExchanges is the list bound to ccboTransToExch, whose source was reset above,
            // and it is emptied before the reference is dropped.
            _listExchanges.Clear();
            _listExchanges = null;

            ctxtTransferPosToSettle = null;
            chkExportOnlyPortClin = null;
            ccboExportCriteria = null;
            
            layoutFlip= null;
            myFlipper = null;
            ccboGlobalPoscarryForward = null;
            chkInterCodeCompare = null;
            navCrud = null;
            chkOnlyFile = null;
        }
    }
}
