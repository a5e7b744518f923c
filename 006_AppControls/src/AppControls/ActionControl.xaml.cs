/*
 * Builds a WPF toolbar of image buttons and routes each click to a callback supplied by the
 * hosting page. A page turns buttons on through the Show* dependency properties: each change
 * callback calls SetOkButton or DeleteOkButton, which add buttons to or remove them from btnPanel,
 * and GetNormalButton records every created button in ButtonHostType. A click passes the button's
 * Tag to ExecuteFunctions. It checks MySettings.ViewOnly, then either moves ActiveIndex, which
 * raises PagerIndexChanged, or calls the matching Func<bool>. If that Func is unset it shows a
 * message box instead. ButtonHostType is the shared lookup behind GetButton, EnableButton, the
 * Execute*Func wrappers and ShowShortCuts. The first Loaded event adds edge margins and Splitter
 * elements, so buttons added after that get neither.
 */
using AppControls;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Linq;
using AppControls;
using System.Collections.Generic;
using System.Data;
using System.Windows.Media.Imaging;

namespace AppControls
{
    public partial class ActionControl : UserControl, IDisposable
    {
        /// <summary>
        /// Handler shape for PagerIndexChanged; the int argument is the new ActiveIndex value.
        /// </summary>
        public delegate void PageIndexhandler(object sender, int e);
        /// <summary>
        /// Raised by the ActiveIndex setter on every assignment, including one that writes the same
        /// value again, and also from the TotalCount setter through the First action.
        /// </summary>
        public event PageIndexhandler PagerIndexChanged;
        /// <summary>
        /// Backing field for ActiveIndex; writing it directly raises no PagerIndexChanged.
        /// </summary>
        private int _ActiveIndex;
        /// <summary>
        /// Upper bound used by the Next and Last actions, which read this field directly. Writing
        /// the field instead of TotalCount therefore skips the jump back to the first page and the
        /// event that comes with it.
        /// </summary>
        public int _TotalCount;
        /// <summary>
        /// One callback per toolbar action. ExecuteFunctions calls the one that matches the clicked
        /// button and discards its bool result. The Execute*Func wrappers return that result to
        /// their caller. A null value means no action was supplied; a click then gets a message
        /// box.
        /// </summary>
        public Func<bool> SearchFunc = null, BrowseFunc = null, PrintFunc = null, SendMailFunc = null,
                        ExportToExcelFunc = null, RefreshFunc = null, OkFunc = null,
                        SMSFunc = null, ImportFunc = null, ExportFunc = null, SaveFunc = null,
                        ClearDataFunc = null, DeleteDataFunc = null, ScheduledJobFunc = null,
                        InfoFunc = null, FindReplFunc = null, ChartFunc = null, WhatsAppFunc = null, SampleFileFunc = null, SplitFunc = null, SettingsFunc = null, LinkFunc = null;
        /// <summary>
        /// Maps each ButtonType to the Button that GetNormalButton created for it. Entries are
        /// added only there, and GetButton, AnyNavigator, EnableButton and ShowShortCuts all read
        /// from it. Dispose sets it to null.
        /// </summary>
        Dictionary<ButtonType, Button> ButtonHostType = null;
        /// <summary>
        /// Tooltips that ShowShortCuts opened, keyed by the button each one sits under. The map
        /// lets turning shortcuts off close them all.
        /// </summary>
        public Dictionary<Button, ToolTip> DisposeTooltip = new Dictionary<Button, ToolTip>();
        bool showShortcuts = false;
        /// <summary>
        /// Holds the tooltip most recently created by the ShowShortCuts loop; each loop pass
        /// overwrites it before it is filled in and stored in DisposeTooltip.
        /// </summary>
        public ToolTip ButtonActionTooltip { get; set; }
        /// <summary>
        /// Setting true opens a tooltip under each registered, enabled button, showing the text
        /// from setShortcut. It does this only when DisposeTooltip is empty, so a second true
        /// without a false in between adds nothing. Setting false closes and collapses every
        /// tracked tooltip and starts a new empty map.
        /// </summary>
        public bool ShowShortCuts
        {
            get { return showShortcuts; }
            set
            {
                showShortcuts = value;

                if (showShortcuts)
                {
                    // This guard keeps repeated true assignments from stacking a second set of
                    // open tooltips over the first.
                    if (DisposeTooltip.Count == 0)
                    {
                        foreach (var btns in ButtonHostType)
                        {
                            if (showShortcuts)
                            {
                                // A new ToolTip per registry entry, so every button keeps its own
                                // popup rather than sharing one that could only sit under a single
                                // target.
                                ButtonActionTooltip = new ToolTip();
                            }

                            var myButtonType = btns.Key;
                            var btn = GetButton(myButtonType);
                            if (btn != null)
                            {
                                // Disabled buttons get no tooltip and no DisposeTooltip entry, so
                                // turning shortcuts off has nothing to close for them.
                                if (btn.IsEnabled)
                                {

                                    ButtonActionTooltip.IsOpen = showShortcuts;
                                    ButtonActionTooltip.Visibility = Visibility.Visible;
                                    // The enum name selects the text; for example, ButtonType.Save
                                    // gives "Ctrl+S", and a type that setShortcut does not list,
                                    // such as First or Split, gives an empty tooltip.
                                    string shortcutKey = setShortcut(myButtonType.ToString());

                                    ButtonActionTooltip.Content = shortcutKey;
                                    ButtonActionTooltip.PlacementTarget = btn;
                                    ButtonActionTooltip.Placement = System.Windows.Controls.Primitives.PlacementMode.Bottom;
                                    // If the button already has a tracked tooltip, that old popup
                                    // is closed and collapsed before the new one replaces it in
                                    // the map, so no orphaned popup stays open.
                                    if (DisposeTooltip.ContainsKey(btn))
                                    {
                                        foreach (KeyValuePair<Button, ToolTip> x in DisposeTooltip)
                                        {
                                            Button key_btn = x.Key;

                                            if (btn.Equals(key_btn))
                                            {
                                                ToolTip tp = x.Value;
                                                tp.IsOpen = false;
                                                tp.Visibility = Visibility.Collapsed;
                                            }
                                        }
                                        // Remove comes before Add because Dictionary.Add throws
                                        // ArgumentException when the key is already present.
                                        var i = DisposeTooltip.Remove(btn);
                                        DisposeTooltip.Add(btn, ButtonActionTooltip);
                                    }
                                    else
                                        DisposeTooltip.Add(btn, ButtonActionTooltip);
                                }

                            }
                        }
                    }
                }
                else
                {

                    // Hides every tracked tooltip; collapsing it as well as closing it keeps it
                    // from taking layout space if it is reopened elsewhere.
                    foreach (KeyValuePair<Button, ToolTip> x in DisposeTooltip)
                    {
                        Button key_btn = x.Key;
                        ToolTip tp = x.Value;
                        tp.IsOpen = false;
                        tp.Visibility = Visibility.Collapsed;
                    }

                    // A new empty map lets the next true assignment pass the Count == 0 guard and
                    // rebuild the tooltips.
                    DisposeTooltip = new Dictionary<Button, ToolTip>();
                }
            }
        }

