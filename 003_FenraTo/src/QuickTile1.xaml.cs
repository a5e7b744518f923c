/*
 * Shows a set of DevExpress tiles inside tileLayoutControl1, exposes the DataSource list of
 * several named elements as read-only properties, and recolours the tiles whenever the application
 * theme changes. The constructor builds the XAML tree, subscribes to
 * ThemeManager.ApplicationThemeChanged and then calls ColorSetting once, so the current theme is
 * applied at creation and again on every later change. ColorSetting chooses a branch by theme
 * name: some branches set each named tile in turn, some paint every Tile child in a loop and then
 * override a few, and two pass comma-separated name lists to SetColour, which picks a brush by
 * finding the tile's Name in those lists. The tile_FirmMenu_Click handler passes a click on to
 * myTileClick subscribers when the tile passes an opacity check.
 */
using DevExpress.Xpf.Core;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using xu = FenraTo.LDErrorWriter;
namespace FenraTo
{
    /// <summary>
    /// Interaction logic for QuickTile1.xaml
    /// </summary>
    public partial class QuickTile1 : UserControl
    {
        #region Tile_Menu_Click_Event
        /// <summary>
        /// Raised by tile_FirmMenu_Click with the clicked Tile as sender, so a subscriber can tell
        /// which tile was pressed from the sender alone.
        /// </summary>
        public event EventHandler myTileClick;
        /// <summary>
        /// The sender must be a DevExpress LayoutControl Tile, because it is cast to that type
        /// before its Opacity is read. Any other sender type throws InvalidCastException here.
        /// </summary>
        public void tile_FirmMenu_Click(object sender, EventArgs e)
        {
            // Convert.ToInt16 rounds the double Opacity to the nearest whole number. The event
            // fires only when that rounded value equals 100, and otherwise the click is dropped
            // without notice. The original sender and event args are passed on unchanged.
            if (Convert.ToInt16(((DevExpress.Xpf.LayoutControl.Tile)sender).Opacity) == 100)
                myTileClick(sender, e);
        }
        #endregion
        /// <summary>
        /// Typed view of the control's DataContext, so that reading and writing ReportData are the
        /// same as reading and writing DataContext.
        /// </summary>
        public Menu ReportData
        {
            // Because the getter uses "as", it returns null when DataContext holds anything that
            // is not a Menu, including a value inherited from a parent element.
            get { return this.DataContext as Menu; }
            // Setting a local DataContext stops this control from inheriting one from its parent,
            // and child elements that do not set their own then inherit this value.
            set { this.DataContext = value; }
        }
        #region Constructor
        /// <summary>
        /// The steps must run in this order. ColorSetting writes to named tiles and looks up
        /// resources, and these exist only after InitializeComponent has loaded the XAML.
        /// </summary>
        public QuickTile1()
        {
            InitializeComponent();
            // ApplicationThemeChanged is a static event, so the handler fires for every theme
            // change made anywhere in the application while this instance stays subscribed.
            ThemeManager.ApplicationThemeChanged += new ThemeChangedRoutedEventHandler(ThemeManager_ApplicationThemeChanged);
            // Applies the theme that is current at construction, because the handler above only
            // reacts to changes made after this point.
            ColorSetting();
        }
        #endregion
        #region Tile Menus

        #region Report Master Tile Menus

        /// <summary>
        /// Each of these menu properties returns the DataSource of one named element from the XAML.
        /// No list is built or copied here, so a caller sees whatever that element holds when the
        /// property is read.
        /// </summary>
        public List<Menu> SendMailMenus
        {
            get { return SendMailMenu.DataSource; }
        }

        public List<Menu> TradeUploadMenus
        {
            get { return TradeUploadMenu.DataSource; }
        }

        public List<Menu> SoftwareMasterMenus
        {
            get { return SoftMasterMenu.DataSource; }
        }

        public List<Menu> FinstmtMenus
        {
            get { return FinStmtMenu.DataSource; }
        }

