/*
 * Controls which ribbon and menu items the signed-in user can see or use, and handles session
 * timeout and logout for the menu page. DisableMenu switches off every BarManager1 item whose name
 * starts with "br". EnableClientMenu, VisibleMemu and DisbleBranchMenu then turn selected items or
 * whole submenus on or off, depending on app.lcLicVal, the user id and Helper checks.
 * MenuLevelSecurity asks the DayToDay service for menu rights asynchronously. SetCurrTime drives
 * an idle timer that calls SessionOut, which tears down open forms and shows the login box again.
 * SendErrorMail uploads the user's error log and deletes it once the upload succeeds.
 */
using System;
using System.ComponentModel;
using System.Reflection;
using System.Security.Cryptography;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Serialization;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using System.ServiceModel;
using System.IO;
using DevExpress.Data;
using Model;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Threading;
using System.Text;
using System.Security.Principal;
using System.Security.Cryptography.Xml;
using Microsoft.Win32;
using DevExpress.XtraReports.UI;
using DevExpress.Mvvm.UI;
using DevExpress.Mvvm;
using DevExpress.Xpf.Printing;


namespace FenraTo
{
    public partial class MenuPage : UserControl
    {
        /// <summary>
        /// Only disables items and never re-enables them. Both branches also need
        /// CurrentUser.OleClass to be true. Under GSS-000001 it switches off bsItmMain and 35
        /// individual items. Under CUB-000001 it switches off 7 items, all of which are also in the
        /// GSS-000001 list.
        /// </summary>
        private void DisbleBranchMenu()
        {
            if (app.lcLicVal == "GSS-000001" && CurrentUser.OleClass)
            {
                bsItmMain.IsEnabled = false;
                brPersonalAd2021.IsEnabled = false;
                brPersonalAd2022.IsEnabled = false;
                brPersonalAd2023.IsEnabled = false;
                brPersonalAd2024.IsEnabled = false;
                brPersonalAd2025.IsEnabled = false;
                brPersonalAd2026.IsEnabled = false;
                brPersonalAd2027.IsEnabled = false;
                brPersonalAd2028.IsEnabled = false;
                brPersonalAd2029.IsEnabled = false;
                brPersonalAd2036.IsEnabled = false;
                brPersonalAd2039.IsEnabled = false;
                brPersonalAd2045.IsEnabled = false;
                brPersonalAd2061.IsEnabled = false;
                brPersonalAd2063.IsEnabled = false;
                brPersonalAd2381.IsEnabled = false;
                brPersonalAd2031.IsEnabled = false;
                brPersonalAd2210.IsEnabled = false;
                brGeneralMas2315.IsEnabled = false;
                brPersonalAd2211.IsEnabled = false;
                brPersonalAd2189.IsEnabled = false;
                brPersonalAd2390.IsEnabled = false;
                brPersonalAd2221.IsEnabled = false;
                brPersonalAd2391.IsEnabled = false;
                brInspection2756.IsEnabled = false;
                brClientMast2095.IsEnabled = false;
                brClientMast2115.IsEnabled = false;
                brClientMast1461.IsEnabled = false;
                brPersonalAd2222.IsEnabled = false;
                brPersonalAd2392.IsEnabled = false;
                brPersonalAd2393.IsEnabled = false;
                brSystemSupp2402.IsEnabled = false;
                brSystemSupp2403.IsEnabled = false;
                brSystemSupp2155.IsEnabled = false;
                brSystemSupp2401.IsEnabled = false;
                brPersonalAd2404.IsEnabled = false;
            }
            if (app.lcLicVal == "CUB-000001" && CurrentUser.OleClass)
            {
                brClientMast2095.IsEnabled = false;
                brClientMast2115.IsEnabled = false;
                brClientMast1461.IsEnabled = false;
                brInspection2756.IsEnabled = false;
                brSystemSupp2402.IsEnabled = false;
                brSystemSupp2403.IsEnabled = false;
                brSystemSupp2155.IsEnabled = false;
            }
        }

        /// <summary>
        /// Re-runs the theme item handler whenever the application theme changes. It passes null
        /// for both sender and event args, so that handler cannot rely on either argument when
        /// reached this way.
        /// </summary>
        private void ThemeManager_ActualApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
                Theme_ItemClick(null,null);
        }