        /// <summary>
        /// Maps a ButtonType name to the shortcut text shown in ShowShortCuts tooltips. Each test
        /// is separate and case-sensitive, so an exact name such as "Refresh" gives "F5". Any name
        /// not listed here returns string.Empty.
        /// </summary>
        public string setShortcut(string buttonType)
        {
            string shortcutKey = string.Empty;
            if (buttonType.Equals("BrowseData")) shortcutKey = "Ctrl+B";
            if (buttonType.Equals("ExportToExcel")) shortcutKey = "Ctrl+Shift+E";
            if (buttonType.Equals("Print")) shortcutKey = "Ctrl+P";
            if (buttonType.Equals("SendMail")) shortcutKey = "Ctrl+M";
            if (buttonType.Equals("Search")) shortcutKey = "Ctrl+F";
            if (buttonType.Equals("Refresh")) shortcutKey = "F5";
            if (buttonType.Equals("Ok")) shortcutKey = "Enter/Ctrl+Enter";
            if (buttonType.Equals("SMS")) shortcutKey = "Ctrl+I";
            if (buttonType.Equals("Import")) shortcutKey = "Ctrl+D";
            if (buttonType.Equals("Export")) shortcutKey = "Ctrl+E";
            if (buttonType.Equals("Save")) shortcutKey = "Ctrl+S";
            if (buttonType.Equals("ClearData")) shortcutKey = "Ctrl+F5";
            if (buttonType.Equals("Delete")) shortcutKey = "Ctrl+R";
            if (buttonType.Equals("ScheduleJob")) shortcutKey = "Ctrl+Shift+B";
            if (buttonType.Equals("Info")) shortcutKey = "Ctrl+Shift+I";
            if (buttonType.Equals("FindRepl")) shortcutKey = "Ctrl+H";
            if (buttonType.Equals("Chart")) shortcutKey = "Ctrl+Shift+H";
            if (buttonType.Equals("WhatsApp")) shortcutKey = "Ctrl+W";
            if (buttonType.Equals("SampleFile")) shortcutKey = "Ctrl+Shift+1";
            return shortcutKey;
        }

        /// <summary>
        /// Current page number of the pager. The setter stores the value and raises
        /// PagerIndexChanged; it does no range checking itself, and only the Next and Previous
        /// cases in ExecuteFunctions bound it.
        /// </summary>
        public int ActiveIndex
        {
            get
            {
                return _ActiveIndex;
            }
            set
            {
                _ActiveIndex = value;
                if (PagerIndexChanged != null)
                    PagerIndexChanged(this, _ActiveIndex);
            }
        }
        /// <summary>
        /// The setter stores the count, then runs the First action through ExecuteFunctions. For
        /// example, TotalCount = 10 sets ActiveIndex to 1 and raises PagerIndexChanged(this, 1).
        /// ViewOnly allows First, so the reset happens in that mode too.
        /// </summary>
        public int TotalCount
        {
            get
            {
                return _TotalCount;
            }
            set
            {
                _TotalCount = value;
                ExecuteFunctions(ButtonType.First.ToString());
            }
        }
        /// <summary>
        /// Bindable ButtonType value stored in MyPropertyProperty; its default is the enum's
        /// default value.
        /// </summary>
        public ButtonType ButtonTypes
        {
            get { return (ButtonType)GetValue(MyPropertyProperty); }
            set { SetValue(MyPropertyProperty, value); }
        }

        public static readonly DependencyProperty MyPropertyProperty =
        DependencyProperty.Register("ButtonTypes", typeof(ButtonType), typeof(ActionControl), new PropertyMetadata(default(ButtonType)));

