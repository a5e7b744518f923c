/*
 * Handles the server's menu-level reply and the theme switch for the tile menu page. When the
 * asynchronous MenuLevel call completes, loWebSrv_MenuLevelCompleted unsubscribes itself and
 * decodes the reply into FillMenuLevelNameSC. It enables each bar item whose normalized name
 * matches an unrestricted entry and collects the visible ones into FillSearchMenuNameSC for the
 * search panel. It also records the visible item names in CurrentCompany.lcEnableMenu, and when
 * the reply carries a session limit it starts idle tracking through the mouse and key handlers.
 * Theme_ItemClick maps either a theme button name or a theme name onto tab colors, wallpaper and
 * company-name color, saves the choice when called from a click, and records app.lo_OldBtnName.
 */
namespace FenraTo {
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Reflection;
    using System.Security.Cryptography;
    using System.Text;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Media;
    using System.Windows.Threading;
    using DevExpress.Xpf.Bars;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Ribbon;
    using System.Windows.Input;
    using DevExpress.Xpf.Docking;
    using FenraTo.DayToDayProxy;
    using DevExpress.Xpf.LayoutControl;
    using AppControls;
    using DevExpress.Xpf.Grid;
    using DevExpress.XtraReports.UI;
    using DevExpress.Xpf.NavBar;
    using DevExpress.Xpf.Printing;
    using Model;
    using Microsoft.VisualBasic;
    using System.Runtime.InteropServices;
    using FenraTo.LDErrorWriter;
    using System.IO.IsolatedStorage;
    using System.Security;
    using System.Windows.Resources;
    using Microsoft.CSharp;
    using System.ServiceModel;
    using System.Windows.Interactivity;
    using DevExpress.Xpf.Core.Native;
    using System.Windows.Controls.Primitives;
    using DevExpress.Mvvm.Native;
    using System.Data;
    using DevExpress.Data.Extensions;
    using System.Management;