        public List<Menu> ReportLookUpMasterMenus
        {
            get { return ReportLookMenu.DataSource; }
        }
        /// <summary>
        /// Paired with ReportLookUpMasterMenus above, but reads from the separate element
        /// ReportLookMenu1.
        /// </summary>
        public List<Menu> ReportLookUpMasterMenus1
        {
            get { return ReportLookMenu1.DataSource; }
        }
        public List<Menu> ReportMasterMenus
        {
            get { return ReportMenu.DataSource; }
        }

        public List<Menu> BounceMailMenus
        {
            get { return BounceMenu.DataSource; }
        }

        public List<Menu> EmailStatusReposrtMenus
        {
            get { return EmailStatusMenu.DataSource; }
        }

        #endregion Report Master Tile Menus

        #region Administrator Master Tile Menus

        public List<Menu> SmtpMasterMenus
        {
            get { return SmtpMenu.DataSource; }
        }

        public List<Menu> CompanyMasterMenus
        {
            get { return CompanyMastrMenu.DataSource; }
        }

        public List<Menu> CertificateMasterMenus
        {
            get { return CertificateMenu.DataSource; }
        }

        public List<Menu> ClientMasterMenus
        {
            get { return ClientMenu.DataSource; }
        }

        public List<Menu> FirmMasterMenus
        {
            get { return FirmMenu.DataSource; }
        }
        #endregion Administrator Master Tile Menus

        #region Schedular Master Tile Menus-Monthly

        /// <summary>
        /// The three SchedularMasterMenus properties read three separate elements,
        /// SchedularMasterMenu, SchedularMasterMenu1 and SchedularMasterMenu2.
        /// </summary>
        public List<Menu> SchedularMasterMenus
        {
            get { return SchedularMasterMenu.DataSource; }
        }
        public List<Menu> SchedularMasterMenus1
        {
            get { return SchedularMasterMenu1.DataSource; }
        }
        public List<Menu> SchedularMasterMenus2
        {
            get { return SchedularMasterMenu2.DataSource; }
        }
        public List<Menu> SchedularStatusMenus
        {
            get { return SchedularStatusMenu.DataSource; }
        }
        #endregion Schedular Master Tile Menus-Monthly

        #region Administrator Master Tile Menus

        public List<Menu> AdminMasterMenus
        {
            get { return AdminMenu.DataSource; }
        }

        public List<Menu> ResendMailMenus
        {
            get { return ResendMenu.DataSource; }
        }

        #endregion Administrator Master Tile Menus

        #region Spreadsheet Master Tile Menus

        public List<Menu> SpreadsheetStatusMenus
        {
            get { return SpreadsheetMenu.DataSource; }
        }
        public List<Menu> SpreadsheetStatusMenus1
        {
            get { return SpreadsheetMenu1.DataSource; }
        }
        public List<Menu> InstSummaryMenus
        {
            get { return InstSummaryMenu.DataSource; }
        }

