/*
 * Holds shared static settings for the UI: Register records the calling assembly, loads a shared
 * resource dictionary and builds the button shortcut table. The same static class also builds
 * image pack URIs, holds session strings and keeps hook delegates for docking, tab and grid
 * events. The file also holds a trackbar editor that ignores arrow keys, the mouse wheel and
 * focus, a layout group subclass, and pager size values that raise change notifications.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Resources;
using System.Windows;
using System.Windows.Markup;
using System.Windows.Media.Imaging;
using System.Reflection;
using System.Windows.Input;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Automation;
using AppControls.Helpers;


namespace FenraTo.CustomControl
{
    public static class MySettings
    {
        /// <summary>
        /// Call this before anything reads ButtonShortCuts, because that table stays null until
        /// SetShortcuts runs here, after the resource load.
        /// </summary>
        public static void Register(string CallingAssembly)
        {

            MySettings.CallingAssembly = CallingAssembly;
            AppControls.Helpers.MyExtendedMethods.LoadResource("/AppControls;component/Asset/SharedResource.xaml");
            SetShortcuts();
        }

        /// <summary>
        /// Stored for callers only; the image URI builder uses AssemblyName instead.
        /// </summary>
        public static string CallingAssembly = string.Empty;



        public static ControlTemplate ScrollControlTemplate;
        public static Action<object> ExportFunction;
        public static ResourceDictionary AppResources;



        #region 2.1. Images

        public static string FolderNameImages = string.Empty;

        public static ImageSource GetImageSource(string vImage)
        {
            // Returns a new BitmapImage on every call; no image is cached.
            return new BitmapImage(new Uri(GetImageSourceFormat(vImage), UriKind.Relative));
        }

        public static string GetImageSourceFormat(string vImage)
        {
            string vImageSource = string.Empty;
            // The pack URI always uses AssemblyName rather than CallingAssembly, so images must
            // live in that assembly under CustomControl/Button1/Images. For example, "next" gives
            // "/FenraTo;component/CustomControl/Button1/Images/next.png".
            vImageSource = string.Format("/{0};component/CustomControl/Button1/Images/{1}.png", AssemblyName, vImage);
            return vImageSource;
        }

        #endregion

        #region 2.2. AssemblyName

        /// <summary>
        /// Fixed name used as the component part of image pack URIs.
        /// </summary>
        internal static string AssemblyName
        {
            get
            {
                return "FenraTo";
            }
        }


        #endregion


        #region 2.3. Shortcut Settings

        public static void SetShortcuts()
        {
            // A new dictionary is created on each call, so a second Register does not hit
            // duplicate-key errors from Add. Each ButtonType is added once here.
            ButtonShortCuts = new Dictionary<ButtonType, string>();
            ButtonShortCuts.Add(ButtonType.Add, "A");
            ButtonShortCuts.Add(ButtonType.Save, "S");
            ButtonShortCuts.Add(ButtonType.Edit, "E");
            // Cancel maps to the key name "Esc" rather than a single letter like the others.
            ButtonShortCuts.Add(ButtonType.Cancel, "Esc");
            ButtonShortCuts.Add(ButtonType.Delete, "X");
            ButtonShortCuts.Add(ButtonType.Search, "F");
            ButtonShortCuts.Add(ButtonType.Print, "P");
            ButtonShortCuts.Add(ButtonType.Excel, "Q");
            ButtonShortCuts.Add(ButtonType.Mail, "M");
            ButtonShortCuts.Add(ButtonType.Refresh, "R");
            ButtonShortCuts.Add(ButtonType.Export, "U");
            ButtonShortCuts.Add(ButtonType.Browse, "B");
        }


        /// <summary>
        /// Null until SetShortcuts runs, so a lookup before Register throws a
        /// NullReferenceException.
        /// </summary>
        public static Dictionary<ButtonType, string> ButtonShortCuts = null;



        #endregion




        /// <summary>
        /// Session values start empty and are set elsewhere; nothing here checks them.
        /// </summary>
        public static string CurrCompany = string.Empty;
        public static string UserName = string.Empty;
        public static string InvestorID = string.Empty;
        public static string InvestorName = string.Empty;
        public static string CurrFinancialYear = string.Empty;
        public static string Pass = string.Empty;


        /// <summary>
        /// Null by default; invoking it without checking for null throws.
        /// </summary>
        public static DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler DockItemClosedEventHandler = null;


        public static DevExpress.Xpf.Core.TabControlTabHidingEventHandler TabControlTabHidingEventHandler = null;

        public static string ErrorSeperator = "##Details##";

        /// <summary>
        /// Groups the grid-related hooks; both are null until assigned.
        /// </summary>
        public static class GridView
        {
            public static RoutedEventHandler ColumnsPopulatedEvent;
            public static Action<DevExpress.Xpf.Grid.GridColumnDataEventArgs> OnCustomUnBoundSelection;
        }

        /// <summary>
        /// Only stored here; Register loads SharedResource.xaml, not this URI.
        /// </summary>
        public static string AppResourcesURI = "/AppControls;component/Asset/GlobalResource.xaml";
    }

    /// <summary>
    /// Overrides that don't call the base method stop the base class's own handling of these events
    /// from running.
    /// </summary>
    public class MyTrackBarEdit : DevExpress.Xpf.Editors.TrackBarEdit
    {
        protected override void OnPreviewKeyDown(System.Windows.Input.KeyEventArgs e)
        {
            // Only the four arrow keys are marked handled, which stops them from reaching later
            // KeyDown handlers. Base preview handling is skipped for every key.
            if (e.Key == Key.Left || e.Key == Key.Right || e.Key == Key.Up || e.Key == Key.Down)
            {
                e.Handled = true;
            }
        }

        /// <summary>
        /// Empty body: the base class's wheel handling never runs.
        /// </summary>
        protected override void OnPreviewMouseWheel(System.Windows.Input.MouseWheelEventArgs e)
        {

        }

        /// <summary>
        /// Key handling from the base class is skipped for every key, not only the arrow keys.
        /// </summary>
        protected override void OnKeyDown(System.Windows.Input.KeyEventArgs e)
        {

        }

        /// <summary>
        /// Base focus handling is skipped when keyboard focus arrives.
        /// </summary>
        protected override void OnGotKeyboardFocus(System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
        }
    }

    public class MyLayoutGroup : DevExpress.Xpf.LayoutControl.LayoutGroup
    {
        public MyLayoutGroup()
        {

            DevExpress.Xpf.Core.GroupFrame myFrame = new DevExpress.Xpf.Core.GroupFrame();


            DevExpress.Xpf.LayoutControl.LayoutControl myLayoutControl = new DevExpress.Xpf.LayoutControl.LayoutControl();

            DevExpress.Xpf.LayoutControl.LayoutGroup myGrp = new DevExpress.Xpf.LayoutControl.LayoutGroup();




            // The frame holds this group as its content only during setup, and it is built before
            // Header is set, so the copied header is the default value.
            myFrame.Content = this;
            myFrame.Header = this.Header;
            myFrame.Background = new SolidColorBrush() { Color = Colors.Red };
            // Clearing Content detaches this group from the frame, since a WPF element can have
            // only one logical parent and must be free for the control that later holds it.
            myFrame.Content = null;

        }


    }

    /// <summary>
    /// Each setter stores the value and then raises NotifyPropertyChanged with the property's own
    /// name. That string must match the property name exactly, or bound views will not update.
    /// Assigning an unchanged value still raises the notification.
    /// </summary>
    public class PagerSizeSettings : SettingsBase
    {

        /// <summary>
        /// Thickness fields start as zero on every side until assigned.
        /// </summary>
        private Thickness _WholeRoundBack;
        private Thickness _LeftRound;
        private Thickness _RightRound;
        private Thickness _WholeRound;
        private Thickness _MiddleBtnBorder;


        /// <summary>
        /// Integer sizes start at 0 until assigned.
        /// </summary>
        private int _LabelFontSize;
        private int _MiddleRound;
        private int _Next;
        private int _NextSpace;
        private int _Previous;
        private int _PreviousSpace;


        public int LabelFontSize
        {
            get { return _LabelFontSize; }
            set { _LabelFontSize = value; NotifyPropertyChanged("LabelFontSize"); }
        }

        public int MiddleRound
        {
            get { return _MiddleRound; }
            set { _MiddleRound = value; NotifyPropertyChanged("MiddleRound"); }
        }

        public int Next
        {
            get { return _Next; }
            set { _Next = value; NotifyPropertyChanged("Next"); }
        }

        public int NextSpace
        {
            get { return _NextSpace; }
            set { _NextSpace = value; NotifyPropertyChanged("NextSpace"); }
        }

        public int Previous
        {
            get { return _Previous; }
            set { _Previous = value; NotifyPropertyChanged("Previous"); }
        }

        public int PreviousSpace
        {
            get { return _PreviousSpace; }
            set { _PreviousSpace = value; NotifyPropertyChanged("PreviousSpace"); }
        }

        public Thickness WholeRoundBack
        {
            get { return _WholeRoundBack; }
            set { _WholeRoundBack = value; NotifyPropertyChanged("WholeRoundBack"); }
        }

        public Thickness LeftRound
        {
            get { return _LeftRound; }
            set { _LeftRound = value; NotifyPropertyChanged("LeftRound"); }
        }

        public Thickness RightRound
        {
            get { return _RightRound; }
            set { _RightRound = value; NotifyPropertyChanged("RightRound"); }
        }

        public Thickness WholeRound
        {
            get { return _WholeRound; }
            set { _WholeRound = value; NotifyPropertyChanged("WholeRound"); }
        }

        public Thickness MiddleBtnBorder
        {
            get { return _MiddleBtnBorder; }
            set { _MiddleBtnBorder = value; NotifyPropertyChanged("MiddleBtnBorder"); }
        }
    }
}
