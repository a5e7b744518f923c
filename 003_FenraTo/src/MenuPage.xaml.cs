/*
 * Hosts the application's main menu shell as a WPF user control built on DevExpress docking. The
 * static constructor underlines access-key letters for every AccessText. The instance constructor
 * changes the binding defaults of the DevExpress editors, registers this page's handlers in the
 * shared AppControls.MySettings slots, creates the login details and attaches closing events. Work
 * that needs the visual tree waits for the Loaded event, which initializes user settings, runs
 * PageLoad, shows the company logo and fetches the settings-panel storyboards.
 */
using DevExpress.Xpf.Docking;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using DevExpress.Xpf.Core;
using System.Windows.Data;
using System.Windows.Media;
using AppControls;
using System.Windows.Threading;
using System.Diagnostics;
using DevExpress.Xpf.Grid;
using System.Windows.Media.Animation;
using System.Xml.Serialization;
using DevExpress.Xpf.Docking.Base;
using DevExpress.Xpf.Docking.VisualElements;
using DevExpress.Xpf.Core.ReflectionExtensions;
using System.Windows.Media.Imaging;
using System.ServiceModel;
using DevExpress.XtraPrinting;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for MenuPage.xaml
    /// </summary>
    public partial class MenuPage : UserControl
    {
        private FenraTo.SystemSupportProxy.SystemSupportServiceClient mClient = null;
        private FenraTo.DayToDayProxy.DayToDayServiceClient loWebSrv = null;
        private FenraTo.ReportDataProxy.MyServiceClient mMyService = null;
        Point startPoint = new Point(0, 0);
        App app = (App)System.Windows.Application.Current;
        private MenuHelper _Helper = null;
        public DockLayoutManager _ContainerType = null;
        private MyLoginDetails _MyLoginDetails = null;
        MyMenuSearchPanel MenuSearchPanel = null;
        List<MenuLevelName> FillMenuLevelNameSC = null;
        List<MenuLevelName> FillSearchMenuNameSC = null;
        QuickTile2 _QuickTile1 = null;

        private MyMessageBox mGlobal = null;
        MyThemeSettings ThemeSettings = null;
        MyExcelStyleSettings ExcelSettings = null;
        MyStyleSettings MySettings = null;
        MySettingPage mySettingPage = null;
        DoubleAnimation _DoubleAnimationSettingPage = null;
        MyReport _myreport = null;
        GlobalFactory Globalobj = null;
        /// <summary>
        /// Runs once before the first instance is created. It builds a Run style that underlines
        /// text and seals it, which makes it read-only and shareable. It then assigns that style as
        /// the AccessKeyStyle reached through the reflection wrapper for AccessText, so mnemonic
        /// letters render underlined.
        /// </summary>
        static MenuPage()
        {
            Style accessStr = new Style(typeof(Run));
            accessStr.Setters.Add(new Setter(TextBlock.TextDecorationsProperty, TextDecorations.Underline));
            accessStr.Seal();
            typeof(System.Windows.Controls.AccessText).Wrap<IAccessText>().AccessKeyStyle = accessStr;
        }

        public static string colorToback = string.Empty;
        public static string colorToFore = string.Empty;
        int SessionTime = 0;
        int SessionLimit = -1;

        private Storyboard ShowSettingPanel;
        private Storyboard HideSettingPanel;
        private bool IsSettingPanelOpen = false;
        private DocumentPanel ClosingDocumentPanel = null;
        /// <summary>
        /// Built with an eight-second interval but not started in this constructor.
        /// </summary>
        private DispatcherTimer _LoginTimer = new DispatcherTimer() { Interval = new TimeSpan(0, 0, 8) };

        public MenuPage()
        {
            try
            {
                InitializeComponent();

                // Invoke runs PropSetting synchronously on the UI thread, so the editor defaults
                // are in place before any control created later binds.
                Application.Current.Dispatcher.Invoke(() => PropSetting());

                // Each assignment replaces whatever handler was stored in these shared static
                // slots, so the most recently constructed MenuPage is the one that receives
                // tile-visibility keys and dock-closing requests.
                AppControls.MySettings.ShowTilesMenuEventHandler = new KeyboardEventHandler(this.ExecuteTileVisibility);
                AppControls.MySettings.DockItemClosedEventHandler = new DockItemCancelEventHandler(dockManager_DockItemClosing);

                // MyLoginDetails gets a reference back to this page and is also the data context
                // of the login details element.
                myLoginDetails.DataContext = _MyLoginDetails = new MyLoginDetails(this);

                // FillView runs only when the application's license value matches this exact
                // string.
                if (app.lcLicVal == "UTI-000001")
                    FillView();

                AttachClosingEvents();

                // Initialized here so the list is non-null before Loaded or any other handler uses
                // it.
                CurrActiveForms = new List<string>();

                bFormName.Text = "LD - Keystone";

                this.Loaded += MenuPage_Loaded;
            }
            catch (Exception ex) { MessageBox.Show(ex.Message + Environment.NewLine + ex.StackTrace); }
        }

        private void PropSetting()
        {
            try
            {
                // The arguments are a default of null, two-way binding by default, no change or
                // coerce callbacks, animation prohibited, and PropertyChanged as the update
                // trigger. Bindings on TextEdit.EditValue therefore write back on every change
                // without needing Mode=TwoWay. OverrideMetadata throws if the same type is
                // overridden twice, which the catch below reports in a message box.
                FrameworkPropertyMetadata SlFrameworkProperty = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null, null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);
                DevExpress.Xpf.Editors.TextEdit.EditValueProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.TextEdit), SlFrameworkProperty);

                // Each override needs its own metadata instance, because WPF rejects metadata that
                // is already associated with another type and property.
                FrameworkPropertyMetadata SlFrameworkProperty1 = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null, null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);
                DevExpress.Xpf.Editors.TextEdit.TextProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.TextEdit), SlFrameworkProperty1);

                FrameworkPropertyMetadata SlFrameworkProperty2 = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null, null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);
                DevExpress.Xpf.Editors.DateEdit.EditValueProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.DateEdit), SlFrameworkProperty2);

                FrameworkPropertyMetadata SlFrameworkProperty3 = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null, null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);
                // Overrides are per owner type, so DateEdit gets its own Text override alongside
                // the TextEdit one.
                DevExpress.Xpf.Editors.TextEdit.TextProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.DateEdit), SlFrameworkProperty3);

                FrameworkPropertyMetadata SlFrameworkProperty4 = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null, null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);
                DevExpress.Xpf.Editors.ComboBoxEdit.EditValueProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.ComboBoxEdit), SlFrameworkProperty4);

                FrameworkPropertyMetadata SlFrameworkProperty5 = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null, null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);
                DevExpress.Xpf.Editors.ComboBoxEdit.TextProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.ComboBoxEdit), SlFrameworkProperty5);
            }
            catch (Exception ex) { MessageBox.Show(ex.Message + Environment.NewLine + ex.StackTrace); }
        }

        List<string> _currActiveForms = null;
        public List<string> CurrActiveForms { get { return _currActiveForms; } set { _currActiveForms = value; } }

        /// <summary>
        /// WPF can raise Loaded more than once, each time the control re-enters the visual tree,
        /// and each time repeats all of these steps.
        /// </summary>
        private void MenuPage_Loaded(object sender, RoutedEventArgs e)
        {
            UserConfigSettings.Initialize();

            PageLoad();

            AppControls.MySettings.IsTileUpdated = true;
            // Skipped when no logo is set. ImageSourceConverter turns the stored logo value into
            // an image, and the cast requires the result to be a BitmapSource.
            if (CurrentCompany.PCOMPANYLOGO != null)
                Wallpaper.Img_CompanyLogo.Source = (BitmapSource)new ImageSourceConverter().ConvertFrom(CurrentCompany.PCOMPANYLOGO);
            // FindResource throws if the key is missing, while the "as" cast leaves the field null
            // if the resource is not a Storyboard.
            HideSettingPanel = this.FindResource("HideSettingPanel") as Storyboard;
            ShowSettingPanel = this.FindResource("ShowSettingPanel") as Storyboard;
        }
    }
}