        public List<Menu> InstSummaryFOMenus
        {
            get { return InstSummaryFOMenu.DataSource; }
        }
        public List<Menu> InstSummaryFOMenus1
        {
            get { return InstSummaryFOMenu1.DataSource; }
        }
        #endregion Spreadsheet Master Tile Menus
        #endregion Tile Menus
        #region Tile Color
        /// <summary>
        /// Runs ColorSetting again on each theme change. Tile properties that the new theme's
        /// branch does not assign keep the values the previous branch left on them.
        /// </summary>
        private void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            ColorSetting();
        }
        /// <summary>
        /// Recolours the tiles for ThemeManager.ApplicationThemeName. It ends by writing a fixed
        /// grey into the Color of the brush resource keyed "SolidBg", and that write happens only
        /// when the switch finishes without throwing.
        /// </summary>
        private void ColorSetting()
        {
            // Every exception in the switch and in the final resource write is caught below and
            // logged. A failure partway through leaves the tiles that were already set in their
            // new colours and the rest unchanged.
            try
            {
                // After the switch, this grey of 110,110,110 at full alpha is copied into the
                // "SolidBg" resource brush for every theme, including themes that reach the
                // default branch.
                Color SolidBg = new Color();
                SolidBg = Color.FromArgb(255, 110, 110, 110);
                // The brushes and name lists declared here are used only by the DeepBlue and
                // Office2010Black branches. Those branches assign fresh values to them before
                // calling SetColour.
                SolidColorBrush Opt_Bg = new SolidColorBrush(Color.FromArgb(255, 205, 92, 92));
                SolidColorBrush Opt_Fg = new SolidColorBrush(Color.FromArgb(255, 50, 205, 50));
                SolidColorBrush Opt_Bg1 = new SolidColorBrush(Color.FromArgb(255, 205, 92, 92));
                SolidColorBrush Opt_Bg_1 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                SolidColorBrush Opt_Bg_2 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                SolidColorBrush Opt_Bg_3 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                
                // Comma-separated tile Names. SetColour matches each tile's Name against these
                // strings by substring.
                string Opt_1 = "tile_FirmMenu,tile_Master,tile_Admin_MasterMenu,tile_Bounce_MailMenu,tile_Client_MasterMenu,tile_Client_MasterMenu1,tile_EmailStatusMenu,tile_FirmMenu,tile_Master,tile_RepLookMenu1,tile_RepLookMenu12,tile_RepLookMenu123,tile_RepLookMenu13,tile_RepLookMenu131,tile_RepLookMenu1314,tile_RepLookMenu2,tile_Scheduler_MasterMenu,tile_Scheduler_MasterMenu1,tile_Scheduler_MasterMenu2,tile_Scheduler_MasterMenu5,tile_SMTPMenu,tile_SoftMenu4,";
                string Opt_2 = "tile_SMTPMenu4,tile_CertMenu,tile_SoftMenu,tile_Scheduler_MasterMenu3,";
                string Opt_3 = "";

                // The case labels must match the theme name string exactly. Any name not listed
                // falls to the default branch, which only changes the Style of tile_RepLookMenu12.
                switch (ThemeManager.ApplicationThemeName)
                {
                    // The two Metropolis themes share one branch. tile_Admin_MasterMenu,
                    // tile_CertMenu and tile_Scheduler_MasterMenu3 get their own colours, and the
                    // other named tiles share one colour.
                    case "MetropolisDark":
                    case "MetropolisLight":
                        // A new SolidColorBrush is created for each tile, so later code can change
                        // one tile's brush without affecting the others.
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Admin_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
                        tile_Bounce_MailMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 34, 177, 76));
                        tile_Client_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Client_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_EmailStatusMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_RepLookMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_RepLookMenu12.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_RepLookMenu123.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_RepLookMenu13.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_RepLookMenu131.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_RepLookMenu1314.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_RepLookMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Scheduler_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Scheduler_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Scheduler_MasterMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Scheduler_MasterMenu3.Background = new SolidColorBrush(Color.FromArgb(255, 0, 162, 232));
                        tile_Scheduler_MasterMenu5.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_SMTPMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_SMTPMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_SoftMenu.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_SoftMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        break;
                    // The backgrounds here are mixed per tile, and several tiles also get a new
                    // Style further down.
                    case "Office2013DarkGray":
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 147));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_Admin_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_Bounce_MailMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_Client_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_Client_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_EmailStatusMenu.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 147));
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_RepLookMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_RepLookMenu12.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_RepLookMenu123.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 147));
                        tile_RepLookMenu13.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_RepLookMenu131.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_RepLookMenu1314.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_RepLookMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        // ResourceDictionary's indexer returns null for a key it does not contain,
                        // and "as Style" then gives null. A missing key therefore clears the
                        // tile's Style rather than throwing.
                        tile_RepLookMenu2.Style = Resources["TileStyle_Black_small"] as Style;
                        tile_Scheduler_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_Scheduler_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_Scheduler_MasterMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 147));
                        tile_Scheduler_MasterMenu3.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_Scheduler_MasterMenu5.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_SMTPMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_SMTPMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 242, 101, 34));
                        tile_SoftMenu.Background = new SolidColorBrush(Color.FromArgb(255, 50, 50, 50));
                        tile_SoftMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 255, 255, 147));
                        // Background values assigned above are local values, and in WPF these take
                        // precedence over Style setters. Changing the Style here therefore does
                        // not undo those colours.
                        tile_Scheduler_MasterMenu.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu3.Style = Resources["TileStyle_White_large"] as Style;
                        tile_Scheduler_MasterMenu5.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Bounce_MailMenu.Style = Resources["TileStyle_White_small"] as Style;
                        tile_CertMenu.Style = Resources["TileStyle_White_large"] as Style;
                        break;
                    // Most tiles share one background. tile_CertMenu, tile_Scheduler_MasterMenu2
                    // and tile_SMTPMenu4 get a second colour, and eleven tiles switch to the white
                    // small or large styles.
                    case "Office2013LightGray":
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Admin_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Bounce_MailMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 138, 23));
                        tile_Client_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Client_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_EmailStatusMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_RepLookMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_RepLookMenu12.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_RepLookMenu123.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_RepLookMenu13.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_RepLookMenu131.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_RepLookMenu1314.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_RepLookMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Scheduler_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Scheduler_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Scheduler_MasterMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 0, 138, 23));
                        tile_Scheduler_MasterMenu3.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_Scheduler_MasterMenu5.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_SMTPMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_SMTPMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 0, 138, 23));
                        tile_SoftMenu.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        tile_SoftMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 25, 71, 138));
                        // The styles are applied after the backgrounds. The local Background
                        // values set above still take precedence over anything these styles set.
                        tile_SMTPMenu4.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Bounce_MailMenu.Style = Resources["TileStyle_White_small"] as Style;
                        tile_CertMenu.Style = Resources["TileStyle_White_large"] as Style;
                        tile_EmailStatusMenu.Style = Resources["TileStyle_White_small"] as Style;
                        tile_SoftMenu4.Style = Resources["TileStyle_White_small"] as Style;
                        tile_RepLookMenu123.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu1.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu3.Style = Resources["TileStyle_White_large"] as Style;
                        tile_Scheduler_MasterMenu2.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu5.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu.Style = Resources["TileStyle_White_small"] as Style;
                        break;
                    // Every named tile first gets the same background and the white styles. Then
                    // three tiles are overridden at the end of the branch.
                    case "Office2013":
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Admin_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Bounce_MailMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Client_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Client_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_EmailStatusMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_FirmMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Master.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_RepLookMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_RepLookMenu12.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_RepLookMenu123.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_RepLookMenu13.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_RepLookMenu131.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_RepLookMenu1314.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_RepLookMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Scheduler_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Scheduler_MasterMenu1.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Scheduler_MasterMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Scheduler_MasterMenu3.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_Scheduler_MasterMenu5.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_SMTPMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_SMTPMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_SoftMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        tile_SoftMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 0, 114, 198));
                        // This is the same style set the Office2013LightGray branch applies, tile
                        // by tile.
                        tile_SMTPMenu4.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Bounce_MailMenu.Style = Resources["TileStyle_White_small"] as Style;
                        tile_CertMenu.Style = Resources["TileStyle_White_large"] as Style;
                        tile_EmailStatusMenu.Style = Resources["TileStyle_White_small"] as Style;
                        tile_SoftMenu4.Style = Resources["TileStyle_White_small"] as Style;
                        tile_RepLookMenu123.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu1.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu3.Style = Resources["TileStyle_White_large"] as Style;
                        tile_Scheduler_MasterMenu2.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu5.Style = Resources["TileStyle_White_small"] as Style;
                        tile_Scheduler_MasterMenu.Style = Resources["TileStyle_White_small"] as Style;

                        // These overrides must stay after the shared background above, because the
                        // last assignment to a property is the one that shows. tile_SMTPMenu4 is
                        // also the only tile in this branch whose Foreground is set.
                        tile_SMTPMenu4.Background = new SolidColorBrush(Colors.Yellow);
                        tile_SMTPMenu4.Foreground = new SolidColorBrush(Colors.Black);
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
                        tile_Scheduler_MasterMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 34, 177, 76));
                        break;
                    // Takes all its colours from SetColour. Brush arguments bind by position, so
                    // Opt_Bg becomes SetColour's Opt_Bg_1 and is applied to tiles found in Opt_1,
                    // and Opt_Fg becomes Opt_Bg_2 and is applied to tiles found in Opt_2.
                    case "DeepBlue":
                        #region
                        Opt_Bg = new SolidColorBrush(Color.FromArgb(255, 205, 92, 92));
                        Opt_Fg = new SolidColorBrush(Color.FromArgb(255, 50, 205, 50));
                        Opt_Bg1 = new SolidColorBrush(Color.FromArgb(255, 205, 92, 92));
                        Opt_Bg_1 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                        Opt_Bg_2 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                        Opt_Bg_3 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                        Opt_1 = "tile_FirmMenu,tile_Master,tile_Admin_MasterMenu,tile_Bounce_MailMenu,tile_Client_MasterMenu,tile_Client_MasterMenu1,tile_EmailStatusMenu,tile_FirmMenu,tile_Master,tile_RepLookMenu1,tile_RepLookMenu12,tile_RepLookMenu123,tile_RepLookMenu13,tile_RepLookMenu131,tile_RepLookMenu1314,tile_RepLookMenu2,tile_Scheduler_MasterMenu,tile_Scheduler_MasterMenu1,tile_Scheduler_MasterMenu2,tile_Scheduler_MasterMenu5,tile_SMTPMenu,tile_SoftMenu4,";
                        Opt_2 = "tile_SMTPMenu4,tile_CertMenu,tile_SoftMenu,tile_Scheduler_MasterMenu3,";
                        Opt_3 = "";
                        // Tiles found in neither list keep their current Background. A previous
                        // theme's colour can therefore remain on tiles that these lists do not
                        // cover.
                        SetColour(Opt_1, Opt_Bg, Opt_Bg_1, Opt_2, Opt_Fg, Opt_Bg_2, Opt_3, Opt_Bg1, Opt_Bg_3);
                        #endregion
                        break;
                    // Opt_1 names every tile in this branch and Opt_2 is empty, so SetColour
                    // paints all the matched tiles with the first brush.
                    case "Office2010Black":
                        #region
                        Opt_Bg = new SolidColorBrush(Color.FromArgb(255, 136, 0, 21));
                        Opt_Fg = new SolidColorBrush(Color.FromArgb(255, 50, 205, 50));
                        Opt_Bg1 = new SolidColorBrush(Color.FromArgb(255, 205, 92, 92));
                        Opt_Bg_1 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                        Opt_Bg_2 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                        Opt_Bg_3 = new SolidColorBrush(Color.FromArgb(255, 176, 23, 31));
                        Opt_1 = "tile_FirmMenu,tile_Master,tile_Admin_MasterMenu,tile_Bounce_MailMenu,tile_Client_MasterMenu,tile_Client_MasterMenu1,tile_EmailStatusMenu,tile_FirmMenu,tile_Master,tile_RepLookMenu1,tile_RepLookMenu12,tile_RepLookMenu123,tile_RepLookMenu13,tile_RepLookMenu131,tile_RepLookMenu1314,tile_RepLookMenu2,tile_Scheduler_MasterMenu,tile_Scheduler_MasterMenu1,tile_Scheduler_MasterMenu2,tile_Scheduler_MasterMenu5,tile_SMTPMenu,tile_SoftMenu4,tile_SMTPMenu4,tile_CertMenu,tile_SoftMenu,tile_Scheduler_MasterMenu3,";
                        Opt_2 = "";
                        Opt_3 = "";
                        // The three assignments after this call must come after it. Moved earlier,
                        // SetColour would overwrite them with the shared brush.
                        SetColour(Opt_1, Opt_Bg, Opt_Bg_1, Opt_2, Opt_Fg, Opt_Bg_2, Opt_3, Opt_Bg1, Opt_Bg_3);
                        // These override the shared brush for tile_CertMenu, tile_Admin_MasterMenu
                        // and tile_Scheduler_MasterMenu3.
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 0, 162, 232));
                        tile_Admin_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
                        tile_Scheduler_MasterMenu3.Background = new SolidColorBrush(Color.FromArgb(255, 34, 177, 76));
                        #endregion
                        break;
                    // Uses gradient brushes from resources instead of solid colours. All Tile
                    // children get the "BlueBackground" brush, then three tiles get other resource
                    // brushes.
                    case "Office2007Black":
                        #region
                        // Walks only the direct children of tileLayoutControl1. Each child is
                        // treated as a Control by the foreach loop.
                        foreach (Control t in tileLayoutControl1.Children)
                        {
                            // The test is exact type equality, not "is", so a child whose type
                            // derives from Tile is skipped and keeps its Background.
                            if (t.GetType() == typeof(DevExpress.Xpf.LayoutControl.Tile))
                            {
                                ((DevExpress.Xpf.LayoutControl.Tile)t).Background = (LinearGradientBrush)TryFindResource("BlueBackground");
                            }
                        }
                        // TryFindResource returns null when the key is not found, and the cast
                        // then passes null through, leaving the tile with no local Background. A
                        // resource of a type other than LinearGradientBrush makes the cast throw
                        // instead, and the catch block logs it. The keys are used exactly as
                        // spelled.
                        tile_CertMenu.Background = (LinearGradientBrush)TryFindResource("GreeenBackground");
                        tile_Admin_MasterMenu.Background = (LinearGradientBrush)TryFindResource("PinkBackground");
                        tile_Scheduler_MasterMenu3.Background = (LinearGradientBrush)TryFindResource("OrageBackground");
                        break;
                        #endregion

                    // Paints every Tile child the same solid colour, then gives three tiles their
                    // own colours.
                    case "Seven":
                        foreach (Control t in tileLayoutControl1.Children)
                        {
                            if (t.GetType() == typeof(DevExpress.Xpf.LayoutControl.Tile))
                            {
                                ((DevExpress.Xpf.LayoutControl.Tile)t).Background = new SolidColorBrush(Color.FromArgb(255, 0, 162, 232));
                            }
                        }

                        // These lines must follow the loop, because the loop has just painted
                        // these same tiles too.
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
                        tile_Admin_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 63, 72, 204));
                        tile_Scheduler_MasterMenu3.Background = new SolidColorBrush(Color.FromArgb(255, 136, 0, 21));
                        break;
                    // Dims every Tile child by setting Opacity to 0.52 and paints it grey. Opacity
                    // is not set back to another value in any other branch of this method.
                    case "Office2007Silver":
                        foreach (Control t in tileLayoutControl1.Children)
                        {
                            if (t.GetType() == typeof(DevExpress.Xpf.LayoutControl.Tile))
                            {
                                // Opacity is also the value tile_FirmMenu_Click rounds and
                                // compares before raising myTileClick.
                                t.Opacity = 0.52;
                                ((DevExpress.Xpf.LayoutControl.Tile)t).Background = new SolidColorBrush(Colors.Gray);
                            }
                        }
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
                        tile_Admin_MasterMenu.Background = new SolidColorBrush(Color.FromArgb(255, 63, 72, 204));
                        tile_Scheduler_MasterMenu3.Background = new SolidColorBrush(Color.FromArgb(255, 136, 0, 21));
                        break;
                    // Paints every Tile child one dark colour. The overrides then pick out
                    // tile_CertMenu, tile_SMTPMenu4 and tile_Scheduler_MasterMenu2.
                    case "LightGray":
                        foreach (Control t in tileLayoutControl1.Children)
                        {
                            if (t.GetType() == typeof(DevExpress.Xpf.LayoutControl.Tile))
                            {
                                ((DevExpress.Xpf.LayoutControl.Tile)t).Background = new SolidColorBrush(Color.FromArgb(255, 65, 67, 66));
                            }
                        }
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
                        tile_SMTPMenu4.Background = new SolidColorBrush(Color.FromArgb(255, 63, 72, 204));
                        tile_Scheduler_MasterMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 34, 177, 76));
                        break;
                    // Same pattern as the LightGray branch: one colour for every Tile child, then
                    // three tiles overridden after the loop.
                    case "DXStyle":
                        foreach (Control t in tileLayoutControl1.Children)
                        {
                            if (t.GetType() == typeof(DevExpress.Xpf.LayoutControl.Tile))
                            {
                                ((DevExpress.Xpf.LayoutControl.Tile)t).Background = new SolidColorBrush(Color.FromArgb(255, 163, 73, 164));
                            }
                        }
                        // As in the Office2013 branch, tile_SMTPMenu4 gets a local Foreground as
                        // well as a Background. That Foreground stays on the tile when the theme
                        // later changes to one that does not set it.
                        tile_SMTPMenu4.Background = new SolidColorBrush(Colors.Yellow);
                        tile_SMTPMenu4.Foreground = new SolidColorBrush(Colors.Black);
                        tile_CertMenu.Background = new SolidColorBrush(Color.FromArgb(255, 237, 28, 36));
                        tile_Scheduler_MasterMenu2.Background = new SolidColorBrush(Color.FromArgb(255, 34, 177, 76));
                        break;
                    // For unlisted themes no background is touched. The tiles keep whatever the
                    // last matching theme, or the XAML, gave them.
                    default:
                        tile_RepLookMenu12.Style = Resources["TileStyle_Black_small"] as Style;
                        break;
                }
                ((SolidColorBrush)TryFindResource("SolidBg")).Color = SolidBg;
            }
            catch (Exception ex)
            {
                // Logs the exception message, stack trace and the name of the running method
                // through LDErrorWriter and does not rethrow it. A constructor call or theme
                // change that fails here still completes.
                xu.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                                    System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Colours Tile children by name lookup. A tile whose Name is found in Opt_1 gets Opt_Bg_1;
        /// otherwise, if found in Opt_2, it gets Opt_Bg_2; otherwise its Background is left as it
        /// is. Only these two lists and their two brushes decide the result.
        /// </summary>
        private void SetColour(string Opt_1, SolidColorBrush Opt_Bg_1, SolidColorBrush Opt_Fg_1, string Opt_2, SolidColorBrush Opt_Bg_2, SolidColorBrush Opt_Fg_2, string Opt_3, SolidColorBrush Opt_Bg_3, SolidColorBrush Opt_Fg_3)
        {
            // Only direct children are checked, so tiles nested inside another container under
            // tileLayoutControl1 are not recoloured.
            foreach (Control t in tileLayoutControl1.Children)
            {
                // Exact type comparison, as in the branches above, so subclasses of Tile are not
                // recoloured.
                if (t.GetType() == typeof(DevExpress.Xpf.LayoutControl.Tile))
                {
                    // Name is the x:Name set in XAML. An element without one has an empty Name.
                    string x = Convert.ToString(((DevExpress.Xpf.LayoutControl.Tile)t).Name);
                    // The match is a substring match with no delimiter check. For example,
                    // tile_RepLookMenu1 is found both as its own entry and inside
                    // "tile_RepLookMenu12". An empty Name is contained in every string, so an
                    // unnamed tile matches Opt_1 whenever Opt_1 is checked. A tile that matches
                    // Opt_1 is never compared with Opt_2, so the first list wins when a name
                    // appears in both.
                    if (Opt_1.Contains(x))
                    {
                        ((DevExpress.Xpf.LayoutControl.Tile)t).Background = Opt_Bg_1;
                    }
                    else if (Opt_2.Contains(x))
                    {
                        ((DevExpress.Xpf.LayoutControl.Tile)t).Background = Opt_Bg_2;
                    }
                }
            }
        }
        #endregion
    }
}
