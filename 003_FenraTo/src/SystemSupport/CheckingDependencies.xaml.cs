/*
 * Runs a set of environment checks for the client and shows one status row per check in a grid.
 * The constructor builds six named rows, colours their status text by value, and ticks every check
 * box. Ticking or unticking a box flips its row between "Pending..." and "Not Selected" and shows
 * or hides the run button. A click sends the row list and the check flags to the system-support
 * service, starts the duplex and SEBI duplex callbacks, and runs the dependency-file and TCP port
 * checks locally. Each result handler finds its row by display name and writes its status and
 * message, so those names work as keys shared by every method. Dispose unhooks the handlers,
 * including those on static factory events, and releases the proxies and controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;
using System.Windows.Media.Animation;
using AppControls;
using System.Configuration;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using System.Collections.ObjectModel;
using FenraTo.SystemSupportProxy;
using System.ServiceModel;




namespace FenraTo.SystemSupport
{
    public partial class CheckingDependencies : BaseControl, IBaseControl
    {
        #region **************** PUBLIC PROPERTIES ****************
        /// <summary>
        /// Returning null means no control in this screen is offered for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region **************** VARIABLE DECLARATION ****************

        FenraTo.AddonProxy.AddonServiceClient _proxyaddon = null;
        /// <summary>
        /// Rows bound to the grid; every handler looks up its row here by cSettingOptionsName, so a
        /// name change must be made in all lookups at once.
        /// </summary>
        ObservableCollection<modCheckSettingOption> _SettingOptions = new ObservableCollection<modCheckSettingOption>();
        /// <summary>
        /// Created once in the constructor and reused on every click; its completed handler is
        /// attached per click and removed when it fires.
        /// </summary>
        SystemSupportServiceClient sysProxy = null;
        /// <summary>
        /// Created anew on each click that has the duplex check ticked.
        /// </summary>
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        FenraTo.DuplexServiceProxy.DuplexServiceClient _proxyDuplexSendMail = null;
        #endregion

        #region **************** PUBLIC METHODS ****************

        /// <summary>
        /// Events are wired and rows are built before the boxes are ticked at the end, so the
        /// handler already finds every row when it runs.
        /// </summary>
        public CheckingDependencies()
        {
            InitializeComponent();
            // This client must exist before any click, because the click handler attaches to it
            // without creating it.
            sysProxy = ServiceFactory.CreateSystemSupportClient();
            #region ****************INITIALIZE Events****************
            chkEmail.Checked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFDuplexService.Checked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFSebi.Checked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkFtpPath.Checked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkAppDependencies.Checked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkPortNo.Checked += new RoutedEventHandler(CheckBox_CheckStateChanged);

            chkEmail.Unchecked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFDuplexService.Unchecked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFSebi.Unchecked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkFtpPath.Unchecked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkAppDependencies.Unchecked += new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkPortNo.Unchecked += new RoutedEventHandler(CheckBox_CheckStateChanged);


            btnClickheretocheck.Click += new RoutedEventHandler(btnClickheretocheck_Click);
            #endregion
            // Uri throws if the application's Host string is not a valid absolute URI, which would
            // stop the control from being built.
            Uri _Wcfdomain = new System.Uri(((App)System.Windows.Application.Current).Host);
            _SettingOptions = new ObservableCollection<modCheckSettingOption>();
            // Each row starts as "Not Selected"; these names are the keys that
            // CheckBox_CheckStateChanged and the result handlers search for.
            _SettingOptions.Add(new modCheckSettingOption { cSettingOptionsName = "Ftp Path", cSettingOptionsStatus = "Not Selected", DomainHost = _Wcfdomain.Host });
            _SettingOptions.Add(new modCheckSettingOption { cSettingOptionsName = "Duplex Url", cSettingOptionsStatus = "Not Selected", DomainHost = _Wcfdomain.Host });
            _SettingOptions.Add(new modCheckSettingOption { cSettingOptionsName = "Email", cSettingOptionsStatus = "Not Selected", DomainHost = _Wcfdomain.Host });
            _SettingOptions.Add(new modCheckSettingOption { cSettingOptionsName = "Dependencies", cSettingOptionsStatus = "Not Selected", DomainHost = _Wcfdomain.Host });
            _SettingOptions.Add(new modCheckSettingOption { cSettingOptionsName = "Port No", cSettingOptionsStatus = "Not Selected", DomainHost = _Wcfdomain.Host });
            _SettingOptions.Add(new modCheckSettingOption { cSettingOptionsName = "SEBI Duplex", cSettingOptionsStatus = "Not Selected", DomainHost = _Wcfdomain.Host });
            // The four rules colour the status cell by exact text match, so any status string
            // written elsewhere must equal "Pending...", "Running...", "Failed" or "Ok" character
            // for character to keep its colour.
            grdatagrid.FormatConditions.Add(new DevExpress.Xpf.Grid.FormatCondition()
            {
                ValueRule = DevExpress.Xpf.Core.ConditionalFormatting.ConditionRule.Equal,
                Value1 = "Pending...",
                FieldName = "cSettingOptionsStatus",
                Format = new DevExpress.Xpf.Grid.ConditionalFormatting.Format
                {
                    Foreground = Brushes.Blue,
                    FontWeight = FontWeights.Bold
                }
            });
            grdatagrid.FormatConditions.Add(new DevExpress.Xpf.Grid.FormatCondition()
            {
                ValueRule = DevExpress.Xpf.Core.ConditionalFormatting.ConditionRule.Equal,
                Value1 = "Running...",
                FieldName = "cSettingOptionsStatus",
                Format = new DevExpress.Xpf.Grid.ConditionalFormatting.Format
                {
                    Foreground = Brushes.Purple,
                    FontWeight = FontWeights.Bold
                }
            });
            grdatagrid.FormatConditions.Add(new DevExpress.Xpf.Grid.FormatCondition()
            {
                ValueRule = DevExpress.Xpf.Core.ConditionalFormatting.ConditionRule.Equal,
                Value1 = "Failed",
                FieldName = "cSettingOptionsStatus",
                Format = new DevExpress.Xpf.Grid.ConditionalFormatting.Format
                {
                    Foreground = Brushes.Red,
                    FontWeight = FontWeights.Bold
                }
            });
            grdatagrid.FormatConditions.Add(new DevExpress.Xpf.Grid.FormatCondition()
            {
                ValueRule = DevExpress.Xpf.Core.ConditionalFormatting.ConditionRule.Equal,
                Value1 = "Ok",
                FieldName = "cSettingOptionsStatus",
                Format = new DevExpress.Xpf.Grid.ConditionalFormatting.Format
                {
                    Foreground = Brushes.Green,
                    FontWeight = FontWeights.Bold
                }
            });

            datagrid.ItemsSource = _SettingOptions;
            // The chained assignment ticks all six boxes; any box that was unticked raises
            // Checked, which sets its row to "Pending..." and shows the run button.
            chkEmail.IsChecked = chkWCFDuplexService.IsChecked = chkFtpPath.IsChecked = chkAppDependencies.IsChecked = chkPortNo.IsChecked = chkWCFSebi.IsChecked = true;

        }

        /// <summary>
        /// Returns the title of the screen.
        /// </summary>
        public string GetTitle()
        {
            return "Application Setting Checking";
        }

        /// <summary>
        /// This event is used to change the view of grid when the select or unselect any checkbox in setting option screen.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void CheckBox_CheckStateChanged(object sender, RoutedEventArgs e)
        {
            // The control's Name selects the row; a box with a name not listed here changes no row
            // but still affects the button visibility below.
            switch (((DevExpress.Xpf.Editors.CheckEdit)sender).Name)
            {

                case "chkFtpPath":
                    // Where and ToList take a snapshot before ForEach, so the statuses are set on
                    // a copy of the matching list rather than while enumerating the bound
                    // collection.
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Ftp Path").ToList().ForEach(s =>
                        s.cSettingOptionsStatus = chkFtpPath.IsChecked.Value ? "Pending..." : "Not Selected");
                    break;
                case "chkWCFDuplexService":
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Duplex Url").ToList().ForEach(s =>
                        s.cSettingOptionsStatus = chkWCFDuplexService.IsChecked.Value ? "Pending..." : "Not Selected");
                    break;
                case "chkWCFSebi":
                    _SettingOptions.Where(x => x.cSettingOptionsName == "SEBI Duplex").ToList().ForEach(s =>
                        s.cSettingOptionsStatus = chkWCFSebi.IsChecked.Value ? "Pending..." : "Not Selected");
                    break;

                case "chkEmail":
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Email").ToList().ForEach(s =>
                          s.cSettingOptionsStatus = chkEmail.IsChecked.Value ? "Pending..." : "Not Selected");
                    break;
                case "chkAppDependencies":
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Dependencies").ToList().ForEach(s =>
                        s.cSettingOptionsStatus = chkAppDependencies.IsChecked.Value ? "Pending..." : "Not Selected");
                    break;
                case "chkPortNo":
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Port No").ToList().ForEach(s =>
                        s.cSettingOptionsStatus = chkPortNo.IsChecked.Value ? "Pending..." : "Not Selected");
                    break;

            }
            // Ticking any box shows the button; the next test hides it only when no box is left
            // ticked.
            if (((DevExpress.Xpf.Editors.CheckEdit)sender).IsChecked.Value)
                btnClickheretocheck.Visibility = Visibility.Visible;
            // The SEBI term uses != false, so a null state on that box counts as ticked and keeps
            // the button visible.
            if (!(chkFtpPath.IsChecked.Value || chkEmail.IsChecked.Value || chkWCFDuplexService.IsChecked.Value || chkAppDependencies.IsChecked.Value || chkPortNo.IsChecked.Value || chkWCFSebi.IsChecked != false))
                btnClickheretocheck.Visibility = Visibility.Collapsed;
        }
        /// <summary>
        /// It is used to check the seletion option valid or not 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void btnClickheretocheck_Click(object sender, RoutedEventArgs e)
        {
            // Cleared only in sysProxy_getCheckSettingOptionsCompleted, so the loading state
            // covers the service call and not the duplex callbacks.
            IsLoading = true;
            bool lbFtpPath = chkFtpPath.IsChecked.Value;
            bool lbEmail = chkEmail.IsChecked.Value;
            // These four flags go to the service as false; the SEBI, dependency and port checks
            // run on the client instead, and the scheme check is never requested.
            bool lbWCFScheme = false;
            bool lbWCFDuplexService = chkWCFDuplexService.IsChecked.Value;
            bool lbWCFSebi = false;
            bool lbDependencies = false;
            bool lbPortNo = false;
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            // A new addon client is created on each click; the call is fire-and-forget, and its
            // completion is not handled here.
            _proxyaddon.OptionHistoryAsync("System Support", "Dependency Check - Click", 2686);
            // Attached on every click and detached inside the handler, so only one subscription is
            // active per round trip.
            sysProxy.getCheckSettingOptionsCompleted += new EventHandler<getCheckSettingOptionsCompletedEvenArgs>(sysProxy_getCheckSettingOptionsCompleted);
            // The whole row list goes to the service along with the flags; the reply is merged
            // back by row name.
            sysProxy.getCheckSettingOptionsAsync(_SettingOptions.ToList(), lbFtpPath, lbEmail, lbWCFScheme, lbWCFDuplexService, lbWCFSebi, lbDependencies, lbPortNo);
            if (lbWCFDuplexService)
            {
                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                // The event belongs to the static factory, so this subscription keeps the control
                // reachable until the handler or Dispose removes it.
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                // The callback result arrives through the static event above, not through this
                // proxy's own completed event.
                _ReportProgressDuplexProxy.CheckDuplexServiceAsync("Testing Duplex Service");
            }
            if (chkWCFSebi.IsChecked.GetValueOrDefault())
            {
                _proxyDuplexSendMail = ServiceFactorySEBI.CreateDuplexServiceClient();

                // Same pattern as the duplex check, using the SEBI factory's static event and its
                // own client.
                ServiceFactorySEBI.SendMailMergeStatusReceived += new ServiceFactorySEBI.SendMailMergeStatusRecd(proxy_SendMailMergeStatusReceived);
                _proxyDuplexSendMail.CheckDuplexServiceAsync("Testing Duplex Service");

            }
            // These flags are set only after the asynchronous calls are started, so the local
            // checks below run while the service calls are still in flight.
            if (chkAppDependencies.IsChecked.Value)
                lbDependencies = true;
            if (lbDependencies)
                checkDependencies();
            if (chkPortNo.IsChecked.Value)
                lbPortNo = true;
            // Runs on the calling thread and can block for up to 30 seconds while the connection
            // attempt waits.
            if (lbPortNo)
                checkport();
        }

        void proxy_SendMailMergeStatusReceived(object sender, ServiceFactorySEBI.SendMailMergeStatusReceivedEventArgs e)
        {
            // Removing the handler first makes it a one-shot handler: only the first status
            // message after a click updates the row.
            ServiceFactorySEBI.SendMailMergeStatusReceived -= new ServiceFactorySEBI.SendMailMergeStatusRecd(proxy_SendMailMergeStatusReceived);
            {
                // Success writes "Ok" and leaves any previous message on the row; failure stores
                // the error message followed by its stack trace.
                if (e.Error == null)
                {
                    _SettingOptions.Where(x => x.cSettingOptionsName == "SEBI Duplex").ToList().ForEach(s =>
                    {
                        s.cSettingOptionsStatus = "Ok";
                    });

                }
                else
                {
                    _SettingOptions.Where(x => x.cSettingOptionsName == "SEBI Duplex").ToList().ForEach(s =>
                    {
                        s.cSettingOptionsStatus = "Failed";
                        s.cSettingOptionsMessage = e.Error.Message + Environment.NewLine + e.Error.StackTrace;
                    });
                }
            }
        }

        /// <summary>
        /// It is used to check the port number is open or not.
        /// </summary>
        private void checkport()
        {
            try
            {

                // The using block disposes the client, which closes the socket opened by the test.
                using (var _TcpClient = new System.Net.Sockets.TcpClient())
                {
                    // The port is tested against the host part of the application's Host URI
                    // together with the company's NetTCPPort.
                    Uri _domain = new Uri(((App)System.Windows.Application.Current).Host);
                    var result = _TcpClient.BeginConnect(_domain.Host, CurrentCompany.NetTCPPort, null, null);
                    // WaitOne returns false if the connection has not finished within 30 seconds,
                    // and the row is then marked Failed.
                    var success = result.AsyncWaitHandle.WaitOne(new TimeSpan(0, 0, 30));
                    if (!success)
                        _SettingOptions.Where(x => x.cSettingOptionsName == "Port No").ToList().ForEach(s =>
                            s.cSettingOptionsStatus = "Failed");
                    // EndConnect rethrows any connection error, which the catch turns into a
                    // Failed status; when it returns normally, the next statement writes "Ok" over
                    // the row.
                    _TcpClient.EndConnect(result);
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Port No").ToList().ForEach(s =>
                        s.cSettingOptionsStatus = "Ok");

                }
            }
            catch (Exception _Exception)
            {
                // When there is an inner exception, its message and stack trace are added after
                // the outer ones, because the outer message alone may not show the socket error.
                if (_Exception.InnerException != null)
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Port No").ToList().ForEach(s =>
                     {
                         s.cSettingOptionsStatus = "Failed";
                         s.cSettingOptionsMessage = _Exception.Message + Environment.NewLine + _Exception.StackTrace + Environment.NewLine
                                               + _Exception.InnerException.Message + Environment.NewLine + _Exception.InnerException.StackTrace;
                     });
                else
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Port No").ToList().ForEach(s =>
                     {
                         s.cSettingOptionsStatus = "Failed";
                         s.cSettingOptionsMessage = _Exception.Message + Environment.NewLine + _Exception.StackTrace;
                     });
            }
        }

        /// <summary>
        /// It is used to check the dependent file is there in folder or not.
        /// </summary>
        void checkDependencies()
        {
            // Each name is checked relative to the application's base directory; the list has to
            // be kept in step with the files actually shipped.
            string[] _dependencyfiles = { "ChilkatDotNet4.dll", "AppControls.exe", "DevExpress.Charts.v17.2.Core.dll", "DevExpress.CodeParser.v17.2.dll", "DevExpress.Data.v17.2.dll", "DevExpress.Images.v17.2.dll", "DevExpress.Mvvm.v17.2.dll", "DevExpress.Office.v17.2.Core.dll", "DevExpress.Pdf.v17.2.Core.dll", "DevExpress.PivotGrid.v17.2.Core.dll", "DevExpress.Printing.v17.2.Core.dll", "DevExpress.RichEdit.v17.2.Core.dll", "DevExpress.RichEdit.v17.2.Export.dll", "DevExpress.Sparkline.v17.2.Core.dll", "DevExpress.Spreadsheet.v17.2.Core.dll", "DevExpress.Utils.v17.2.dll", "DevExpress.Utils.v17.2.UI.dll", "DevExpress.Xpf.Charts.v17.2.dll", "DevExpress.Xpf.CodeView.v17.2.dll", "DevExpress.Xpf.Controls.v17.2.dll", "DevExpress.Xpf.Core.v17.2.dll", "DevExpress.Xpf.Docking.v17.2.dll", "DevExpress.Xpf.DocumentViewer.v17.2.Core.dll", "devexpress.xpf.gauges.v17.2.dll", "DevExpress.Xpf.Grid.v17.2.Core.dll", "DevExpress.Xpf.Grid.v17.2.dll", "DevExpress.Xpf.Grid.v17.2.Extensions.dll", "DevExpress.Xpf.Layout.v17.2.Core.dll", "DevExpress.Xpf.LayoutControl.v17.2.dll", "DevExpress.Xpf.NavBar.v17.2.dll", "DevExpress.Xpf.Printing.v17.2.dll", "DevExpress.Xpf.Ribbon.v17.2.dll", "DevExpress.Xpf.RichEdit.v17.2.dll", "DevExpress.Xpf.Spreadsheet.v17.2.dll", "DevExpress.Xpf.Themes.DXStyle.v17.2.dll", "DevExpress.Xpf.Themes.HybridApp.v17.2.dll", "DevExpress.Xpf.Themes.LightGray.v17.2.dll", "DevExpress.Xpf.Themes.MetropolisDark.v17.2.dll", "DevExpress.Xpf.Themes.MetropolisLight.v17.2.dll", "DevExpress.Xpf.Themes.Office2007Black.v17.2.dll", "DevExpress.Xpf.Themes.Office2007Blue.v17.2.dll", "DevExpress.Xpf.Themes.Office2007Silver.v17.2.dll", "DevExpress.Xpf.Themes.Office2010Black.v17.2.dll", "DevExpress.Xpf.Themes.Office2010Blue.v17.2.dll", "DevExpress.Xpf.Themes.Office2010Silver.v17.2.dll", "DevExpress.Xpf.Themes.Office2013.v17.2.dll", "DevExpress.Xpf.Themes.Office2013DarkGray.v17.2.dll", "DevExpress.Xpf.Themes.Office2013LightGray.v17.2.dll", "DevExpress.Xpf.Themes.Office2016Black.v17.2.dll", "DevExpress.Xpf.Themes.Office2016BlackSE.v17.2.dll", "DevExpress.Xpf.Themes.Office2016Colorful.v17.2.dll", "DevExpress.Xpf.Themes.Office2016ColorfulSE.v17.2.dll", "DevExpress.Xpf.Themes.Office2016DarkGraySE.v17.2.dll", "DevExpress.Xpf.Themes.Office2016White.v17.2.dll", "DevExpress.Xpf.Themes.Office2016WhiteSE.v17.2.dll", "DevExpress.Xpf.Themes.Seven.v17.2.dll", "DevExpress.Xpf.Themes.TouchlineDark.v17.2.dll", "DevExpress.Xpf.Themes.VS2010.v17.2.dll", "DevExpress.Xpf.Themes.VS2017Blue.v17.2.dll", "DevExpress.Xpf.Themes.VS2017Dark.v17.2.dll", "DevExpress.Xpf.Themes.VS2017Light.v17.2.dll", "DevExpress.XtraCharts.v17.2.dll", "DevExpress.XtraEditors.v17.2.dll", "DevExpress.XtraGauges.v17.2.Core.dll", "DevExpress.XtraPrinting.v17.2.dll", "DevExpress.XtraReports.v17.2.dll", "DevExpress.XtraReports.v17.2.Extensions.dll", "DevExpress.Docs.v17.2.dll" };
            string _errline = string.Empty;
            foreach (var item in _dependencyfiles)
            {
                // Plain concatenation relies on BaseDirectory ending with a directory separator.
                if (!System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory + item))
                    _errline += item + Environment.NewLine;
            }
            // An empty error string means every listed file was found.
            if (string.IsNullOrWhiteSpace(_errline))
                _SettingOptions.Where(x => x.cSettingOptionsName == "Dependencies").ToList().ForEach(s => s.cSettingOptionsStatus = "Ok");
            else
                _SettingOptions.Where(x => x.cSettingOptionsName == "Dependencies").ToList().ForEach(s =>
                {
                    s.cSettingOptionsStatus = "Failed";
                    s.cSettingOptionsMessage = _errline;
                });
        }

        /// <summary>
        /// This event is used to update the duplex url datagrid's cell values.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ServiceFactory_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            // One-shot: the handler detaches from the static event before handling it, so later
            // duplex messages no longer reach this control.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            {
                if (e.Error == null)
                {
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Duplex Url").ToList().ForEach(s =>
                    {
                        s.cSettingOptionsStatus = "Ok";
                        // ClientDetails is a byte array and is shown as UTF-8 text in the message
                        // column.
                        s.cSettingOptionsMessage = System.Text.Encoding.UTF8.GetString(e.ReportStatusn.ClientDetails);
                    });

                }
                else
                {
                    // On error, the message and the stack trace are joined by a newline into the
                    // row message.
                    _SettingOptions.Where(x => x.cSettingOptionsName == "Duplex Url").ToList().ForEach(s =>
                    {
                        s.cSettingOptionsStatus = "Failed";
                        s.cSettingOptionsMessage = e.Error.Message + Environment.NewLine + e.Error.StackTrace;
                    });
                }
            }
        }

        /// <summary>
        /// This event is used to update the setting details in setting options datagrid.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void sysProxy_getCheckSettingOptionsCompleted(object sender, getCheckSettingOptionsCompletedEvenArgs e)
        {
            // Cleared before the error checks, so the loading state ends even when the call fails
            // or returns no rows.
            IsLoading = false;
            sysProxy.getCheckSettingOptionsCompleted -= new EventHandler<getCheckSettingOptionsCompletedEvenArgs>(sysProxy_getCheckSettingOptionsCompleted);
            System.Collections.Generic.List<modCheckSettingOption> _Items = new System.Collections.Generic.List<modCheckSettingOption>();
            // Rows are updated only when ErrorHandle returns true and Execute yields the list;
            // otherwise the grid keeps its current statuses.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<System.Collections.Generic.List<modCheckSettingOption>>(e.Result, out _Items, true, "", ""))
                {
                    // A null or empty reply shows a message box instead of changing the rows.
                    if (_Items != null && _Items.Count > 0)
                    {
                        foreach (var item in _Items)
                        {
                            // "Duplex Url" and "Dependencies" are skipped because the duplex
                            // callback and checkDependencies own those rows; every other returned
                            // row overwrites the local status and message of the row with the same
                            // name.
                            if (item.cSettingOptionsName != "Duplex Url")
                                if (item.cSettingOptionsName != "Dependencies")
                                    _SettingOptions.Where(x => x.cSettingOptionsName == item.cSettingOptionsName).ToList().ForEach(s =>
                                    {
                                        s.cSettingOptionsStatus = item.cSettingOptionsStatus;
                                        s.cSettingOptionsMessage = item.cSettingOptionsMessage;
                                    });
                        }
                    }
                    else
                        MessageBox.Show("Details does not exist", "Error");
                }
            }
        }

        #region " Dispose "

        /// <summary>
        /// Dispose user Dispose method.
        /// </summary>
        public void Dispose()
        {
            #region SET PROPERTY VALUES TO NULL

            // Abort closes each channel at once without waiting for calls still in flight.
            if (_proxyaddon != null)
            {
                _proxyaddon.Abort();
                _proxyaddon = null;
            }
            if (sysProxy != null)
            {
                // Removing with a new delegate works because delegates compare equal when target
                // and method match.
                sysProxy.getCheckSettingOptionsCompleted -= new EventHandler<getCheckSettingOptionsCompletedEvenArgs>(sysProxy_getCheckSettingOptionsCompleted);
                sysProxy.Abort();
                sysProxy = null;
            }
            // Unhooking from the static factory events matters most, since a handler left on them
            // would keep this control alive and let a late callback touch a disposed control.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            ServiceFactorySEBI.SendMailMergeStatusReceived -= new ServiceFactorySEBI.SendMailMergeStatusRecd(proxy_SendMailMergeStatusReceived);
            // Clearing before nulling also empties any grid still bound to the collection.
            if (_SettingOptions != null)
            {
                _SettingOptions.Clear();
                _SettingOptions = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy = null;
            }

            #endregion
            #region UNBINDINGTHE GRID AND EVENT LISTENERS AND SET TO NULL

            // The grid is unbound before its references are dropped; after this, any handler that
            // reaches the grid would find it null, so every event must already be detached.
            datagrid.Columns.Clear();
            datagrid.ItemsSource = null;
            datagrid = null;
            grdatagrid = null;

            #region BINDING BUTTON CLICK
            btnClickheretocheck.Click -= new RoutedEventHandler(btnClickheretocheck_Click);
            btnClickheretocheck = null;
            #endregion
            #region BINDING CHECKEDIT EVENTS REMOVED AND SET THE CHECKEDIT TO NULL
            // Each check box's Checked and Unchecked handlers are removed before the field is
            // nulled, mirroring the wiring done in the constructor.
            chkAppDependencies.Checked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkAppDependencies.Unchecked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkEmail.Checked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkEmail.Unchecked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkFtpPath.Checked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkFtpPath.Unchecked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkPortNo.Checked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkPortNo.Unchecked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFDuplexService.Checked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFDuplexService.Unchecked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFSebi.Checked -= new RoutedEventHandler(CheckBox_CheckStateChanged);
            chkWCFSebi.Unchecked -= new RoutedEventHandler(CheckBox_CheckStateChanged);

            this.chkWCFSebi = null;
            this.chkWCFDuplexService = null;
            this.chkPortNo = null;
            this.chkFtpPath = null;
            this.chkEmail = null;
            this.chkAppDependencies = null;

            #endregion

            #endregion

            #region Disposing the User Control

            // Dropping DataContext and Content releases the visual tree, so the control cannot be
            // shown again after Dispose.
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;

            #endregion

        }


    }

    #endregion;


}


#endregion
