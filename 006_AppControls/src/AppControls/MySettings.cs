/*
 * Holds application-wide static settings and hooks for the controls in this assembly: session
 * values, image path helpers, button shortcut labels and handlers that other code can attach.
 * Register must run once at startup. It stores the calling assembly name, loads
 * FormWizardPage.xaml and DockingWindows.xaml through MyExtendedMethods.LoadResource, and then
 * fills ButtonShortCuts. GetImageSource and GetImageSourceFormat both build paths under the Images
 * folder of the assembly named by ImagesAssemblyName. Every member is static, so all callers in
 * the process share one copy of each value.
 */
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace AppControls
{
    public class MySettings
    {
        public static string CallingAssembly = string.Empty;
        public static bool ViewOnly = false;
        public static string FolderNameImages = string.Empty;
        /// <summary>
        /// Prefix of the popup icons (MyControlPopUp) and folder of the bundled fonts
        /// (ApplicationSettings.FontFamilies); the source sets neither.
        /// </summary>
        public static string icons = string.Empty;
        public static string fontDirectory = string.Empty;



        public static string CurrCompany = string.Empty;
        public static string UserName = string.Empty;
        public static string InvestorID = string.Empty;
        public static string InvestorName = string.Empty;
        public static string CurrCompanyAddress1 = string.Empty;
        public static string CurrCompanyAddress2 = string.Empty;
        public static string CurrCompanyAddress3 = string.Empty;
        public static string CurrFinancialYear = string.Empty;
        public static string Pass = string.Empty;

        /// <summary>
        /// Default separator for joined error text; callers that read it through GetErrorSeperator
        /// get "^" back even if this field is later set blank.
        /// </summary>
        public static string ErrorSeperator = "^";

        /// <summary>
        /// Stays null until Register or SetShortcuts runs, so reading it earlier fails.
        /// </summary>
        public static Dictionary<ButtonType, string> ButtonShortCuts = null;


        public static DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler DockItemClosedEventHandler = null;
        public static DevExpress.Xpf.Core.TabControlTabHidingEventHandler TabControlTabHidingEventHandler = null;


        public static bool ConfEscapeClose = true;
        public static bool ConfClose = true;


        public static string AppResourcesURI = "AppControls;component/Themes/AppResources.xaml";

        /// <summary>
        /// Handler fields with no initializer start as null.
        /// </summary>
        public static MouseButtonEventHandler ShowQuickMenuEventHandler;
        public static KeyboardEventHandler ShowTilesMenuEventHandler;

        public static bool IsTileUpdated=false;


        /// <summary>
        /// Builds a relative pack URI from GetImageSourceFormat, so the image must sit under Images
        /// in this assembly.
        /// </summary>
        public static ImageSource GetImageSource(string vImage)
        {
            // The relative URI carries the leading "/" and "component" segment of a WPF pack path,
            // so it resolves against the application's resources rather than the file system.
            return new System.Windows.Media.Imaging.BitmapImage(new System.Uri(GetImageSourceFormat(vImage), System.UriKind.Relative));
        }

        public static string GetErrorSeperator()
        {
            // A null, empty or whitespace-only separator falls back to "^".
            if (!string.IsNullOrWhiteSpace(ErrorSeperator))
                return ErrorSeperator;
                else
                return "^";
        }

        /// <summary>
        /// Example: "save.png" gives "/AppControls;component/Images/save.png".
        /// </summary>
        public static string GetImageSourceFormat(string vImage)
        {
            string vString = string.Empty;
            vString = $"/{MySettings.ImagesAssemblyName};component/Images/{vImage}";
            return vString;
        }

        /// <summary>
        /// Fixed to this assembly rather than CallingAssembly, so image paths never point into the
        /// host application.
        /// </summary>
        internal static string ImagesAssemblyName
        {
            get
            {
                return "AppControls";
            }
        }




        public static void Register(string CallingAssembly)
        {
            MySettings.CallingAssembly = CallingAssembly;

            // The two dictionaries are loaded before SetShortcuts, so a failed load stops Register
            // before ButtonShortCuts is filled.
            ResourceDictionary dic2 = MyExtendedMethods.LoadResource("FormWizardPage.xaml");
            ResourceDictionary dic3 = MyExtendedMethods.LoadResource("DockingWindows.xaml");
            SetShortcuts();

        }

        public static void SetShortcuts()
        {
            // A fresh dictionary on every call means that calling it again replaces the map rather
            // than throwing on duplicate keys from Add.
            ButtonShortCuts = new Dictionary<ButtonType, string>();
            ButtonShortCuts.Add(ButtonType.Add, "Alt + I");
            ButtonShortCuts.Add(ButtonType.Save, "Alt + S");
            ButtonShortCuts.Add(ButtonType.Edit, "Alt + Z");
            ButtonShortCuts.Add(ButtonType.Cancel, "Alt + C");
            ButtonShortCuts.Add(ButtonType.Delete, "Alt + D");
            ButtonShortCuts.Add(ButtonType.Search, "Alt + A");
            ButtonShortCuts.Add(ButtonType.Print, "Alt + P");
            ButtonShortCuts.Add(ButtonType.Excel, "Alt + F");
            ButtonShortCuts.Add(ButtonType.Mail, "Alt + R");
            ButtonShortCuts.Add(ButtonType.Refresh, "Alt + R");
            ButtonShortCuts.Add(ButtonType.Export, "Alt + Z");
            ButtonShortCuts.Add(ButtonType.Import, "Alt + M");
            ButtonShortCuts.Add(ButtonType.Browse, "Alt + B");
            ButtonShortCuts.Add(ButtonType.Info, "Alt + N");
            ButtonShortCuts.Add(ButtonType.ScheduleJob, "Alt + J");
            ButtonShortCuts.Add(ButtonType.WhatsApp, "Alt + Z");
            ButtonShortCuts.Add(ButtonType.Settings, "Alt + M");
            ButtonShortCuts.Add(ButtonType.Link, "Alt + K");
        }
        
        /// <summary>
        /// Starts null; nothing in this class assigns it.
        /// </summary>
        public static ControlTemplate ScrollControlTemplate;

        public static bool ShowPrintBtn = true;
        public static bool ShowExcelBtn = true;

        /// <summary>
        /// Callback hooks that start as null; nothing in this class invokes them.
        /// </summary>
        public static Action<ExcelSettingArgs> InitializeExcelSettings;
        public static Action<object> ExportFunction;

        public static ResourceDictionary AppResources;

        /// <summary>
        /// Groups grid-related hooks so callers reach them as MySettings.GridView.
        /// </summary>
        public static class GridView
        {
            public static RoutedEventHandler ColumnsPopulatedEvent;
            public static GridColumnDataEventHandler CustomSelectedUnboundColumnData;
            public static Action<GridColumnDataEventArgs> OnCustomUnBoundSelection;

        }
    }
}