    /// <summary>
    /// This class is used to intreat with Tiles Menu.Where All the Menu names are listed.
    /// </summary>
    public partial class MenuPage : System.Windows.Controls.UserControl {
        /// <summary>
        /// Completion handler for the MenuLevel web call. Before doing any work it detaches itself
        /// and clears the busy indicator, so one subscription handles exactly one reply. The
        /// indicator is cleared before the try block, so it is reset even when processing later
        /// throws.
        /// </summary>
        private void loWebSrv_MenuLevelCompleted(object sender, FenraTo.DayToDayProxy.MenuLevelCompletedEventArgs e) {
            // Accumulates a comma-separated list of visible bar item names, each followed by a
            // comma, e.g. "brA,brB,". It is later stored in CurrentCompany.lcEnableMenu.
            string lsMenuNames=string.Empty;
          
            loWebSrv.MenuLevelCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.MenuLevelCompletedEventArgs>(loWebSrv_MenuLevelCompleted);
                bsyIndctr.IsBusy = false;
            // Declared outside the try block so the catch can add the menu name being processed to
            // the error message.
            string lsBarName=String.Empty;
            try
            {               
                    int i;
                    string Temp = string.Empty;
                    // Replaced with a new list on every reply, so the search panel only ever
                    // reflects the entries accepted from this response.
                    FillSearchMenuNameSC = new List<MenuLevelName>();
                    // if all parameters are right below is executed
                    if (DeCompressor.ErrorHandle(e.Error,string.Empty) && DeCompressor.Execute<List<MenuLevelName>>(e.Result, out FillMenuLevelNameSC, true, string.Empty, string.Empty))
                    {
                        // if Session limit had been set exceed that time it makes the page logout
                        if (e.SessionLimit > 0)
                        {
                            // Restarts the idle counter from zero for the new session limit.
                            SessionTime = 0;
                            // The returned limit is scaled by 60 before it is stored, e.g. a limit
                            // of 15 gives a SessionLimit of 900 for SessionTime to be compared
                            // against.
                            SessionLimit = (e.SessionLimit * 60);
                            // if user has moved or hitted the key it clears the sesiontime
                            this.MouseMove += new MouseEventHandler(MenuPage_MouseMove);
                            // Both handlers only zero SessionTime, so any mouse movement or key
                            // press over this page restarts the idle count.
                            this.KeyDown += new KeyEventHandler(MenuPage_KeyMouse);
                        }
                        // check all bar items weather it has visible true
                        // if bar item name is equalto menu name and check the restrict is true
                        // find out the corresponding bar item and added to the collection
                        for (i = 0; i < FillMenuLevelNameSC.Count; i++) {
                            // Menu names from the server are turned into element names before the
                            // lookup. Unless the name contains the marker text, every "_" becomes
                            // "A"; then every "-" is removed. For example "brFoo_12-3" becomes
                            // "brFooA12-3" and then "brFooA123".
                            lsBarName = FillMenuLevelNameSC[i].MenuName;
                            //find the Vatable Impindfile and make it enable
                            if (!(lsBarName.Contains("4qt12dtru"))  &&  lsBarName.Contains("_"))
                                lsBarName = FillMenuLevelNameSC[i].MenuName.Replace( "_", "A");

                            lsBarName = lsBarName.Replace( "-", "");
                            // This special case enables brImpindfile2944, a different element from
                            // the one the name refers to. It applies when the normalized name
                            // contains "Impindfile2935" and the entry is unrestricted.
                            if (lsBarName.Contains("Impindfile2935") && FillMenuLevelNameSC[i].Restrict == "N")
                            {
                                brImpindfile2944.IsEnabled = true;
                            }
                            // find the bar item name equal to menu name and make it enable
                            if ((BarItemLink)LayoutRoot.FindName(lsBarName) != null && ((BarItemLink)LayoutRoot.FindName(lsBarName)).IsVisible && FillMenuLevelNameSC[i].Restrict == "N") {
                                BarItemLink blMenu = (BarItemLink)LayoutRoot.FindName(lsBarName);
                                // The link only names its item, so BarItemName is used for a
                                // second lookup to reach the BarItem that is actually enabled.
                                BarItem lbiMenu = (BarItem)LayoutRoot.FindName(blMenu.BarItemName);
                                if (lbiMenu !=null)
                                {
                                    // For this licence value, and when the user is not OleClass
                                    // and the user id is not "LDBO" in any letter case, the item
                                    // is also made visible. In every other case it is only
                                    // enabled, and its current visibility is kept.
                                    if (app.lcLicVal == "GEPL-00001" && !CurrentUser.OleClass && app.gcUserid.ToUpper() != "LDBO") {
                                        // The chained assignment sets IsVisible to true and then
                                        // IsEnabled to the same value.
                                        lbiMenu.IsEnabled = lbiMenu.IsVisible = true;
                                    }
                                    else
                                        lbiMenu.IsEnabled = true;
                                    // collect all the Menu names
                                    if (lbiMenu.IsVisible)
                                        FillSearchMenuNameSC.Add(FillMenuLevelNameSC[i]);
                                }
                            }
                        }

                        // Runs over every item registered in BarManager1, not just the ones
                        // matched above, so items that were already visible are listed too.
                        foreach (BarItem lbi in BarManager1.Items) {

                            // Each name is followed by a comma, so the string always ends in ","
                            // when it is not empty.
                            if (lbi.IsVisible) lsMenuNames += lbi.Name + ",";
                        }
                    }

                        // This fixed list is appended whether or not the reply decoded
                        // successfully. It ends with a comma, so it matches the format of the
                        // names before it.
                        string FirstTimerMenu = "brPersonalAd2834,brPersonalAd2835,brPersonalAd2836,brPersonalAd2837,brPersonalAd2838,brPersonalAd2839,brPersonalAd2842,brPersonalAd2868,brQuanevoData2903,brrealfam2904,brrealfam2905,brrealfam2907,brrealfam2908,brQuanevoData877,brSubGroupWi882,brMainReport2919,brperadd22927,brperadd22928,brperadd22929,";
                        lsMenuNames += FirstTimerMenu;

                        // Stored as UTF-16 little-endian bytes, so anything that reads
                        // lcEnableMenu back must decode it with Encoding.Unicode.
                        CurrentCompany.lcEnableMenu = Encoding.Unicode.GetBytes(lsMenuNames);
                        brMasters48_A.IsEnabled = brMasters48.IsEnabled;
                        // Whatever the reply contained, brMasters48_A and brMasters48_B both end
                        // up enabled.
                        brMasters48_A.IsEnabled = brMasters48_B.IsEnabled = true;
                        // Releases the proxy reference after a completed reply. The catch clears
                        // it the same way.
                        loWebSrv = null;
                        // Called after the enabling pass, so the loop cannot undo any menu changes
                        // it makes.
                        DisbleBranchMenu();

                        // The search panel is built only when app.DBId is not "View". It is built
                        // after FillSearchMenuNameSC is fully populated.
                        if (app.DBId != "View")
                            AddMenuSearchPanel();

                        TilesThemApply();
                        //----------------Software Detail List Procedure------------------//
                        CheckInstalledSoftwareDetails();

                        // The item is hidden first and then shown and enabled only for this firm
                        // number or when Helper.MyCondition() returns true. Because of the
                        // short-circuit, MyCondition is not called when the firm number matches.
                        bryearend1416a.IsVisible = false;
                        if (CurrentCompany.Firmnumber == "GL-0000001" || Helper.MyCondition()) {
                            bryearend1416a.IsEnabled = bryearend1416a.IsVisible = true;
                        }
            }
            catch (Exception ex)
            {
                // Any exception from decoding, the lookups, the casts or the follow-up calls ends
                // up here. The message includes lsBarName, which still holds the last menu name
                // the loop processed.
                loWebSrv = null;
                MessageHelper.Show("My Error" + ex.Message + lsBarName);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
      }
        //Sets SessionTime to 0 when user moves cursor
        private void MenuPage_MouseMove(object sender, MouseEventArgs e) {
            SessionTime = 0;
        }
        //Sets SessionTime to 0 when user presses key
        private void MenuPage_KeyMouse(object sender, KeyEventArgs e) {
            SessionTime = 0;
        }
        /// <summary>
        /// Opens the screen for a clicked tile. The Tag is used as the menu key and the Header as
        /// its label; Convert.ToString turns a null Tag or Header into an empty string.
        /// </summary>
        private void m_myTileClick(object sender, EventArgs e) {
            string Name = Convert.ToString(((Tile)sender).Tag);
            string lblname = Convert.ToString(((Tile)sender).Header);

            GenerateMenuForm(Name, lblname, string.Empty);
        }
        /// <summary>
        /// Applies a theme's tab colors, wallpaper and company-name color. With a click it uses the
        /// clicked item's name; with a null e it starts from ThemeManager.ApplicationThemeName,
        /// which reapplies the current theme's colors without saving anything.
        /// </summary>
        public void Theme_ItemClick(object sender, ItemClickEventArgs e) {
            try {
                string Btn_Name = ThemeManager.ApplicationThemeName;
                if (e != null)
                    Btn_Name = (e.Item).Name;
                // This below code is based on Button  Click Event
                switch (Btn_Name) {
                    case "btThmBtnDpBlue":
                    case "DeepBlue":
                        Btn_Name = "DeepBlue";
                        // All colors use alpha 255, so tab fills are fully opaque.
                        // TabBackGroundFill usually repeats the selected fill as a brush.
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 163, 195, 236);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 85, 120, 172);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 85, 120, 172));
                        // TryFindResource returns null when the key is missing, and casting null
                        // leaves the property null without an error. A resource of another type
                        // would throw InvalidCastException, which goes to the catch.
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 163, 195, 236));
                        break;
                    case "btThmBtnLgtGry":
                    case "LightGray":
                        Btn_Name = "LightGray";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 110, 110, 110);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 157, 157, 157);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 157, 157, 157));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 110, 110, 110));
                        break;
                    case "btThmBtn27Blk":
                    case "Office2007Black":
                        Btn_Name = "Office2007Black";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 138, 146, 157);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 121);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 121));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 83, 83, 83));
                        break;

                    case "btThmBtn27Blue":
                    case "Office2007Blue":
                        Btn_Name = "Office2007Blue";
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 159, 195, 240);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 121);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 121));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 191, 219, 255));
                        break;

                    case "btThmBtn27Slvr":
                    case "Office2007Silver":
                        Btn_Name = "Office2007Silver";
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 189, 189, 207);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 112);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 112));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        // This theme uses the stored Wallpaper.BgWallPaper brush instead of a
                        // solid color.
                        Wallpaper.MainWallpaper.Background = Wallpaper.BgWallPaper;
                        break;

                    case "btThmBtnSeven":
                    case "Seven":
                        Btn_Name = "Seven";
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 212, 216, 230);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 232, 239, 249);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 232, 239, 249));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 214, 220, 238));
                        break;

                    case "btThmBtnVS2010":
                    case "VS2010":
                        Btn_Name = "VS2010";
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 186, 196, 213);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 231, 165);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 231, 165));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 185, 195, 213));
                        break;

                    case "btThmBtn2010Blk":
                    case "Office2010Black":
                        Btn_Name = "Office2010Black";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 121, 121, 121);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 229, 138);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 229, 138));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 131, 131, 131));
                        break;

                    case "btThmBtn2010Blue":
                    case "Office2010Blue":
                        Btn_Name = "Office2010Blue";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 159, 195, 240);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 121);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 121));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack");
                        // No wallpaper is set here, so the background from the previously applied
                        // theme stays.
                        break;

                    case "btThmBtn2010Silver":
                    case "Office2010Silver":
                        Btn_Name = "Office2010Silver";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 189, 189, 207);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 112);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 112));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack");
                        break;

                    case "btThmBtnOff2013":
                    case "Office2013":
                        Btn_Name = "Office2013";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndBlack");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 159, 195, 240);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 121);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 121));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack");
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 255));
                        break;

                    case "btThmBtnMetroLight":
                    case "MetropolisLight":
                        Btn_Name = "MetropolisLight";
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 170, 170, 170);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 247, 138, 9);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 247, 138, 9));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 255));
                        break;

                    case "btThmBtnDx":
                    case "DXStyle":
                        Btn_Name = "DXStyle";
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 206, 175, 228);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 222, 230, 253);
                        // Here the background brush uses the unselected color, not the selected
                        // one as in the other themes.
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 206, 175, 228));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 235, 236, 239));
                        break;

                    case "btThmBtnMetro":
                    case "MetropolisDark":
                        Btn_Name = "MetropolisDark";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndOrange");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 51, 51, 51);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 247, 138, 9);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 247, 138, 9));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 51, 51, 51));
                        break;

                    case "Office2013DarkGray":
                    case "btThmBtnBluOff2013":
                        Btn_Name = "Office2013DarkGray";
                        // Only the wallpaper changes for this theme; the tab colors and the
                        // company-name color stay as they were.
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 227, 227, 227));
                        break;

                    case "Office2013LightGray":
                    case "btThmBtnGrayOff2013":
                        Btn_Name = "Office2013LightGray";
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 246, 246, 246));
                        break;

                    case "Office2016Black":
                    case "btThmBtnOff2016Black":
                        Btn_Name = "Office2016Black";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 121, 121, 121);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 229, 138);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 229, 138));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 131, 131, 131));
                        break;

                    case "Office2016DarkGraySE":
                    case "btThmBtnOff2016Grey":
                        Btn_Name = "Office2016DarkGraySE";
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 227, 227, 227));
                        break;

                    case "btThmBtnOff2016White":
                    case "Office2016White":
                        Btn_Name = "Office2016White";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndBlack");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 110, 110, 110);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 157, 157, 157);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 157, 157, 157));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 110, 110, 110));
                        break;

                    case "btThmBtnOff2016WhiteSE":
                    case "Office2016WhiteSE":
                        Btn_Name = "Office2016WhiteSE";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndBlack");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 110, 110, 110);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 157, 157, 157);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 157, 157, 157));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 110, 110, 110));
                        break;

                    case "Office2016Colorful":
                    case "btThmBtnOff2016Colourful":
                        Btn_Name = "Office2016Colorful";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 189, 189, 207);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 112);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 112));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;

                        // No wallpaper is set here, so the previous background stays.
                        break;

                    case "Office2016ColorfulSE":
                    case "btThmBtnOff2016ColourfulSE":
                        Btn_Name = "Office2016ColorfulSE";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 189, 189, 207);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 226, 112);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 226, 112));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        break;

                    case "Office2016BlackSE":
                    case "btThmBtnOff2016Blackse":
                        Btn_Name = "Office2016BlackSE";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndWhite");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 121, 121, 121);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 254, 229, 138);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 254, 229, 138));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack");
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 131, 131, 131));
                        break;

                    case "btThmBtnVS2017Dark":
                    case "VS2017Dark":
                        Btn_Name = "VS2017Dark";
                        txtCmpnyName.Foreground = (SolidColorBrush)TryFindResource("frgrndOrange");
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 51, 51, 51);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 247, 138, 9);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 247, 138, 9));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 51, 51, 51));
                        break;

                    case "btThmBtnVS2017Light":
                    case "VS2017Light":
                        Btn_Name = "VS2017Light";
                        ThemeColor.TabFillUnSelected = System.Windows.Media.Color.FromArgb(255, 170, 170, 170);
                        ThemeColor.TabFillSelected = System.Windows.Media.Color.FromArgb(255, 247, 138, 9);
                        ThemeColor.TabBackGroundFill = new SolidColorBrush(Color.FromArgb(255, 247, 138, 9));
                        ThemeColor.TabForeGroundFill = (SolidColorBrush)TryFindResource("frgrndBlack"); ;
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 255));
                        break;

                    case "btThmBtnVS2017Blue":
                    case "VS2017Blue":
                        Btn_Name = "VS2017Blue";
                        // Only the wallpaper changes; the tab and text colors are carried over
                        // from the earlier theme.
                        Wallpaper.MainWallpaper.Background = new SolidColorBrush(Color.FromArgb(255, 227, 227, 227));
                        break;
                }

                // The theme is saved only for real clicks. A call with a null e only reapplies
                // colors and does not call SetTheme.
                if (e != null) {

                    // ThemeSettings is created on first use and then reused.
                    if (ThemeSettings == null) ThemeSettings = new MyThemeSettings();
                    // Receives the normalized theme name, or the raw item name when no case
                    // matched.
                    ThemeSettings.SetTheme((object)Btn_Name);
                }

                // Reads ThemeManager.ApplicationThemeName as it is at this point. Only these seven
                // theme names set app.lo_OldBtnName; any other theme leaves it unchanged.
                switch (ThemeManager.ApplicationThemeName) {
                    case "DeepBlue":
                        app.lo_OldBtnName = "btnDeepBlue";
                        break;
                    case "Office2010Black":
                        app.lo_OldBtnName = "btnLghtGry";
                        break;
                    case "Office2007Black":
                        app.lo_OldBtnName = "btnOfcBlk";
                        break;
                    case "Office2007Blue":
                        app.lo_OldBtnName = "btnOfcBlu";
                        break;
                    case "Office2007Silver":
                        app.lo_OldBtnName = "btnOfcSlvr";
                        break;
                    case "Seven":
                        app.lo_OldBtnName = "btnBlkYlw";
                        break;
                    case "MetropolisDark":
                        app.lo_OldBtnName = "btnPrpl";
                        break;
                }
            }
            catch (Exception ex) {
                // Any exception from the resource casts, the theme save or the name mapping is
                // shown with the method name and written to the error log. Colors assigned before
                // the failure stay applied.
                MessageHelper.Show("Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
    }
}