        /// <summary>
        /// When this changes to true, the Ok button is added; when it changes to false, the button
        /// is removed. Every Show* property below works the same way for its own ButtonType.
        /// </summary>
        public bool ShowOk
        {
            get { return (bool)GetValue(ShowOkProperty); }
            set { SetValue(ShowOkProperty, value); }
        }
        /// <summary>
        /// WPF runs this callback only when the effective value changes. Leaving the default false,
        /// or setting false on a control that never had true, therefore does nothing.
        /// </summary>
        public static readonly DependencyProperty ShowOkProperty =
        DependencyProperty.Register("ShowOk", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Ok); else myControl.DeleteOkButton(ButtonType.Ok);
        }));

        /// <summary>
        /// True calls SetOkButton(ButtonType.Navigator), which goes to SetNavigator. That inserts
        /// the four pager buttons First, Previous, Next and Last at the front of the panel rather
        /// than a single button.
        /// </summary>
        public bool ShowNavigation
        {
            get { return (bool)GetValue(ShowNavigationProperty); }
            set { SetValue(ShowNavigationProperty, value); }
        }
        public static readonly DependencyProperty ShowNavigationProperty =
        DependencyProperty.Register("ShowNavigation", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Navigator); else myControl.DeleteOkButton(ButtonType.Navigator);
        }));

        /// <summary>
        /// Adds or removes the Print button; its click runs PrintFunc, and ExecutePrintFunc gives
        /// keyboard callers the same action.
        /// </summary>
        public bool ShowPrint
        {
            get { return (bool)GetValue(ShowPrintProperty); }
            set { SetValue(ShowPrintProperty, value); }
        }
        public static readonly DependencyProperty ShowPrintProperty =
        DependencyProperty.Register("ShowPrint", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Print); else myControl.DeleteOkButton(ButtonType.Print);
        }));

        /// <summary>
        /// Adds or removes the ExportToExcel button, which ExecuteExportToExcelFunc also checks
        /// before calling ExportToExcelFunc.
        /// </summary>
        public bool ShowExportToExcel
        {
            get { return (bool)GetValue(ShowExportToExcelProperty); }
            set { SetValue(ShowExportToExcelProperty, value); }
        }
        public static readonly DependencyProperty ShowExportToExcelProperty =
        DependencyProperty.Register("ShowExportToExcel", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.ExportToExcel); else myControl.DeleteOkButton(ButtonType.ExportToExcel);
        }));

        /// <summary>
        /// Toggles the BrowseData button; its image is loaded as Images/BrowseData.png and its
        /// click runs BrowseFunc.
        /// </summary>
        public bool ShowBrowseData
        {
            get { return (bool)GetValue(ShowBrowseDataProperty); }
            set { SetValue(ShowBrowseDataProperty, value); }
        }
        public static readonly DependencyProperty ShowBrowseDataProperty =
        DependencyProperty.Register("ShowBrowseData", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.BrowseData); else myControl.DeleteOkButton(ButtonType.BrowseData);
        }));

        /// <summary>
        /// Toggles the SendMail button, whose click calls SendMailFunc.
        /// </summary>
        public bool ShowSendMail
        {
            get { return (bool)GetValue(ShowSendMailProperty); }
            set { SetValue(ShowSendMailProperty, value); }
        }
        public static readonly DependencyProperty ShowSendMailProperty =
        DependencyProperty.Register("ShowSendMail", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.SendMail); else myControl.DeleteOkButton(ButtonType.SendMail);
        }));

        /// <summary>
        /// Toggles the Search button, whose click calls SearchFunc.
        /// </summary>
        public bool ShowSearch
        {
            get { return (bool)GetValue(ShowSearchProperty); }
            set { SetValue(ShowSearchProperty, value); }
        }
        public static readonly DependencyProperty ShowSearchProperty =
        DependencyProperty.Register("ShowSearch", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Search); else myControl.DeleteOkButton(ButtonType.Search);
        }));

        /// <summary>
        /// Toggles the Refresh button, whose click calls RefreshFunc.
        /// </summary>
        public bool ShowRefresh
        {
            get { return (bool)GetValue(ShowRefreshProperty); }
            set { SetValue(ShowRefreshProperty, value); }
        }
        public static readonly DependencyProperty ShowRefreshProperty =
        DependencyProperty.Register("ShowRefresh", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Refresh); else myControl.DeleteOkButton(ButtonType.Refresh);
        }));

        /// <summary>
        /// Toggles the SMS button, whose click calls SMSFunc.
        /// </summary>
        public bool ShowSMS
        {
            get { return (bool)GetValue(ShowSMSProperty); }
            set { SetValue(ShowSMSProperty, value); }
        }
        public static readonly DependencyProperty ShowSMSProperty =
        DependencyProperty.Register("ShowSMS", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.SMS); else myControl.DeleteOkButton(ButtonType.SMS);
        }));

        /// <summary>
        /// Toggles the Import button, whose click calls ImportFunc.
        /// </summary>
        public bool ShowImport
        {
            get { return (bool)GetValue(ShowImportProperty); }
            set { SetValue(ShowImportProperty, value); }
        }
        public static readonly DependencyProperty ShowImportProperty =
        DependencyProperty.Register("ShowImport", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Import); else myControl.DeleteOkButton(ButtonType.Import);
        }));

        /// <summary>
        /// Toggles the Export button, whose click calls ExportFunc.
        /// </summary>
        public bool ShowExport
        {
            get { return (bool)GetValue(ShowExportProperty); }
            set { SetValue(ShowExportProperty, value); }
        }
        public static readonly DependencyProperty ShowExportProperty =
        DependencyProperty.Register("ShowExport", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Export); else myControl.DeleteOkButton(ButtonType.Export);
        }));

        /// <summary>
        /// Toggles the Link button, whose click calls LinkFunc; setShortcut has no text for Link.
        /// </summary>
        public bool ShowLink
        {
            get { return (bool)GetValue(ShowLinkProperty); }
            set { SetValue(ShowLinkProperty, value); }
        }
        public static readonly DependencyProperty ShowLinkProperty =
        DependencyProperty.Register("ShowLink", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Link); else myControl.DeleteOkButton(ButtonType.Link);
        }));

        /// <summary>
        /// Toggles the Save button, whose click calls SaveFunc.
        /// </summary>
        public bool ShowSave
        {
            get { return (bool)GetValue(ShowSaveProperty); }
            set { SetValue(ShowSaveProperty, value); }
        }
        public static readonly DependencyProperty ShowSaveProperty =
        DependencyProperty.Register("ShowSave", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Save); else myControl.DeleteOkButton(ButtonType.Save);
        }));

        /// <summary>
        /// Toggles the Info button, whose click calls InfoFunc.
        /// </summary>
        public bool ShowInfo
        {
            get { return (bool)GetValue(ShowInfoProperty); }
            set { SetValue(ShowInfoProperty, value); }
        }
        public static readonly DependencyProperty ShowInfoProperty =
        DependencyProperty.Register("ShowInfo", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Info); else myControl.DeleteOkButton(ButtonType.Info);
        }));

        /// <summary>
        /// Toggles the ClearData button, whose click calls ClearDataFunc.
        /// </summary>
        public bool ShowClearData
        {
            get { return (bool)GetValue(ShowClearDataProperty); }
            set { SetValue(ShowClearDataProperty, value); }
        }
        public static readonly DependencyProperty ShowClearDataProperty =
        DependencyProperty.Register("ShowClearData", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.ClearData); else myControl.DeleteOkButton(ButtonType.ClearData);
        }));

        /// <summary>
        /// Toggles the button of type ButtonType.Delete. Its image is therefore Images/Delete.png,
        /// and its click calls DeleteDataFunc.
        /// </summary>
        public bool ShowDeteteData
        {
            get { return (bool)GetValue(ShowDeteteDataProperty); }
            set { SetValue(ShowDeteteDataProperty, value); }
        }
        public static readonly DependencyProperty ShowDeteteDataProperty =
        DependencyProperty.Register("ShowDeteteData", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Delete); else myControl.DeleteOkButton(ButtonType.Delete);
        }));

        /// <summary>
        /// Brush value for this control, with a black SolidColorBrush as its default.
        /// </summary>
        public Brush Theme
        {
            get { return (Brush)GetValue(ThemeProperty); }
            set { SetValue(ThemeProperty, value); }
        }
        public static readonly DependencyProperty ThemeProperty =
            DependencyProperty.Register("Themes", typeof(Brush), typeof(ActionControl), new PropertyMetadata(new SolidColorBrush(System.Windows.Media.Colors.Black)));

        /// <summary>
        /// Brush value for hover colouring, with a black SolidColorBrush as its default.
        /// </summary>
        public Brush MouseHoverColor
        {
            get { return (Brush)GetValue(MouseHoverColorProperty); }
            set { SetValue(MouseHoverColorProperty, value); }
        }

        public static readonly DependencyProperty MouseHoverColorProperty =
            DependencyProperty.Register("MouseHoverColor", typeof(Brush), typeof(ActionControl), new PropertyMetadata(new SolidColorBrush(System.Windows.Media.Colors.Black)));

        /// <summary>
        /// Toggles the ScheduleJob button, whose click calls ScheduledJobFunc.
        /// </summary>
        public bool ShowScheduleJob
        {
            get { return (bool)GetValue(ShowScheduleJobProperty); }
            set { SetValue(ShowScheduleJobProperty, value); }
        }
        public static readonly DependencyProperty ShowScheduleJobProperty =
        DependencyProperty.Register("ShowScheduleJob", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.ScheduleJob); else myControl.DeleteOkButton(ButtonType.ScheduleJob);
        }));

        /// <summary>
        /// Toggles the FindRepl button, whose click calls FindReplFunc.
        /// </summary>
        public bool ShowFindRepl
        {
            get { return (bool)GetValue(ShowFindReplProperty); }
            set { SetValue(ShowFindReplProperty, value); }
        }
        public static readonly DependencyProperty ShowFindReplProperty =
        DependencyProperty.Register("ShowFindRepl", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.FindRepl); else myControl.DeleteOkButton(ButtonType.FindRepl);
        }));

        /// <summary>
        /// Toggles the Chart button, whose click calls ChartFunc.
        /// </summary>
        public bool ShowChart
        {
            get { return (bool)GetValue(ShowChartProperty); }
            set { SetValue(ShowChartProperty, value); }
        }
        public static readonly DependencyProperty ShowChartProperty =
        DependencyProperty.Register("ShowChart", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Chart); else myControl.DeleteOkButton(ButtonType.Chart);
        }));

        /// <summary>
        /// Toggles the WhatsApp button, whose click calls WhatsAppFunc.
        /// </summary>
        public bool ShowWhatsApp
        {
            get { return (bool)GetValue(ShowWhatsAppProperty); }
            set { SetValue(ShowWhatsAppProperty, value); }
        }
        public static readonly DependencyProperty ShowWhatsAppProperty =
        DependencyProperty.Register("ShowWhatsApp", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.WhatsApp); else myControl.DeleteOkButton(ButtonType.WhatsApp);
        }));

        /// <summary>
        /// Toggles the SampleFile button, whose click calls SampleFileFunc.
        /// </summary>
        public bool ShowSampleFile
        {
            get { return (bool)GetValue(ShowSampleFileProperty); }
            set { SetValue(ShowSampleFileProperty, value); }
        }
        public static readonly DependencyProperty ShowSampleFileProperty =
        DependencyProperty.Register("ShowSampleFile", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.SampleFile); else myControl.DeleteOkButton(ButtonType.SampleFile);
        }));

        /// <summary>
        /// Toggles the Split button, whose click calls SplitFunc; setShortcut has no text for
        /// Split.
        /// </summary>
        public bool ShowSplit
        {
            get { return (bool)GetValue(ShowSplitProperty); }
            set { SetValue(ShowSplitProperty, value); }
        }
        public static readonly DependencyProperty ShowSplitProperty =
        DependencyProperty.Register("ShowSplit", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Split); else myControl.DeleteOkButton(ButtonType.Split);
        }));

        /// <summary>
        /// Toggles the Settings button, whose click calls SettingsFunc; setShortcut has no text for
        /// Settings.
        /// </summary>
        public bool ShowSettings
        {
            get { return (bool)GetValue(ShowSettingsProperty); }
            set { SetValue(ShowSettingsProperty, value); }
        }
        public static readonly DependencyProperty ShowSettingsProperty =
        DependencyProperty.Register("ShowSettings", typeof(bool), typeof(ActionControl), new PropertyMetadata(false, (src, d) =>
        {
            var myControl = src as ActionControl;
            if ((bool)d.NewValue) myControl.SetOkButton(ButtonType.Settings); else myControl.DeleteOkButton(ButtonType.Settings);
        }));

        /// <summary>
        /// XAML creates the control with this constructor and only afterwards applies the
        /// properties set where the control is used. The registry therefore exists before any Show*
        /// callback reaches GetButton.
        /// </summary>
        public ActionControl()
        {
            InitializeComponent();
            ButtonHostType = new Dictionary<ButtonType, Button>();
            // Margins and splitters wait for Loaded so that every Show* property set at creation
            // has already added its button.
            Loaded += new RoutedEventHandler(Navigator_Loaded);
        }

        private void Navigator_Loaded(object sender, RoutedEventArgs e)
        {
            // Loaded can fire again, for example when the control is re-added to the visual tree.
            // Unsubscribing here keeps a second pass from inserting another round of splitters.
            Loaded -= new RoutedEventHandler(Navigator_Loaded);
            AssignSingleButtonMargin();
            AddSplitter();
        }

        /// <summary>
        /// Every toolbar button's Tag holds its ButtonType. Convert.ToString turns it into the enum
        /// name, which ExecuteFunctions parses back with Enum.Parse.
        /// </summary>
        private void button_Click(object sender, RoutedEventArgs e)
        {
            var _Button = sender as Button;
            if (_Button != null) ExecuteFunctions(Convert.ToString(_Button.Tag));
        }

        /// <summary>
        /// With one registered button, that button gets 20 units of margin on both sides. With
        /// more, the first Button found in btnPanel gets a left margin of 20 and the last gets a
        /// right margin of 20. Running before AddSplitter keeps this based on buttons only.
        /// </summary>
        private void AssignSingleButtonMargin()
        {
            if (ButtonHostType.Count() > 0)
            {
                if (ButtonHostType.Count() == 1) ButtonHostType.ToList().First().Value.Margin = new Thickness(20, 0, 20, 0);
                else
                {
                    // The search walks btnPanel itself rather than the dictionary, so "first" and
                    // "last" follow on-screen order, which matters when the pager was inserted at
                    // index 0.
                    ControlFinder.FindAllChildren<Button>(btnPanel, null).FirstOrDefault().Margin = new Thickness(20, 0, 0, 0);
                    ControlFinder.FindAllChildren<Button>(btnPanel, null).LastOrDefault().Margin = new Thickness(0, 0, 20, 0);
                }
            }
        }
        private void AddSplitter()
        {
            // The index starts at 1 and steps by 2 because each insert shifts the later children
            // right and raises Count. For example, with buttons A, B and C: i=1 gives A S B C, i=3
            // gives A S B S C, and i=5 stops. So n buttons get n−1 splitters.
            for (int i = 1; i < btnPanel.Children.Count; i = i + 2)
                btnPanel.Children.Insert(i, new Splitter());
        }
        private Button GetButton(ButtonType myButtonType)
        {
            // A linear scan of the dictionary. When the type is not registered, FirstOrDefault
            // yields a default KeyValuePair whose Value is null, so callers test for null.
            return ButtonHostType.ToList().Where(z => z.Key == myButtonType).FirstOrDefault().Value;
        }
        private bool AnyNavigator()
        {
            var _Lst = ButtonHostType.ToList();
            // Used by SetNavigator as a guard: if any one of the four pager buttons is already
            // registered, the pager is not inserted again.
            return _Lst.Any(z => z.Key == ButtonType.First || z.Key == ButtonType.Last || z.Key == ButtonType.Previous || z.Key == ButtonType.Next);
        }
        /// <summary>
        /// Removes the registered button for this type from btnPanel. If there is none, nothing
        /// happens. Any exception becomes a message box naming the type instead of propagating into
        /// the property-change callback.
        /// </summary>
        private void DeleteOkButton(ButtonType myButtonType)
        {
            try
            {
                var ExistingButton = GetButton(myButtonType);
                if (ExistingButton != null) btnPanel.Children.Remove(ExistingButton);
            }
            catch (Exception Ex)
            {
                var c = MessageBox.Show(string.Format("Delete Exception of: {0}", myButtonType));
            }
        }
        /// <summary>
        /// For an ordinary type, a new button is appended to the end of btnPanel only when the
        /// registry has none. Navigator is handled by SetNavigator instead. Exceptions are shown as
        /// a message box with their text.
        /// </summary>
        private void SetOkButton(ButtonType myButtonType)
        {
            try
            {
                if (myButtonType != ButtonType.Navigator)
                {
                    var _Button = GetButton(myButtonType);
                    if (_Button == null) btnPanel.Children.Add(GetNormalButton(myButtonType));

                }
                else SetNavigator();
            }
            catch (Exception Ex) { var c = MessageBox.Show(Ex.Message); }
        }
        /// <summary>
        /// Returns null when the type is already registered, which callers avoid by checking
        /// GetButton first. Otherwise it builds a 37×37 button using the "WhiteButton" style from
        /// this control's resources. The image path is built from the enum name, so ButtonType.Save
        /// loads /AppControls;component/Images/Save.png.
        /// </summary>
        private Button GetNormalButton(ButtonType myButtonType)
        {
            var _Button = GetButton(myButtonType);
            if (_Button != null) return null;
            else
            {
                var btn = new Button()
                {
                    Tag = myButtonType,
                    Height = 37,
                    Width = 37,
                    Cursor = System.Windows.Input.Cursors.Hand,
                    Style = Resources["WhiteButton"] as Style,
                    Content = new Image
                    {
                        Source = new BitmapImage(new Uri(string.Format("/AppControls;component/Images/{0}.png", myButtonType), UriKind.Relative)),
                        VerticalAlignment = System.Windows.VerticalAlignment.Center
                    }
                };

                _Button = btn;
                // The tooltip is the ButtonType value itself, so hovering shows the enum name;
                // ShowShortCuts places its own separate tooltips.
                ToolTipService.SetToolTip(_Button, myButtonType);
                _Button.Click += new RoutedEventHandler(button_Click);
                // Registering before returning means a later GetButton call for this type finds
                // the button and no duplicate is made.
                ButtonHostType.Add(myButtonType, _Button);

                return _Button;

            }
        }
        private void SetNavigator()
        {
            // The AnyNavigator check ensures that none of the four types is registered. Each
            // GetNormalButton call below therefore returns a new button rather than null.
            if (AnyNavigator()) return;
            // Fixed indexes 0 to 3 put the pager in front of any buttons already present, in the
            // order First, Previous, Next, Last.
            btnPanel.Children.Insert(0, GetNormalButton(ButtonType.First));
            btnPanel.Children.Insert(1, GetNormalButton(ButtonType.Previous));
            btnPanel.Children.Insert(2, GetNormalButton(ButtonType.Next));
            btnPanel.Children.Insert(3, GetNormalButton(ButtonType.Last));
        }
        /// <summary>
        /// Runs one toolbar action by its enum name. Enum.Parse matches names case-sensitively and
        /// throws ArgumentException for a name that is not a ButtonType. Navigation types change
        /// ActiveIndex; every other handled type calls its Func&lt;bool&gt; or shows a message box
        /// when that Func is null.
        /// </summary>
        public void ExecuteFunctions(string myButtonType)
        {
            var action = (ButtonType)Enum.Parse(typeof(ButtonType), myButtonType);
            // In view-only mode only paging and the read-style actions listed here run. Any other
            // action shows a permission message and stops before the switch.
            if (MySettings.ViewOnly && !(action == ButtonType.First || action == ButtonType.Previous || action == ButtonType.Last || action == ButtonType.Next
                || action == ButtonType.Browse || action == ButtonType.BrowseData || action == ButtonType.ExportToExcel || action == ButtonType.Print ||
                action == ButtonType.Search || action == ButtonType.Refresh || action == ButtonType.Ok))
            {
                MessageBoxResult result = MessageBox.Show("You don't have permission to Open/Update this page.");
                return;
            }
            switch (action)
            {
                case ButtonType.Next:
                    // Next does nothing once ActiveIndex equals _TotalCount. For example, with 5
                    // pages, index 4 becomes 5 and raises the event, while index 5 stays put and
                    // raises nothing.
                    if (ActiveIndex == _TotalCount) return; ActiveIndex++;
                    break;
                case ButtonType.Previous:
                    // Previous stops only when the index is already 0; from 1 it moves to 0 and
                    // raises PagerIndexChanged.
                    if (ActiveIndex == 0) return; ActiveIndex--;
                    break;
                case ButtonType.First:
                    // First sets 1 whatever TotalCount holds, so even with no items the index
                    // becomes 1 and the event fires.
                    ActiveIndex = 1;
                    break;
                case ButtonType.Last:
                    // Last jumps straight to _TotalCount; with TotalCount 0 this sets the index to
                    // 0.
                    ActiveIndex = _TotalCount;
                    break;
                case ButtonType.BrowseData:
                    // Callback results are discarded throughout this switch; only the Execute*Func
                    // wrappers pass a callback's bool back to a caller.
                    if (BrowseFunc != null) BrowseFunc();
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.ExportToExcel:
                    if (ExportToExcelFunc != null)
                    {
                        var c = ExportToExcelFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Print:
                    if (PrintFunc != null)
                    {
                        var c = PrintFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.SendMail:
                    if (SendMailFunc != null)
                    {
                        var c = SendMailFunc();
                    }
                    else MessageBox.Show("No BrowseData Function specified");
                    break;
                case ButtonType.Search:
                    if (SearchFunc != null)
                    {
                        var c = SearchFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Refresh:
                    if (RefreshFunc != null)
                    {
                        var c = RefreshFunc();
                    }
                    else MessageBox.Show("No BrowseData Function specified");
                    break;
                case ButtonType.Ok:
                    if (OkFunc != null)
                    {
                        var c = OkFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.SMS:
                    if (SMSFunc != null)
                    {
                        var c = SMSFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Import:
                    if (ImportFunc != null)
                    {
                        var c = ImportFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Export:
                    if (ExportFunc != null)
                    {
                        var c = ExportFunc();
                    }
                    else MessageBox.Show("No BrowseData Function specified");
                    break;
                case ButtonType.Save:
                    if (SaveFunc != null)
                    {
                        var c = SaveFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.ClearData:
                    if (ClearDataFunc != null) ClearDataFunc();
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.FindRepl:
                    if (FindReplFunc != null)
                    {
                        var c = FindReplFunc();

                    }
                    else MessageBox.Show("No BrowseData Function specified");
                    break;
                case ButtonType.Delete:
                    if (DeleteDataFunc != null)
                    {
                        var c = DeleteDataFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.ScheduleJob:
                    if (ScheduledJobFunc != null)
                    {
                        var c = ScheduledJobFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Info:
                    if (InfoFunc != null)
                    {
                        var c = InfoFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Chart:
                    if (ChartFunc != null)
                    {
                        var c = ChartFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.WhatsApp:
                    if (WhatsAppFunc != null)
                    {
                        var c = WhatsAppFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Link:
                    if (LinkFunc != null) LinkFunc();
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.SampleFile:
                    if (SampleFileFunc != null) SampleFileFunc();
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Split:
                    if (SplitFunc != null)
                    {
                        var c = SplitFunc();

                    }
                    else
                    {
                        MessageBoxResult result = MessageBox.Show("No BrowseData Function specified");
                        return;
                    }
                    break;
                case ButtonType.Settings:
                    if (SettingsFunc != null)
                    {
                        var c = SettingsFunc();
                    }
                    else MessageBox.Show("No BrowseData Function specified");
                    break;
                // ButtonType values without a case here, such as Navigator or Browse, pass the
                // ViewOnly check where allowed and then do nothing.
                default:
                    break;
            }
        }
        /// <summary>
        /// Disabling drops the button to 40% opacity as well as setting IsEnabled, so the greyed
        /// look does not depend on the style. Enabling restores full opacity. After Dispose the
        /// registry is null and the call does nothing. A type that was never added produces a
        /// message box.
        /// </summary>
        public void EnableButton(ButtonType buttonType, bool IsEnabled = true)
        {
            if (ButtonHostType != null)
            {
                var btn = GetButton(buttonType);
                if (btn != null)
                {
                    btn.Opacity = IsEnabled == false ? 0.4 : 1;
                    btn.IsEnabled = IsEnabled;
                }
                else
                {
                    MessageBoxResult mbsResult1 = MessageBox.Show(string.Format("Button of \"{0}\" type is not available on this page", buttonType));
                }
            }
        }
        /// <summary>
        /// Each Execute*Func wrapper calls its callback only when the button is registered and
        /// enabled, and returns that callback's result. Otherwise it returns false, so a hidden or
        /// disabled button also blocks keyboard callers. This is the only public wrapper; the rest
        /// are internal.
        /// </summary>
        public bool ExecuteExportToExcelFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.ExportToExcel) != null && GetButton(ButtonType.ExportToExcel).IsEnabled)
                return ExportToExcelFunc();
            else
                return returningValue;
        }
        internal bool ExecuteInfoFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Info) != null && GetButton(ButtonType.Info).IsEnabled)
                return InfoFunc();
            else
                return returningValue;
        }
        internal bool ExecuteScheduleJobFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.ScheduleJob) != null && GetButton(ButtonType.ScheduleJob).IsEnabled)
                return ScheduledJobFunc();
            else
                return returningValue;
        }
        internal bool ExecuteClearDataFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.ClearData) != null && GetButton(ButtonType.ClearData).IsEnabled)
                return ClearDataFunc();
            else
                return returningValue;
        }
        /// <summary>
        /// The nested form gives the same outcome as the other wrappers: the callback's result when
        /// the FindRepl button exists and is enabled, and false otherwise.
        /// </summary>
        internal bool ExecuteFindReplFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.FindRepl) != null)
            {
                if (GetButton(ButtonType.FindRepl).IsEnabled) returningValue = FindReplFunc();
                else return returningValue;
            }
            return returningValue;
        }
        internal bool ExecuteExportFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Export) != null && GetButton(ButtonType.Export).IsEnabled)
                return ExportFunc();
            else
                return returningValue;
        }
        internal bool ExecuteImportFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Import) != null && GetButton(ButtonType.Import).IsEnabled)
                return ImportFunc();
            else
                return returningValue;
        }
        internal bool ExecuteSMSFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.SMS) != null && GetButton(ButtonType.SMS).IsEnabled)
                return SMSFunc();
            else
                return returningValue;
        }
        internal bool ExecuteOkFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Ok) != null && GetButton(ButtonType.Ok).IsEnabled)
                return OkFunc();
            else
                return returningValue;
        }
        internal bool ExecuteSendMailFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.SendMail) != null && GetButton(ButtonType.SendMail).IsEnabled)
                return SendMailFunc();
            else
                return returningValue;
        }
        internal bool ExecutePrintFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Print) != null && GetButton(ButtonType.Print).IsEnabled)
                return PrintFunc();
            else
                return returningValue;
        }
        internal bool ExecuteRefreshFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Refresh) != null && GetButton(ButtonType.Refresh).IsEnabled)
                return RefreshFunc();
            else
                return returningValue;
        }
        internal bool ExecuteSearchFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Search) != null && GetButton(ButtonType.Search).IsEnabled)
                return SearchFunc();
            else
                return returningValue;
        }
        internal bool ExecuteBrowseFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.BrowseData) != null && GetButton(ButtonType.BrowseData).IsEnabled)
                return BrowseFunc();
            else
                return returningValue;
        }

        #region Keys sent by MyKeyBoardManager, BaseDXWindow and BaseChildWindow
        // These callers name actions this ActionControl does not have under those names. An action
        // it has goes to its Execute*Func; the others report the key as not handled (false). Written
        // from the callers; the source holds no bodies for them.
        internal bool ExecuteSave() { return ExecuteSaveFunc(); }
        internal bool ExecuteInfo() { return ExecuteInfoFunc(); }
        internal bool ExecuteActionOKCommand() { return ExecuteOkFunc(); }
        internal bool ExecuteActionCANCELCommand() { return false; }
        internal bool ExecuteBox() { return false; }
        internal bool ExecuteCancel() { return false; }
        internal bool ExecuteReport() { return false; }
        internal bool ExecutePreview() { return false; }
        internal bool ExecuteExit() { return false; }
        internal bool ExecuteConfigureExcel() { return false; }
        internal bool RunOpen() { return false; }
        internal bool ExecuteMerge() { return false; }
        internal bool ExecuteScan() { return false; }
        internal bool ExecuteDeleteScan() { return false; }
        internal bool ExecuteHelp() { return false; }
        internal bool ExecuteShortcut() { return false; }
        internal bool RunMessagingClient() { return false; }
        #endregion

        /// <summary>
        /// Called by ExecuteSave in the region above; returns SaveFunc's result only while the Save
        /// button is present and enabled.
        /// </summary>
        internal bool ExecuteSaveFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Save) != null && GetButton(ButtonType.Save).IsEnabled)
                return SaveFunc();
            else
                return returningValue;
        }
        /// <summary>
        /// Keyed on ButtonType.Delete but calls DeleteDataFunc, the same callback a click on that
        /// button reaches through ExecuteFunctions.
        /// </summary>
        internal bool ExecuteDeleteFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Delete) != null && GetButton(ButtonType.Delete).IsEnabled)
                return DeleteDataFunc();
            else
                return returningValue;
        }

        /// <summary>
        /// Same registered-and-enabled gate as the other wrappers, written in nested form; false
        /// when the Chart button is absent or disabled.
        /// </summary>
        internal bool ExecuteChartFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Chart) != null)
            {
                if (GetButton(ButtonType.Chart).IsEnabled) returningValue = ChartFunc();
                else return returningValue;
            }
            return returningValue;
        }
        internal bool ExecuteWhatsAppFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.WhatsApp) != null)
            {
                if (GetButton(ButtonType.WhatsApp).IsEnabled) returningValue = WhatsAppFunc();
                else return returningValue;
            }
            return returningValue;
        }
        internal bool ExecuteSampleFileFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.SampleFile) != null)
            {
                if (GetButton(ButtonType.SampleFile).IsEnabled) returningValue = SampleFileFunc();
                else return returningValue;
            }
            return returningValue;
        }
        internal bool ExecuteSplitFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Split) != null)
            {
                if (GetButton(ButtonType.Split).IsEnabled) returningValue = SplitFunc();
                else return returningValue;
            }
            return returningValue;
        }
        internal bool ExecuteSettingsFunc()
        {
            bool returningValue = false;

            if (GetButton(ButtonType.Settings) != null)
            {
                if (GetButton(ButtonType.Settings).IsEnabled) returningValue = SettingsFunc();
                else return returningValue;
            }
            return returningValue;
        }

        /// <summary>
        /// Detaches the Loaded handler in case the control never loaded, then drops every callback
        /// and the button registry. After this, EnableButton returns without doing anything because
        /// it checks the registry for null.
        /// </summary>
        public void Dispose()
        {
            Loaded -= new RoutedEventHandler(Navigator_Loaded);
            SearchFunc = null;
            BrowseFunc = null;
            PrintFunc = null;
            SendMailFunc = null;
            ExportToExcelFunc = null;
            RefreshFunc = null;
            OkFunc = null;
            SMSFunc = null;
            ImportFunc = null;
            ExportFunc = null;
            FindReplFunc = null;
            SaveFunc = null;
            SettingsFunc = null;
            ClearDataFunc = null;
            DeleteDataFunc = null;
            ScheduledJobFunc = null;
            InfoFunc = null;
            ButtonHostType = null;
            ChartFunc = null;
            WhatsAppFunc = null;
            SampleFileFunc = null;
            LinkFunc = null;
            SplitFunc = null;
        }
    }
}