        /// <summary>
        /// Steps run in order: notify the server, close and forget every open document panel, reset
        /// user settings, hide the logged-in chrome, and put a fresh login control into layFirm.
        /// The login control is added only after layFirm.Children is cleared, so it ends up as the
        /// sole child.
        /// </summary>
        private void SessionOut()
        {
            // A new add-on client is created just for this call. It is aborted and dropped
            // straight after the asynchronous logout request is issued.
            AddonProxy.AddonServiceClient loAddService = ServiceFactory.CreateAddonServiceClient();
            loAddService.LogoutAsync(((App)App.Current).gcUserid);
            loAddService.Abort();
            loAddService = null;

            DocumentPanel[] loAllFormsArray = GetAllForms();
            CloseAllForms(loAllFormsArray);

            // Clears the tracking list once the panels are closed, so later code does not see
            // forms that no longer exist.
            CurrActiveForms.Clear();

            UserConfigSettings.ReInitialize();

            // Chained assignment gives the same Hidden value to all five elements, hiding the
            // spreadsheet, shortcut and login-detail images and the top dock until the next login.
            imgSpreadsheet.Visibility = imgShortCutMenu.Visibility = imglogindetailMenu.Visibility = TopDockControl.Visibility = imglogindetail.Visibility = Visibility.Hidden;
            layFirm.Children.Clear();
            layFirm.Visibility = Visibility.Visible;

            LoginWindow lop = new LoginWindow(this, true, true);
            // The logout button is hidden because this login box appears when no user is signed
            // in.
            lop.LoginBox.btn_LogOut.Visibility = System.Windows.Visibility.Hidden; 
            var grid = AppControls.MyMethods.FindChild<Grid>(lop, "LayoutRoot1");

            // A transparent background and a 100-unit left margin let the login box sit over
            // layFirm without covering it.
            lop.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
            lop.PageStack.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            lop.Margin = new Thickness(100, 0, 0, 0);
            layFirm.Children.Add(lop);
        }

        /// <summary>
        /// Each call builds and starts its own DispatcherTimer. Ticks run on the UI dispatcher, so
        /// SessionOut can touch controls directly. For example, with SessionLimit 600 and no input
        /// resetting SessionTime, logout happens on about the 600th one-second tick. A SessionLimit
        /// of zero or less never triggers logout.
        /// </summary>
        private void SetCurrTime()
        {
            DispatcherTimer _Timer = new DispatcherTimer();
            try
            {
                _Timer.Interval = TimeSpan.FromSeconds(1);
                _Timer.Tick += (s, e) =>
                {
                    // Idle seconds against the server's session limit; mouse and keys reset the
                    // count. At the limit the user is logged out once.
                    if (SessionLimit > 0 && ++SessionTime >= SessionLimit)
                    {
                        // Stopping before SessionOut keeps later ticks from repeating the logout
                        // while the login box is shown.
                        _Timer.Stop();
                        SessionOut();
                    }
                };
                 
            }
            catch
            {

            }
            _Timer.Start();
        }

        /// <summary>
        /// Sets IsVisible to true on every item link in seven submenus, from bsItmM2d to
        /// bsItmGenUtl. It does not change IsEnabled, so a link disabled elsewhere stays shown but
        /// unusable.
        /// </summary>
        private void VisibleMemu()
        {
            BarItemLinkBase lobartemLink;
            foreach (BarItemLinkBase item3 in bsItmM2d.ItemLinks)
            {
                lobartemLink = item3;
                lobartemLink.IsVisible = true;
            }
            foreach (BarItemLinkBase item2 in bsItmD2d1.ItemLinks)
            {
                lobartemLink = item2;
                lobartemLink.IsVisible = true;
            }
            foreach (BarItemLinkBase item1 in bsItmQuanevoData.ItemLinks)
            {
                lobartemLink = item1;
                lobartemLink.IsVisible = true;
            }
            foreach (BarItemLinkBase item in bsItmMain1.ItemLinks)
            {
                lobartemLink = item;
                lobartemLink.IsVisible = true;
            }
            foreach (BarItemLinkBase item in bsItmMis.ItemLinks)
            {
                lobartemLink = item;
                lobartemLink.IsVisible = true;
            }
            foreach (BarItemLinkBase item in bsItmSysSup.ItemLinks)
            {
                lobartemLink = item;
                lobartemLink.IsVisible = true;
            }

            foreach (BarItemLinkBase item in bsItmGenUtl.ItemLinks)
            {
                lobartemLink = item;
                lobartemLink.IsVisible = true;
            }
        }

