/*
 * Collects hardware and operating-system details of the local machine through WMI queries into one
 * modSystemConfigure record, and sends that record to the system-support service when the user
 * clicks Configure. The record is also stamped with the current company, user and IP address. The
 * Loaded handler fills the record once and then enables the button. Each click creates a service
 * client, and that client's completion handler reports either the result or the error. The record
 * and the client are shared fields, and Dispose releases them along with the visual-tree
 * references.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.SystemSupportProxy;
using Model.SystemSupport;
using System.Management;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public partial class SystemConfig : BaseControl, IBaseControl
    {
        /// <summary>
        /// The single record that UpdateSystemConfig fills and every click sends as it stands;
        /// Dispose sets it to null.
        /// </summary>
        modSystemConfigure _SystemConfigure= new modSystemConfigure();
        /// <summary>
        /// Stays null until the first click, so the completion handler and Dispose rely on a click
        /// having happened before they use it.
        /// </summary>
        SystemSupportServiceClient _Proxy = null;

        public SystemConfig()
        {
            InitializeComponent();
            this.Loaded += SystemConfig_Loaded;
        }

        void SystemConfig_Loaded(object sender, RoutedEventArgs e)
        {
            // Detaching itself makes the WMI gathering run only once, even if the control is
            // loaded again later.
            this.Loaded -= SystemConfig_Loaded;
            _SystemConfigure.CFIRMNUMBER = CurrentCompany.Firmnumber;
            _SystemConfigure.COPERATOR = CurrentUser.Userid;
            _SystemConfigure.CIPADDRESS = CurrentUser.MyIpAddress;
            txtUserID.Text = CurrentUser.Userid;
            // This runs synchronously before the button is enabled. Failures inside are shown and
            // swallowed, so the button is still enabled even when the record is only partly
            // filled.
            UpdateSystemConfig();
            btnConfigure.IsEnabled = true;
        }



        private void btnConfigure_Click(object sender, RoutedEventArgs e)
        {
            // A fresh client is created on every click and kept in _Proxy so the completion
            // handler and Dispose can reach it.
            _Proxy = ServiceFactory.CreateSystemSupportClient();
            _Proxy.SetSystemConfigurationCompleted += new EventHandler<SetSystemConfigurationCompletedEventArgs>(_Proxy_SetSystemConfigurationCompleted);
            // The handler is attached before the call starts, so the completion cannot be missed;
            // the user state is null because the handler does not use it.
            _Proxy.SetSystemConfigurationAsync(_SystemConfigure, null);
        }

        #region UPDATE SYSTEM CONFIGURATION  -- > 17.09.2009
        /// <summary>
        /// Every query loops over all returned instances and assigns the fields on every pass.
        /// Where several instances come back (adapters, processors, disks, memory modules), the
        /// last one enumerated sets the value. A null property maps to an empty string or zero. Any
        /// exception skips all remaining queries and is shown through MessageHelper.
        /// </summary>
        private void UpdateSystemConfig()
        {
            try
            {
                // Only adapter configurations that have a DNS host name are returned. IPAddress
                // comes back as an array, and only its first element is kept.
                ManagementObjectSearcher searcher = new ManagementObjectSearcher("select * from Win32_NetworkAdapterConfiguration where DNSHostName is not null");
                using (searcher)
                {
                    foreach (ManagementObject info in searcher.Get())
                    {
                        object[] ip = (object[])info["IPAddress"];
                        if (ip != null)
                        {
                            // Indexing ip[0] assumes the array is non-empty whenever it is
                            // non-null.
                            _SystemConfigure.CDNSSERVERIPADDRESS = ip[0].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CDNSSERVERIPADDRESS = string.Empty;
                        }

                        if (info["MACAddress"] != null)
                        {
                            _SystemConfigure.CMACADDRESS = info["MACAddress"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CMACADDRESS = string.Empty;
                        }

                        if (info["Description"] != null)
                        {
                            _SystemConfigure.CNETWORKCARDDESCRIPTION = info["Description"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CNETWORKCARDDESCRIPTION = string.Empty;
                        }
                    }
                }

                // PROCESSOR SPEED
                using (ManagementObjectSearcher hzSearcher = new ManagementObjectSearcher("SELECT * FROM  Win32_Processor"))
                {
                    foreach (ManagementObject hzInfo in hzSearcher.Get())
                    {
                        if (hzInfo["MaxClockSpeed"] != null)
                        {
                            // WMI reports MaxClockSpeed in megahertz, so the value is stored
                            // without scaling.
                            _SystemConfigure.NPROCESSORSPEED = Convert.ToInt64(hzInfo["MaxClockSpeed"]);
                        }
                        else
                            _SystemConfigure.NPROCESSORSPEED = 0;
                    }
                }

                _SystemConfigure.CFLOPPYDRIVENO = "";

                //BIOS INFORMATION
                ManagementObjectSearcher searcher1 = new ManagementObjectSearcher("SELECT * FROM  Win32_BIOS");
                DateTime releaseDate;

                using (searcher1)
                {
                    foreach (ManagementObject info in searcher1.Get())
                    {
                        if (info["Version"] != null)
                        {
                            _SystemConfigure.CBIOSVERSION = info["Version"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CBIOSVERSION = string.Empty;
                        }

                        if (info["Manufacturer"] != null)
                        {
                            _SystemConfigure.CBIOSVENDOR = info["Manufacturer"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CBIOSVENDOR = string.Empty;
                        }

                        if (info["ReleaseDate"] != null)
                        {
                            // The first eight characters of the WMI datetime string are read as a
                            // four-digit year, a two-digit month and a two-digit day. When
                            // ReleaseDate is null, DBIOSDATE keeps whatever value it already had.
                            releaseDate = new DateTime(Convert.ToInt32(info["ReleaseDate"].ToString().Substring(0, 4)), Convert.ToInt32(info["ReleaseDate"].ToString().Substring(4, 2)), Convert.ToInt32(info["ReleaseDate"].ToString().Substring(6, 2)));
                            _SystemConfigure.DBIOSDATE = releaseDate;
                        }
                    }
                }

                // COMPUTER NAME
                using (ManagementObjectSearcher compName = new ManagementObjectSearcher("select * from Win32_ComputerSystem"))
                {
                    foreach (ManagementObject cName in compName.Get())
                    {
                        if (cName["Name"] != null)
                        {
                            _SystemConfigure.CCOMPUTERNAME = cName["Name"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CCOMPUTERNAME = string.Empty;
                        }
                    }
                }

                // OPERATING SYSTEM INFORMATION
                using (ManagementObjectSearcher osSearcher = new ManagementObjectSearcher("SELECT * FROM  Win32_OperatingSystem"))
                {
                    foreach (ManagementObject os in osSearcher.Get())
                    {
                        if (os["OSType"] != null)
                        {
                            _SystemConfigure.NOSTYPE = Convert.ToInt64(os["OSType"]);
                        }
                        else
                        {
                            _SystemConfigure.NOSTYPE = 0;
                        }

                        if (os["Version"] != null)
                        {
                        }
                        else
                        {
                            _SystemConfigure.NOSVERSION = 0;
                        }

                        if (os["BuildNumber"] != null)
                        {
                            _SystemConfigure.NOSBUILD = Convert.ToInt64(os["BuildNumber"]);
                        }
                        else
                        {
                            _SystemConfigure.NOSBUILD = 0; ;
                        }
                    }
                }

                // DISK DRIVE CAPACITY
                long driveSize = 0;
                searcher = new ManagementObjectSearcher("select * from Win32_DiskDrive");
                using (searcher)
                {
                    foreach (ManagementObject di in searcher.Get())
                    {
                        if (di["Size"] != null)
                        {
                            // Disks with a null Size leave driveSize at the previous disk's value,
                            // or at zero if none had one.
                            driveSize = Convert.ToInt64(di["Size"]);
                        }

                        if (di["MELVATORLogicalUnit"] != null)
                        {
                            // The property is used under its name as it stands; when it is null,
                            // the capacity is zero.
                            _SystemConfigure.NLOGICALDRIVECAPACITY = Convert.ToInt64(di["MELVATORLogicalUnit"]);
                        }
                        else
                        {
                            _SystemConfigure.NLOGICALDRIVECAPACITY = 0;
                        }
                    }
                }

                // Size is in bytes and is divided by 1024² to give mebibytes. Convert.ToInt64
                // rounds the double to the nearest whole number. For example, 500,107,862,016 /
                // 1,048,576 ≈ 476,940.4, which is stored as 476940.
                _SystemConfigure.NDRIVECAPACITY = Convert.ToInt64(driveSize / Math.Pow(1024, 2));
                _SystemConfigure.NCDROMPRESENT = 0;
                _SystemConfigure.NLARGEDISKSPACE = 0;

                // SERIALNUMBER - ASSETTAG - MOTHERBOARD
                searcher = new ManagementObjectSearcher("SELECT * FROM Win32_BaseBoard");
                using (searcher)
                {
                    foreach (ManagementObject mother in searcher.Get())
                    {
                        if (mother["SerialNumber"] != null)
                        {
                            _SystemConfigure.CMAINBOARDSERIALNO = mother["SerialNumber"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CMAINBOARDSERIALNO = string.Empty;
                        }

                        if (mother["Version"] != null)
                        {
                            _SystemConfigure.CMAINBOARDVERSION = mother["Version"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CMAINBOARDVERSION = string.Empty;
                        }

                        if (mother["Name"] != null)
                        {
                            _SystemConfigure.CMAINBOARDNAME = mother["Name"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CMAINBOARDNAME = string.Empty;
                        }

                        if (mother["Manufacturer"] != null)
                        {
                            _SystemConfigure.CMOTHERBOARDMANUFACTURER = mother["Manufacturer"].ToString();
                        }
                        else
                        {
                            _SystemConfigure.CMOTHERBOARDMANUFACTURER = string.Empty;
                        }
                    }

                    // This memory query sits inside the baseboard using block, so it runs while
                    // that searcher is still undisposed.
                    using (ManagementObjectSearcher memSearcher = new ManagementObjectSearcher("select * from Win32_PhysicalMemory"))
                    {
                        foreach (ManagementObject MemInfo in memSearcher.Get())
                        {
                            if (MemInfo["Capacity"] != null)
                            {
                                // Capacity is in bytes and is divided by 1024 once if it is at
                                // least 1024. For example, 8,589,934,592 becomes 8,388,608. Only
                                // the last module enumerated counts, because each pass overwrites
                                // the value.
                                _SystemConfigure.NMEMORYSIZE = Convert.ToInt64(MemInfo["Capacity"]);
                                if (_SystemConfigure.NMEMORYSIZE >= 1024)
                                    _SystemConfigure.NMEMORYSIZE = _SystemConfigure.NMEMORYSIZE / 1024;
                            }
                            else
                            {
                                _SystemConfigure.NMEMORYSIZE = 0;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {                
                MessageHelper.Show(ex);
            }
        }

        #endregion

        void _Proxy_SetSystemConfigurationCompleted(object sender, SetSystemConfigurationCompletedEventArgs e)
        {
            // Unhooking here means a later call on the same client would not trigger this handler
            // again.
            _Proxy.SetSystemConfigurationCompleted -= new EventHandler<SetSystemConfigurationCompletedEventArgs>(_Proxy_SetSystemConfigurationCompleted);
            // ErrorHandle decides the outcome. When it returns true, the service's result message
            // is shown; when it returns false, the error is shown.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                MessageHelper.Show(e.Result);
            else
                MessageHelper.Show(e.Error);
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "System Configuration";
        }

        public Control DefaultFocusableControl
        {
            // Returning null means no control is named for initial focus.
            get { return null; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// If a click created a client, Dispose unhooks and aborts it first, then drops the record,
        /// the button handler and the visual references. After this the control cannot gather or
        /// send again.
        /// </summary>
        public new void Dispose()
        {
            if (_Proxy != null)
            {
                _Proxy.SetSystemConfigurationCompleted -= new EventHandler<SetSystemConfigurationCompletedEventArgs>(_Proxy_SetSystemConfigurationCompleted);
                _Proxy.Abort();
                _Proxy = null;
            }

            _SystemConfigure = null;
            btnConfigure.Click -= new RoutedEventHandler(btnConfigure_Click);
            btnConfigure = null;
            txtUserID = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion

    }    
}