        /// <summary>
        /// Runs only when Log\Error_&lt;user id&gt;.log exists under the application base
        /// directory. The user's log, the user id and the optional AppControl log are each turned
        /// into UTF-8 memory streams. These are combined by lWrapper.CreateToMemoryStream under the
        /// name LDSendEmail and uploaded in chunks to ErrorMailService.svc.
        /// </summary>
        private void SendErrorMail()
        {
            StringBuilder lsbErrLog = new StringBuilder();
            var lWrapper = new Wrapper();
            string lsFileContents=string.Empty;
            MemoryStream loMemErrHist= new MemoryStream();
            string lcFile = AppDomain.CurrentDomain.BaseDirectory + "\\Log\\Error_" + CurrentUser.Userid + ".log";
            if (System.IO.File.Exists(lcFile))
            {
                string lcFileErr = AppDomain.CurrentDomain.BaseDirectory + "\\Log\\Error_AppControl.log";
                // Starts as an empty stream, so an empty stream is passed for the AppControl part
                // when Error_AppControl.log does not exist.
                MemoryStream lomemstrm= new MemoryStream();
                if (System.IO.File.Exists(lcFileErr))
                {
                    using (var pStreamReader = new StreamReader(lcFileErr))
                    {
                        lsFileContents = pStreamReader.ReadToEnd();
                        byte[] byteArray = Encoding.UTF8.GetBytes(lsFileContents);
                        MemoryStream stream = new MemoryStream(byteArray);
                        StreamReader reader = new StreamReader(stream);
                        lsFileContents = reader.ReadToEnd();
                        lomemstrm = new MemoryStream(Encoding.UTF8.GetBytes(lsFileContents));
                    }
                }

                using (var pStreamReader = new StreamReader(lcFile))
                {
                    lsFileContents = pStreamReader.ReadToEnd();
                    byte[] byteArray = Encoding.UTF8.GetBytes(lsFileContents);
                    MemoryStream stream = new MemoryStream(byteArray);
                    StreamReader reader = new StreamReader(stream);
                    lsFileContents = reader.ReadToEnd();
                    dynamic loMemErr = new MemoryStream(Encoding.UTF8.GetBytes(lsFileContents));
                    dynamic loMemUser = new MemoryStream(Encoding.UTF8.GetBytes(CurrentUser.Userid));
                    loMemErrHist = lWrapper.CreateToMemoryStream("LDSendEmail", loMemErr, loMemUser, lomemstrm);
                    GarnoTo mGarnoTo = new GarnoTo("../Services/ErrorMailService.svc");
                    // A new GarnoTo is created and subscribed on each call. The log is deleted
                    // only in the completion handler, not here.
                    mGarnoTo.UploadCompleted += new GarnoTo._UploadEventArgs(mGarnoTo_UploadCompleted);
                    mGarnoTo.UploadFileChunk(loMemErrHist, "LDSendEmail");
                    stream.Close();
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Deletes the user's error log only when the upload reports success. After a failed upload
        /// the file stays, so a later SendErrorMail call sends it again.
        /// </summary>
        private void mGarnoTo_UploadCompleted(object sender, UploadEventArgs e) 
        {
            if (e.IsFileUploaded)
            {
                string lcFile = AppDomain.CurrentDomain.BaseDirectory + "\\Log\\Error_" + CurrentUser.Userid + ".log";
                if (System.IO.File.Exists(lcFile))
                    System.IO.File.Delete(lcFile);
            }
        }
        /// <summary>
        /// Turns items on with chained assignments such as a.IsVisible = a.IsEnabled = true, which
        /// set both properties at once. The checks are independent rather than else-if, so several
        /// can apply to one user. Any exception stops the remaining steps, shows the message, and
        /// writes it to the error log.
        /// </summary>
        private void EnableClientMenu()
        {
            try
            {
                brSEBIInspec2993.IsVisible = brSEBIInspec2993.IsEnabled = br_4qt12dtru2992.IsVisible = br_4qt12dtru2992.IsEnabled = true;
                braddon32989.IsVisible = braddon32989.IsEnabled = braddon32986.IsVisible = braddon32986.IsEnabled = true;
                braddon32987.IsVisible = braddon32987.IsEnabled = true;
                brImpindfile2994.IsEnabled = true;
                brgenclass1363.IsEnabled = true;
                brgenclass1363.IsVisible = true;
                brSegregatio2996.IsVisible = brSegregatio2996.IsEnabled = true;
                brImpindfile2994.IsVisible = brImpindfile2994.IsEnabled = true;
                braddon33002.IsVisible = braddon33002.IsEnabled = braddon33000.IsVisible = braddon33000.IsEnabled = true;                
                // ToUpper makes the user id match regardless of case, so "ldbo" also gets
                // brSystemSupp9999.
                if (((App)App.Current).gcUserid.ToUpper() == "LDBO")
                    brSystemSupp9999.IsVisible = brSystemSupp9999.IsEnabled = true;               


                if (Helper.MyCondition())
                {
                    braddon32983.IsVisible = braddon32983.IsEnabled = brexpindfl2982.IsEnabled = true;
                    brGeneralMas2988.IsVisible = brGeneralMas2988.IsEnabled = true;
                    brSegregatio2991.IsEnabled = brSegregatio2991.IsVisible = braddon32990.IsEnabled = braddon32990.IsVisible = true;
                }

                // Overlaps with the MyCondition block: brGeneralMas2988, brSegregatio2991 and
                // braddon32990 are enabled if either check is true.
                if (Helper.EntPriseCond())
                {
                    brGeneralMas2988.IsEnabled = brGeneralMas2988.IsVisible = true;
                    brSegregatio2991.IsEnabled = brSegregatio2991.IsVisible = braddon32990.IsEnabled = braddon32990.IsVisible = true;
                }

                if (app.lcLicVal == "ANS-000001")
                {
                    // Only brftmenu2873 gets both flags here. brPersonalAd2923 is made visible,
                    // but its IsEnabled is left as it was.
                    brftmenu2873.IsEnabled = brftmenu2873.IsVisible = brPersonalAd2923.IsVisible = true; 

                }


                if (app.lcLicVal == "SRS-000001" || app.lcLicVal == "HEMB-00001" || Helper.MyCondition())
                    brperadd22997.IsVisible = true;


                if (app.lcLicVal == "WFL-000001"   )  
                        braddon32998.IsEnabled = braddon32998.IsVisible =  true;
                // The only step in this method that switches an item off rather than on.
                if (app.lcLicVal == "IND-000001")
                        brSystemSupp2427.IsEnabled = false;

                if (app.lcLicVal == "BPL-000004" || app.lcLicVal == "SRS-000001" || Helper.MyCondition())
                    brSEBIInspec2736.IsVisible = true; 

                // These items are hidden, but their IsEnabled value is left unchanged.
                if (app.lcLicVal == "BASA-00001" || app.lcLicVal == "BSS-000001")
                {
                    brGeneralDed1457.IsVisible = brVyajBadlaS2680.IsVisible = brAsianCERCF2684.IsVisible = brSEBIQtrlyR2667.IsVisible = bryearend1556.IsVisible = false;
                    brVallanWise2656.IsVisible = brSEBIQtrlyR2693.IsVisible = false;
                    brSEBIQtrlyR2699.IsVisible = false;

                }
                if (app.lcLicVal == "SUG-000001")
                    brPersonalAd2063.IsVisible = brPersonalAd2063.IsEnabled = true;

                if (app.lcLicVal == "NBS-000001" || app.lcLicVal == "MAG-000001")
                    brGeneralMas2861.IsVisible = brGeneralMas2861.IsEnabled = true;
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show("Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Matching uses an ordinal, case-sensitive prefix test, so an item named "BrX" or "barX"
        /// keeps its current state. If enumeration throws, the busy indicator is cleared and the
        /// error is shown and logged.
        /// </summary>
        private void DisableMenu()
        {
            try
            {
                foreach (BarItem lio in BarManager1.Items)
                {
                    if (lio.Name.StartsWith("br", StringComparison.Ordinal))
                        lio.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                bsyIndctr.IsBusy = false;
                AppControls.MessageHelper.Show("Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the busy indicator before starting the asynchronous MenuLevel request. The result
        /// arrives in loWebSrv_MenuLevelCompleted. A new client is created and subscribed on each
        /// call, so the handler is attached to that call's client only.
        /// </summary>
        private void MenuLevelSecurity()
        {
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            bsyIndctr.IsBusy = true;
            loWebSrv.MenuLevelCompleted += new EventHandler<FenraTo.DayToDayProxy.MenuLevelCompletedEventArgs>(loWebSrv_MenuLevelCompleted);
            loWebSrv.MenuLevelAsync(null);

            // For the LDBO user, compared case-insensitively, a MyReports call is also started,
            // passing "UpdateWebConfig". Its result is not awaited here.
            if (((App)App.Current).gcUserid.ToUpper() == "LDBO")
            {
                mMyService = ServiceFactory.CreateMyReportsClient();
                mMyService.SpaninterestcalculationCSVAsync("UpdateWebConfig");
            }
        }
    }
}
