/*
 * Hosts a screen's LayoutControl and builds a shared shell around it: a two-column grid with the
 * layout (or a DXTabControl holding it), a wait overlay, a loading panel, validation panel and
 * control, a pop-up and a shortcut panel. Assigning UserContent builds all of these, so IsLoading,
 * LoadingText, ShowInformation and tab calls only take effect after that. Derived screens must
 * implement IBaseControl, which supplies the title, the default focus target and disposal. Loaded
 * registers validation once and focuses the default control. Form state changes from the
 * Operations control then show or hide validation errors. Dispose unhooks events and clears
 * children and references.
 */
using DevExpress.Printing;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Core.WPF.Helpers;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.PdfViewer;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Effects;
using DevExpress.Utils;
using DevExpress.Xpf.Docking;
using System.Reflection;
using DevExpress.Xpf.Docking.Base;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
namespace AppControls
{
    /// <summary>
    /// Child content written between the control's tags in XAML goes to UserContent, whose setter
    /// builds the whole layout around it.
    /// </summary>
    [ContentProperty("UserContent")]
    public class BaseControl : UserControl, IDisposable
    {
        /// <summary>
        /// The bytes come from file through a stream opened here, while fileName only gives the
        /// name. For example, C:\docs\a.pdf becomes a.pdf. columnName is not read.
        /// </summary>
        public string UploadFile(System.IO.FileInfo file, string fileName, UploadControl control, string columnName)
        {
            // Queues the file on the screen's upload control and starts sending it; the row keeps
            // the name the file goes up under (its name without the local folder).
            string serverName = System.IO.Path.GetFileName(fileName);
            control.AddFile(serverName, file.OpenRead());
            control.StartUpload();
            return serverName;
        }

        /// <summary>
        /// Takes the screen out of the element that holds it (MenuPage, when a single-instance
        /// screen closes).
        /// </summary>
        public void RemoveFromVisualTree()
        {
            // Each container type holds children its own way: a Panel keeps a collection, while
            // ContentControl and Decorator have a single slot. Any other parent, or none, leaves
            // the control where it is.
            if (Parent is System.Windows.Controls.Panel) ((System.Windows.Controls.Panel)Parent).Children.Remove(this);
            else if (Parent is System.Windows.Controls.ContentControl) ((System.Windows.Controls.ContentControl)Parent).Content = null;
            else if (Parent is System.Windows.Controls.Decorator) ((System.Windows.Controls.Decorator)Parent).Child = null;
        }

        string _UID, _menuName;
        bool _isLoading;
        /// <summary>
        /// Set on the first Loaded event so that loading report streams and registering validation
        /// run once, even when the control is unloaded and loaded again.
        /// </summary>
        bool isLoaded = false;
        /// <summary>
        /// Subscribers of BaseControlTabChanged; mDXTabControl_SelectionChanged forwards the inner
        /// tab control's selection changes to them.
        /// </summary>
        TabControlSelectionChangedEventHandler SelectionChanged = null;
        public KeyboardNavigationMode TabNavigation { get; set; }
        public string UID { get { return _UID; } set { _UID = value; } }
        public string _MenuName { get { return _menuName; } set { _menuName = value; } }
        /// <summary>
        /// Singlton instance od the Operation Associted.
        /// </summary>
        public Operations _CurrCRUDControl = null;
        /// <summary>
        /// Read-only view of the public field, which derived screens assign. When it is set before
        /// Loaded, form state changes drive the validation panel and focus, and ShowShortCuts is
        /// pushed to it.
        /// </summary>
        public Operations CurrCRUDControl
        {
            get { return _CurrCRUDControl; }
        }
        /// <summary>
        /// Singlton instance od the Actions like Floating Reports Associted.
        /// </summary>
        /// <summary>
        /// The shortcut rows a screen shows in its shortcut-key panel (screens that set base.lstShortcutInfo;
        /// most declare their own list).
        /// </summary>
        protected List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Both action controls only receive the ShowShortCuts flag in this class.
        /// </summary>
        public ActionControl _CurrActionControl = null;
        public ActionControl CurrActionControl
        {
            get { return _CurrActionControl; }
        }
        /// <summary>
        /// For Reports Acc To the data.
        /// </summary>
        public ActionControl _CurrActionControl1 = null;
        public ActionControl CurrActionControl1
        {
            get { return _CurrActionControl1; }
        }
        public object MDI { get { return _MDI; } set { _MDI = value; } }
        bool _allowTabIndexChanged = true;
        /// <summary>
        /// When true, AddTabItem selects the last tab once pending dispatcher work has run; false
        /// leaves the selection alone.
        /// </summary>
        public bool allowTabIndexChanged { get { return _allowTabIndexChanged; } set { _allowTabIndexChanged = value; } }
        #region Properties
        string _LoadingText = string.Empty;

        //For TabControl Header Hint
        string _Title_Hint = string.Empty;

        /// <summary>
        /// Created only when ActAsTabControl is true and ZoomTabAct is false at layout build;
        /// otherwise it stays null, and SelectedTabIndex, ContainsTab and Close treat that as no
        /// tabs.
        /// </summary>
        public DXTabControl TabControl = null;

        //Object Used to Store FocusedElement
        public Control FocusedElement = null;
        /// <summary>
        /// Set by ShowInformation, then run once and cleared when the pop-up closes.
        /// </summary>
        Action _ActionToBeExecutedOnCloseClick = null;
        private bool _HideMenuOnOpen = false;
        public bool HideMenuOnOpen
        {
            get { return _HideMenuOnOpen; }
            set { _HideMenuOnOpen = value; }

        }
        public event TabControlSelectionChangedEventHandler BaseControlTabChanged
        {
            add { SelectionChanged += value; }
            remove { SelectionChanged -= value; }
        }
        public bool AllowMultipleInstance
        {
            get { return _AllowMultipleInstance; }
            set { _AllowMultipleInstance = value; }
        }
        bool _AllowMultipleInstance = true;

        /// <summary>
        /// Falls back to Title when no hint is set or the hint is blank; for example, a hint of " "
        /// yields Title. AddTabItem uses it when no header is given.
        /// </summary>
        public string TitleHint
        {
            get { return string.IsNullOrWhiteSpace(_Title_Hint) ? Title : _Title_Hint; }
            set { _Title_Hint = value; }
        }
        /// <summary>
        /// Without a tab control, reads return 0 and writes are ignored.
        /// </summary>
        public int SelectedTabIndex
        {
            get { return TabControl != null ? TabControl.SelectedIndex : 0; }
            set
            {
                if (TabControl != null)
                    TabControl.SelectedIndex = value;
            }
        }

        #region UserFuntions
        Grid _GridPleaseWait = null, _GridUserInputContainer = null;
        /// <summary>
        /// Changes only take effect once the layout exists (_MyLoadingPanel set). Before that the
        /// value is dropped and the getter keeps returning false.
        /// </summary>
        public bool IsLoading
        {
            get
            {
                return _isLoading;
            }

            set
            {
                // Writing the current value again does nothing, so a repeated true does not reset
                // the cursor or the overlay.
                if (_isLoading != value && _MyLoadingPanel != null)
                {
                    if (value)
                        Cursor = Cursors.Wait;
                    else
                        Cursor = Cursors.Arrow;
                    _isLoading = value;
                    SetPlsWaitGridVisiblility(_isLoading);
                }
            }
        }
        /// <summary>
        /// Opens or closes the flipflop panel. Writes before the layout exists, or of the current
        /// value, are ignored.
        /// </summary>
        public bool ShowShortcutKeyInfo
        {
            get
            {
                return _ShowShortcutKeyInfo;
            }

            set
            {
                if (_ShowShortcutKeyInfo != value && ShortcutKeyInfo != null)
                {
                    _ShowShortcutKeyInfo = value;
                    ShortcutKeyInfo.IsOpen = value;
                }
            }
        }
        /// <summary>
        /// Backing store for UserContent; this class never adds it to the visual tree, since the
        /// grid built below shows the layout itself.
        /// </summary>
        ContentPresenter _ContentPresenter = null;
        internal LayoutControl _MainLayoutControl = null;
        /// <summary>
        /// The screen's own layout, whose editors MyValidationPanel registers. Written from that caller.
        /// </summary>
        public FrameworkElement CurrBaseContainer { get { return _MainLayoutControl; } }
        /// <summary>
        /// The value must be a LayoutControl. Any other value only shows a message and builds
        /// nothing. Exceptions from the build are caught here and not passed on.
        /// </summary>
        public object UserContent
        {
            get
            {
                return _ContentPresenter.Content;
            }
            set
            {
                try
                {
                    _ContentPresenter.Content = value;
                    if (_ContentPresenter != null)
                    {
                        _MainLayoutControl = _ContentPresenter.Content as LayoutControl;
                        if (_MainLayoutControl == null)
                        {
                            // The content stays in the presenter, but no grid, panels or pop-up
                            // exist, so IsLoading, LoadingText and ShowInformation then have no
                            // visible effect.
                            MessageBox.Show("Layout Should Be Layout Control");
                            return;
                        }
                        Main_LayoutControl_ConstructScalableLayout(_MainLayoutControl);
                    }
                }
                catch (Exception)
                {
                }
            }
        }
        /// <summary>
        /// Cache for Title, filled from IBaseControl.GetTitle on first read and cleared on dispose.
        /// </summary>
        string _Title_From_BaseControl = null;
        public string Title
        {
            get
            {
                // A null result from GetTitle is not cached, so GetTitle is asked again on the
                // next read.
                if (_Title_From_BaseControl == null)
                {
                    _Title_From_BaseControl = _IBaseControl.GetTitle();
                }
                return _Title_From_BaseControl;
            }
        }
        /// <summary>
        /// Stored only when the loading panel exists. Hiding the overlay resets the panel's text to
        /// the default, but this property keeps its last value.
        /// </summary>
        public string LoadingText
        {
            get
            {
                return _LoadingText;
            }

            set
            {
                if (_MyLoadingPanel != null)
                {
                    _LoadingText = value;
                    _MyLoadingPanel.LoadingText = value;
                }
            }
        }
        /// <summary>
        /// This same object seen through IBaseControl. It is null in design mode or when the
        /// derived class does not implement the interface.
        /// </summary>
        internal IBaseControl _IBaseControl = null;
        #endregion
        #endregion
        #region Constructors
        /// <summary>
        /// In the designer no events are hooked and no interface check runs. The presenter must
        /// exist before XAML assigns UserContent, which is why it is created here.
        /// </summary>
        public BaseControl()
        {
            if (!DesignerProperties.GetIsInDesignMode(this))
            {
                Loaded += BaseControl_Loaded;
                Unloaded += BaseControl_Unloaded;
                MouseLeftButtonDown += BaseControl_MouseLeftButtonDown;
                MouseRightButtonDown += BaseControl_MouseRightButtonDown;
                _IBaseControl = this as IBaseControl;
                if (_IBaseControl == null)
                    MessageBox.Show(Constants.InternalError_On_BaseControl_BackEndInterface);
            }
            ValidationCollector = new ValidationCollector();
            _ContentPresenter = new ContentPresenter();

        }
        #endregion
        /// <summary>
        /// Read only while UserContent builds the layout, so it must be set before the content is
        /// assigned to have an effect.
        /// </summary>
        public static readonly DependencyProperty ActAsTabControlProperty =
        DependencyProperty.Register("ActAsTabControl", typeof(bool), typeof(BaseControl),
        new PropertyMetadata(false));
        /// <summary>
        /// Header of the first tab, the one holding the screen's own layout.
        /// </summary>
        public static readonly DependencyProperty TabHeaderProperty =
       DependencyProperty.Register("TabHeader", typeof(string), typeof(BaseControl),
       new PropertyMetadata(null));
        public bool ActAsTabControl
        {
            get { return (bool)GetValue(ActAsTabControlProperty); }
            set { SetValue(ActAsTabControlProperty, value); }
        }
        public string TabHeader
        {
            get { return (string)GetValue(TabHeaderProperty); }
            set { SetValue(TabHeaderProperty, value); }
        }
        #region PopUpControl & its Methods.
        /// <summary>
        /// Each call makes a new pop-up wired to the blur and focus handlers; the layout keeps the
        /// one stored in PopUpControl.
        /// </summary>
        public MyControlPopUp ConfigurePopUpControl()
        {
            MyControlPopUp mPopUpPanelControl = new MyControlPopUp();
            mPopUpPanelControl.ControlPopupClosed += mMyControlPopUp_ControlPopupClosed;
            mPopUpPanelControl.ControlPopupOpened += mMyControlPopUp_ControlPopupOpened;
            return mPopUpPanelControl;
        }
        /// <summary>
        /// Remembers the focused element unless a caller such as ShowInformation already named a
        /// target, then blurs the screen's content with radius 2 while the pop-up is open.
        /// </summary>
        private void mMyControlPopUp_ControlPopupOpened(object sender, EventArgs e)
        {

            if (FocusedElement == null)
            {
                FocusedElement = FocusManager.GetFocusedElement(this) as Control;
            }
            UIElement _UIElement = (UIElement)UserContent;
            var blur = new BlurEffect();
            blur.Radius = 2;
            _UIElement.Effect = blur;
        }
        /// <summary>
        /// Removes the blur, then returns focus to the saved or given element, else to whatever has
        /// focus now, else to the screen's default control. The saved element is cleared so the
        /// next pop-up starts fresh, and the close action runs at most once.
        /// </summary>
        private void mMyControlPopUp_ControlPopupClosed(object sender, EventArgs e)
        {
            ((UIElement)UserContent).Effect = null;
            if (FocusedElement == null)
            {
                FocusedElement = FocusManager.GetFocusedElement(this) as Control;
            }
            Control mFocusControl = FocusedElement ?? _IBaseControl.DefaultFocusableControl;
            SetFocus(mFocusControl);
            FocusedElement = null;
            if (_ActionToBeExecutedOnCloseClick != null)
            {
                _ActionToBeExecutedOnCloseClick();
                _ActionToBeExecutedOnCloseClick = null;
            }
        }
        #endregion
        #region Configure Functions
        /// <summary>
        /// Column 0 (star) holds the layout or tab control and the overlays. Column 1 (auto) holds
        /// only the validation panel. Children added later draw on top, so the wait grid covers the
        /// layout and the panels cover the wait grid.
        /// </summary>
        private void Main_LayoutControl_ConstructScalableLayout(LayoutControl layoutControl)
        {
            try
            {
                _GridUserInputContainer = new Grid();
                // First Create the Content Grid
                _GridUserInputContainer.ColumnDefinitions.Add(new ColumnDefinition { Width = new GridLength(1, GridUnitType.Star) });
                _GridUserInputContainer.ColumnDefinitions.Add(new ColumnDefinition { Width = GridLength.Auto });
                // Set  this as Content
                Content = _GridUserInputContainer;
                _GridPleaseWait = new Grid { Visibility = Visibility.Collapsed };
                // Initialize the BorderColor On BaseControl
                BorderBrush = new SolidColorBrush(Colors.Black);
                BorderThickness = new Thickness(0.2);
                // ZoomTabAct set to true forces the plain layout even when ActAsTabControl is set.
                if (!ZoomTabAct && ActAsTabControl)
                {
                    TabControl = CreateDXTabControlAndSetThisAsContent(layoutControl);
                    _GridUserInputContainer.Children.Add(TabControl);
                }
                else
                {
                    _GridUserInputContainer.Children.Add(layoutControl);
                }
                _GridUserInputContainer.Children.Add(_GridPleaseWait);
                // These panels must exist before the Add calls below. Registering the validation
                // panel waits for the Loaded event.
                _MyLoadingPanel = ConfigureMyLoadingPanelAndReturnIT();
                ValidationPanel = ConfigureMyValidationPanelAndReturnIT();
                ValidationControl = ConfigureMyValidationControlAndReturnIT();
                PopUpControl = ConfigurePopUpControl();
                ShortcutKeyInfo = ConfigureFlipFlopShortcutInfoAndReturnIT();
                _GridUserInputContainer.Children.Add(_MyLoadingPanel);
                _GridUserInputContainer.Children.Add(ValidationPanel);
                _GridUserInputContainer.Children.Add(ValidationControl);
                _GridUserInputContainer.Children.Add(ShortcutKeyInfo);
                if (IsLoading)
                {
                    IsLoading = true;
                }
            }
            catch (Exception)
            {
                // Rethrown to the UserContent setter, which catches it.
                throw;
            }
        }
        /// <summary>
        /// Queued at Input priority so focus moves after pending layout work. A null control is
        /// skipped when the queued work runs, and Focus and Keyboard.Focus are both applied to the
        /// same control.
        /// </summary>
        public static void SetFocus(Control control)
        {
            Application.Current.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Input,
                new Action(delegate
                {
                    if (control != null)
                    {
                        Boolean result = control.Focus();
                        Keyboard.Focus(control);
                    }
                }));
        }

        /// <summary>
        /// Applies a screen's saved "DisableCtrl" setting (written from its callers: the source is not
        /// in the repository). When disable is true, every named editor of the screen is disabled
        /// except those listed, comma-separated, in exceptNames (the day's inputs such as the
        /// transaction date); with false nothing changes. menuId names the screen; it is not used here.
        /// </summary>
        public static void DisableCtrl(FrameworkElement screen, bool disable, string menuId, string exceptNames)
        {
            if (screen == null || !disable)
                return;
            // Names are trimmed, so "dtDate, txtRef" excepts dtDate and txtRef. A null or empty
            // list excepts nothing, because unnamed editors are already skipped.
            HashSet<string> except = new HashSet<string>((exceptNames ?? string.Empty).Split(',').Select(x => x.Trim()));
            DisableEditors(screen, except);
        }

        /// <summary>
        /// Walks the logical tree depth first, so an editor's own children are visited too.
        /// Elements that exist only inside templates are not in the logical tree and are not
        /// reached. Name matching is case-sensitive.
        /// </summary>
        private static void DisableEditors(DependencyObject parent, HashSet<string> except)
        {
            foreach (object child in LogicalTreeHelper.GetChildren(parent))
            {
                DevExpress.Xpf.Editors.BaseEdit edit = child as DevExpress.Xpf.Editors.BaseEdit;
                if (edit != null && !string.IsNullOrEmpty(edit.Name) && !except.Contains(edit.Name))
                    edit.IsEnabled = false;
                if (child is DependencyObject)
                    DisableEditors((DependencyObject)child, except);
            }
        }
        #endregion
        #region ShowWaitHint Functions
        /// <summary>
        /// Controls Visiblilty of ProgressMessage on Operation/lists/ShowInformation(Progress Control).
        /// </summary>
        /// <param name="ShowGrid">False to hide and grid/true to show and hide Cotnrol.</param>
        private void SetPlsWaitGridVisiblility(bool ShowGrid)
        {
            if (ShowGrid)
            {
                // A transparent brush, unlike no brush, still receives mouse hits, so while
                // loading, clicks land on the overlay and not on the layout below.
                var myColor = Colors.Transparent;
                _GridPleaseWait.Background = new SolidColorBrush(myColor);
                _GridPleaseWait.Visibility = Visibility.Visible;
            }
            else
            {
                _GridPleaseWait.Visibility = Visibility.Collapsed;
                // Resets the text so a message from StartLoadingPanel does not carry into the next
                // load.
                _MyLoadingPanel.LoadingText = Constants.LoadingIndicatorText;

            }
        }
        /// <summary>
        /// If loading is already on, only the text changes, because IsLoading ignores the repeated
        /// true.
        /// </summary>
        public void StartLoadingPanel(string LoadingText)
        {
            if (_MyLoadingPanel != null)
            {
                _MyLoadingPanel.LoadingText = LoadingText;
                IsLoading = true;
            }
        }
        #endregion
        #region ShowInformation Functions
        public void ShowInformation(string vMessage)
        {
            ShowInformation(vMessage, null, null);
        }
        /// <summary>
        /// Loading is switched off first so the wait overlay does not cover the message. A blank
        /// message still stores the focus target and close action, which then wait for the next
        /// pop-up close.
        /// </summary>
        public void ShowInformation(string vMessage, Control vFocusedElement, Action vOnClosingAction)
        {
            if (vFocusedElement != null)
            {
                FocusedElement = vFocusedElement;
            }
            if (vOnClosingAction != null)
            {
                _ActionToBeExecutedOnCloseClick = vOnClosingAction;
            }
            if (IsLoading)
            {
                IsLoading = false;
            }
            if (PopUpControl != null)
            {
                if (string.IsNullOrWhiteSpace(vMessage))
                    return;
                PopUpControl.SetPopUpText(vMessage);
                PopUpControl.IsOpen = true;
            }
        }
        #endregion

        /// <summary>
        /// Index of the tab waiting for close confirmation; the dialog's Closed handler reads it
        /// once the user answers.
        /// </summary>
        int indextoClose = 0;
        #region DocumentMethods
        /// <summary>
        /// The first tab holds the screen's layout and never gets AllowHide set to True, so
        /// CurrTabControl_TabHiding never removes it.
        /// </summary>
        private DXTabControl CreateDXTabControlAndSetThisAsContent(UIElement contentControl)
        {
            var tabControl = new DXTabControl() { TabContentCacheMode = TabContentCacheMode.None };
            tabControl.Items.Add(new DXTabItem() { Header = TabHeader, Content = contentControl, IsTabStop = false });

            tabControl.IsTabStop = false;
            tabControl.TabHiding += CurrTabControl_TabHiding;
            tabControl.SelectionChanged += mDXTabControl_SelectionChanged;
            return tabControl;
        }


        /// <summary>
        /// Passes the inner tab control's selection changes on to BaseControlTabChanged
        /// subscribers.
        /// </summary>
        private void mDXTabControl_SelectionChanged(object sender, TabControlSelectionChangedEventArgs e)
        {
            if (SelectionChanged != null)
            {
                SelectionChanged(sender, e);
            }
        }
        private void mDXTabControl_TabHiding(object sender, TabControlTabHidingEventArgs e)
        {

        }
        private void RemoveUserControlFromHere(int removeAtIndex)
        {
            TabControl.TabHiding -= CurrTabControl_TabHiding;
            TabControl.Items.RemoveAt(removeAtIndex);
            TabControl.TabHiding += CurrTabControl_TabHiding;
            // After the removal, every DXTabControl found under this control is dropped as a
            // logical child of it.
            foreach (var item in ControlFinder.FindAllChildren<DXTabControl>(this, null))
            {
                RemoveLogicalChild(item);
            }
        }
        /// <summary>
        /// The built-in hide is always cancelled, so tabs are removed only here and only when
        /// AllowHide is True, as AddTabItem sets it. When a close confirmation setting is on,
        /// removal waits for the dialog's answer.
        /// </summary>
        private void CurrTabControl_TabHiding(object sender, TabControlTabHidingEventArgs e)
        {
            try
            {
                e.Cancel = true;
                DXTabItem _DXTabItemBeingClosed = (DXTabItem)TabControl.Items[e.TabIndex];
                if (_DXTabItemBeingClosed.AllowHide == DefaultBoolean.True)
                {
                    FenraTo.ReportProgressBar.CloseReportProgress();
                    if (MySettings.ConfEscapeClose || MySettings.ConfClose)
                    {
                        indextoClose = e.TabIndex;
                        EventHandler myConfimrmationMessageHandler = null;
                        myConfimrmationMessageHandler = (ab, pc) =>
                        {
                            // A true answer disposes a tab that holds a BaseControl, then removes
                            // the tab at indextoClose.
                            if (MyMessageHelper.DialogResult.Value)
                            {
                                if (_DXTabItemBeingClosed.Content as BaseControl != null)
                                    (_DXTabItemBeingClosed.Content as BaseControl).Dispose();
                                RemoveUserControlFromHere(indextoClose);
                            }
                        };
                        MyMessageHelper.Closed += myConfimrmationMessageHandler;
                        IMessageBox = MyMessageHelper.ShowConfirmation("Are you sure you want to close " + string.Format("'{0}'", _DXTabItemBeingClosed.Header));
                    }
                    else
                        RemoveUserControlFromHere(e.TabIndex);
                }
            }
            catch (Exception __e)
            {
                // Any error while closing is shown as a message box with the full exception text.
                MessageBox.Show(__e.ToString());
            }
        }
        /// <summary>
        /// Works only in tab mode. If the element has a GridControl ancestor and a tab with the
        /// same header (ignoring case) exists, ContainsTab selects that tab, the queued step then
        /// selects the last tab, and nothing is added.
        /// </summary>
        public DXTabItem AddTabItem(FrameworkElement vFrameworkElement, object vHeader = null)
        {
            if (!ActAsTabControl)
            {
                MessageBox.Show("Tab Should Be added Only when ActAsTabControl is true");
                return null;
            }
            if (LayoutHelper.FindParentObject<GridControl>(vFrameworkElement) != null && ContainsTab(Convert.ToString(vHeader)))
            {
                var nulldsp = Dispatcher.BeginInvoke((Action)delegate
                {
                    SelectedTabIndex = TabControl.Items.Count - 1;
                });
                return null;
            }
            var myTabItem = new DXTabItem();
            // The header falls back to TitleHint, which in turn falls back to Title.
            myTabItem.Header = vHeader ?? TitleHint;
            myTabItem.Content = vFrameworkElement;
            myTabItem.AllowHide = DefaultBoolean.True;

            try
            {
                if (vFrameworkElement != null)
                {
                    myTabItem.Content = vFrameworkElement;
                }
            }
            catch (Exception o)
            {
                MessageBox.Show(o.Message, "Exception on SubForm");
            }
            if (LayoutHelper.FindParentObject<GridControl>(vFrameworkElement) == null || !ContainsTab(Convert.ToString(vHeader)))
            {
                TabControl.Items.Add(myTabItem);
            }
            // The index is read when the queued work runs, so several tabs added in one pass end
            // with the last one selected.
            if (allowTabIndexChanged)
            {
                var nulldsp = Dispatcher.BeginInvoke((Action)delegate
                {
                    SelectedTabIndex = TabControl.Items.Count - 1;
                });
            }

            MyExtendedMethods.ConfigureRadioButtonScope(vFrameworkElement);
            return myTabItem;
        }
        /// <summary>
        /// Compares headers as text, ignoring case; for example, "Orders" matches "ORDERS". Besides
        /// answering, it selects the first match. A null or empty header never matches.
        /// </summary>
        public bool ContainsTab(string vTabHeader)
        {
            if (TabControl == null)
                return false;
            if (string.IsNullOrEmpty(vTabHeader))
                return false;
            foreach (DXTabItem tabItem in TabControl.Items)
            {
                if (Convert.ToString(tabItem.Header).ToUpperInvariant() == vTabHeader.ToUpperInvariant())
                {
                    tabItem.IsSelected = true;
                    return true;
                }
            }
            return false;
        }
        #endregion

        #region Aggrements
        /// <summary>
        /// Disables the CRUD control while the search panel is open and remembers the focused
        /// element so it can be restored on close.
        /// </summary>
        private void SearchPanel_SearchPanelOpened(object sender, SearchPanelOpenedArgs e)
        {
            if (CurrCRUDControl != null)
            {
                CurrCRUDControl.IsEnabled = false;
            }
            FocusedElement = DevExpress.Xpf.Utils.FocusHelper.GetFocusedElement() as Control;
        }

        private void SearchPanel_SearchPanelClosed(object sender, SearchPanelClosedArgs e)
        {
            if (CurrCRUDControl != null)
            {
                CurrCRUDControl.IsEnabled = true;
            }
            SetFocus(FocusedElement);
            FocusedElement = null;
        }
        #endregion
        #region CloseRelatedMethods
        /// <summary>
        /// With more than one tab and a tab other than the first selected, only that tab is hidden,
        /// which goes through CurrTabControl_TabHiding and its confirmation. Otherwise the whole
        /// screen closes through the shared handlers in MySettings, given the DocumentPanel or
        /// DXTabControl that contains this control.
        /// </summary>
        public void Close()
        {
            if (TabControl != null && TabControl.Items.Count > 1 && TabControl.SelectedIndex != 0)
            {
                TabControl.HideTabItem((DXTabItem)TabControl.SelectedItem, true);
            }
            else
            {
                if (MySettings.DockItemClosedEventHandler != null)
                {
                    MySettings.DockItemClosedEventHandler(null, new ItemCancelEventArgs(LayoutHelper.FindParentObject<DocumentPanel>(this)));
                }
                if (MySettings.TabControlTabHidingEventHandler != null)
                {
                    var myParent = LayoutHelper.FindParentObject<DXTabControl>(this);
                    // The event arguments name the parent's currently selected tab as the one to
                    // hide.
                    MySettings.TabControlTabHidingEventHandler(myParent, new TabControlTabHidingEventArgs(myParent.SelectedIndex, myParent));
                }
            }
        }
        #endregion

        #region Other Events
        /// <summary>
        /// Runs each time the control enters the tree. On the first load only, every EvraNex with a
        /// ReportCode loads its default stream and the validation panel is registered. Each load
        /// queues focus to the default control.
        /// </summary>
        private void BaseControl_Loaded(object sender, RoutedEventArgs e)
        {
            if (_IBaseControl == null) return;
            Operations _CurrCRUDControl = this.CurrCRUDControl;
            ActionControl _CurrActionControl = this.CurrActionControl;
            ActionControl currActionControl1 = this.CurrActionControl1;
            if (!isLoaded)
            {
                LayoutHelper.ForEachElement(this, delegate (FrameworkElement elem)
                {
                    EvraNex mtableview = elem as EvraNex;
                    if (mtableview != null)
                    {
                        if (mtableview.ReportCode != null)
                        {
                            mtableview.getDefaultStream();
                        }
                    }
                });
            }

            //Apt For Forms(Operation is not Null)
            if (_CurrCRUDControl != null)
            {
                // Lets form state changes drive validation display and focus through
                // BaseControl_FormStateChanged.
                _CurrCRUDControl.FormStateChanged += BaseControl_FormStateChanged;
            }
            SetFocus(_IBaseControl.DefaultFocusableControl);
            if (!isLoaded)
            {
                isLoaded = true;
                if (ValidationPanel != null)
                    ValidationPanel.Register();
            }
            if (_IBaseControl == null) return;
            SetFocus(_IBaseControl.DefaultFocusableControl);
        }

        /// <summary>
        /// Method that will handle the Unloaded event of the 
        /// Control Class.
        /// </summary>
        /// <param name="sender">The Sender Object.</param>
        /// <param name="e">The Arg Object.</param>
        private void BaseControl_Unloaded(object sender, RoutedEventArgs e)
        {
            // Turns shortcut display off on this control and its operation and action controls
            // when the screen leaves the tree.
            ShowShortCuts = false;
        }
        #endregion

        #region Validations
        private MyValidationControl ConfigureMyValidationControlAndReturnIT()
        {
            ValidationControl = new MyValidationControl();
            ValidationControl.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            ValidationControl.VerticalAlignment = System.Windows.VerticalAlignment.Bottom;
            ValidationControl.Visibility = System.Windows.Visibility.Collapsed;
            return ValidationControl;
        }
        /// <summary>
        /// Marks this control as a validation container for DevExpress editors. The panel sits in
        /// the auto column with width 0, so it takes no space while that width holds.
        /// </summary>
        private MyValidationPanel ConfigureMyValidationPanelAndReturnIT()
        {
            this.SetValue(DevExpress.Xpf.Editors.ValidationService.IsValidationContainerProperty, true);
            ValidationPanel = new MyValidationPanel(ValidationCollector, this) { Width = 0 };

            Grid.SetColumn(ValidationPanel, 1);
            return ValidationPanel;
        }
        public ValidationCollector ValidationCollector { get; set; }
        /// <summary>
        /// Inserts at index 0, so the newest error comes first in the collector.
        /// </summary>
        public ValidationSettings AddValidation(string vErrorContent, object vFocusableObject = null)
        {
            ValidationSettings vs = new ValidationSettings(vErrorContent, vFocusableObject);
            this.ValidationCollector.Insert(0, vs);
            return vs;
        }
        /// <summary>
        /// Earlier entries for the same grid and row handle are removed first, so each row keeps
        /// only its newest message.
        /// </summary>
        public ValidationSettings AddValidation(string vErrorContent, EvraNex vFocusableObject, int vFocusRowHadle)
        {
            ClearGridRowValidation(vFocusableObject, vFocusRowHadle);
            ValidationSettings vs = new ValidationSettings(vErrorContent, vFocusableObject, vFocusRowHadle);
            this.ValidationCollector.Insert(0, vs);
            return vs;
        }
        public ValidationSettings AddValidation(string vErrorContent, EvraNex vFocusableObject, int vFocusRowHadle, string vFieldName)
        {
            // Clearing is per row and not per field, so an error on field B replaces an earlier
            // one on field A in the same row.
            ClearGridRowValidation(vFocusableObject, vFocusRowHadle);
            ValidationSettings vs = new ValidationSettings(vErrorContent, vFocusableObject, vFocusRowHadle, vFieldName);
            this.ValidationCollector.Insert(0, vs);
            return vs;
        }
        public void ClearGridRowValidation(EvraNex vFocusableObject, int vFocusRowHadle)
        {
            // Matches on row handle and on the same grid instance. Removing from a copied list
            // avoids changing the collector while enumerating it.
            var toRemove = ValidationCollector.Where(X => X.FocusRowHadle == vFocusRowHadle &&
                    X.ValidationControl == vFocusableObject).ToList();
            for (var Index = toRemove.Count - 1; Index >= 0; Index--)
            {
                ValidationCollector.Remove(toRemove[Index]);
            }
        }
        /// <summary>
        /// Only the first matching branch runs. Cancel after adding, updating or a failed
        /// validation hides an open panel. A failed validation shows errors unless a pop-up is
        /// open. Success hides the panel. Entering add or update mode focuses the default control
        /// unless IgnoreFocus is set.
        /// </summary>
        private void BaseControl_FormStateChanged(object sender, FormStateChangedArgs e)
        {
            if (e.CurrentFormState == FormStates.CancelPressed && (e.PreviousFormState == FormStates.AddingNew ||
                e.PreviousFormState == FormStates.UpdatingPrevious || e.PreviousFormState == FormStates.ValidationFailed) && ValidationPanel.IsOpen)
            {
                ValidationPanel.HideValidationPanel();
            }
            else if (e.CurrentFormState == FormStates.ValidationFailed && !PopUpControl.IsOpen)
            {
                ShowValidationError();
            }
            else if (e.CurrentFormState == FormStates.ValidationSuccessful && ValidationPanel.IsOpen)
            {
                ValidationPanel.HideValidationPanel();
            }
            else if (!IgnoreFocus && (e.CurrentFormState == FormStates.AddingNew || e.CurrentFormState == FormStates.UpdatingPrevious))
            {
                SetFocus(_IBaseControl.DefaultFocusableControl);
            }
        }
        /// <summary>
        /// Nothing is shown while a pop-up is open or when there are no errors.
        /// </summary>
        public void ShowValidationError()
        {
            if (PopUpControl != null && ValidationCollector != null && !PopUpControl.IsOpen && ValidationCollector.Count > 0)
            {
                ValidationPanel.ShowValidationPanel();
            }
        }
        #endregion

        #region MyFlipFlopControl
        /// <summary>
        /// Pushes the same flag to each operation and action control that is set.
        /// </summary>
        public bool ShowShortCuts
        {
            get { return _ShowShortCuts; }
            set {
                _ShowShortCuts = value;
                if (CurrCRUDControl != null) CurrCRUDControl.ShowShortCuts= _ShowShortCuts;
                if (CurrActionControl != null) CurrActionControl.ShowShortCuts = _ShowShortCuts;
                if (CurrActionControl1 != null) CurrActionControl1.ShowShortCuts = _ShowShortCuts;
            }
        }
        bool _ShowShortCuts = false;
        /// <summary>
        /// A right or left click anywhere on the screen hides shortcut display.
        /// </summary>
        void BaseControl_MouseRightButtonDown(object sender, MouseButtonEventArgs e)
        {
            if (ShowShortCuts)
            {
                ShowShortCuts = false;
            }
        }
        void BaseControl_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            if (ShowShortCuts)
            {
                ShowShortCuts = false;
            }
        }
        /// <summary>
        /// Starts closed at top center. Its close button and the K key both play PullLegendUp
        /// before hiding.
        /// </summary>
        private flipflop ConfigureFlipFlopShortcutInfoAndReturnIT()
        {
            var mFlipFlopShortInfo = new flipflop { IsOpen = false, VerticalAlignment = System.Windows.VerticalAlignment.Top, HorizontalAlignment = System.Windows.HorizontalAlignment.Center };
            mFlipFlopShortInfo.CloseEventClickEvent += myflipflop_CloseEventClickEvent;
            mFlipFlopShortInfo.KeyDown += myflipflop_KeyDown;
            return mFlipFlopShortInfo;
        }

        /// <summary>
        /// Only the K key reacts, playing the same close animation as the close button.
        /// </summary>
        private void myflipflop_KeyDown(object sender, KeyEventArgs e)
        {
            var key = e.Key;
            switch (key)
            {
                case Key.K:
                    ShortcutKeyInfo.PullLegendUp.Completed += PullLegendUp_Completed;
                    ShortcutKeyInfo.PullLegendUp.Begin();
                    break;
            }
        }

        /// <summary>
        /// Hiding waits for the animation: PullLegendUp_Completed turns off both the panel and
        /// shortcut display.
        /// </summary>
        public void myFlipInfoClose()
        {
            ShortcutKeyInfo.PullLegendUp.Completed += PullLegendUp_Completed;
            ShortcutKeyInfo.PullLegendUp.Begin();
        }
        private void myflipflop_CloseEventClickEvent(object sender, EventArgs e)
        {
            myFlipInfoClose();
        }

        private void PullLegendUp_Completed(object sender, EventArgs e)
        {
            ShowShortcutKeyInfo = false;
            ShowShortCuts = false;
        }
        #endregion

        #region Dispose Functions
        /// <summary>
        /// With DisposeAll set to false this does nothing, including when a confirmed tab close in
        /// CurrTabControl_TabHiding calls it. Otherwise it tears the control down and forces two
        /// full collections around the finalizer wait.
        /// </summary>
        public void Dispose()
        {
            if (DisposeAll)
            {
                DisposeBaseControl();
                GC.SuppressFinalize(this);
                GC.Collect();
                GC.WaitForPendingFinalizers();
                GC.Collect();
            }
        }
        #region dispose
        /// <summary>
        /// Drops logical children, removes the shortcut panel and unhooks events, then disposes the
        /// derived screen through IBaseControl and clears references and grid children. Errors
        /// inside the try block are written to the error log, not thrown.
        /// </summary>
        public void DisposeBaseControl()
        {
            this.Focus();
            foreach (var item in ControlFinder.FindAllChildren<EvraNex>(this, null))
            {
                RemoveLogicalChild(item);
            }
            foreach (var item in ControlFinder.FindAllChildren<DXTabControl>(this, null))
            {
                RemoveLogicalChild(item);
            }
            foreach (var item in ControlFinder.FindAllChildren<DXTabItem>(this, null))
            {
                RemoveLogicalChild(item);
            }
            _GridUserInputContainer.Children.Remove(ShortcutKeyInfo);
            ShowShortCuts = false;
            this.Loaded -= BaseControl_Loaded;
            this.Unloaded -= BaseControl_Unloaded;
            this.MouseLeftButtonDown -= BaseControl_MouseLeftButtonDown;
            this.MouseRightButtonDown -= BaseControl_MouseRightButtonDown;
            if (ActAsTabControl && TabControl != null)
            {
                TabControl.TabHiding -= CurrTabControl_TabHiding;
                TabControl.SelectionChanged -= mDXTabControl_SelectionChanged;
            }
            try
            {
                UID = null;
                if (_IBaseControl != null)
                    _IBaseControl.Dispose();
                _ContentPresenter.Content = null;
                _ActionToBeExecutedOnCloseClick = null;
                TabControl = null;
                FocusedElement = null;
                ValidationControl = null;
                if (ValidationPanel != null)
                {
                    ValidationPanel.CurrBaseControl = null;
                    ValidationPanel.Content = null;
                    ValidationPanel = null;
                }

                ValidationCollector = null;
                _GridUserInputContainer.Children.Remove(PopUpControl);
                _GridUserInputContainer.Children.Remove(ValidationPanel);
                _GridUserInputContainer.Children.Remove(ValidationControl);
                _GridUserInputContainer.Children.Remove(_MyLoadingPanel);
                // Removes the remaining children from the end, so each index stays valid as the
                // count shrinks.
                int _GridCount = _GridUserInputContainer.Children.Count;
                for (int i = _GridCount; i > 0; i--)
                {
                    _GridUserInputContainer.Children.Remove(_GridUserInputContainer.Children[i - 1]);
                }
                _GridUserInputContainer = null;

                _CurrActionControl = null;
                _CurrActionControl1 = null;
                _CurrCRUDControl = null;
                _ContentPresenter = null;
                _MainLayoutControl = null;
                _IBaseControl = null;
                Command = null;
                _GridPleaseWait = null;
                _MyLoadingPanel = null;
                if (PopUpControl != null)
                {
                    PopUpControl.Dispose();
                    PopUpControl = null;
                }
                _Title_From_BaseControl = null;
                TitleHint = null;
                this.Content = null;
                MDI = null;
                ShortcutKeyInfo = null;
                TabHeader = null;

          }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
        #endregion

        /// <summary>
        /// Read only while UserContent builds the layout; when true, no tab control is created.
        /// </summary>
        public bool ZoomTabAct = false;
        /// <summary>
        /// When true, entering add or update mode does not move focus to the default control.
        /// </summary>
        public bool IgnoreFocus = false;
        public bool isClosing = false;
        public System.Windows.Input.ICommand Command = null;

        #region MyLoadingPanel
        /// <summary>
        /// Creates a closed, centered instance of the Loading Panel.
        /// </summary>
        /// <returns>An instance of  type MyLoading Panel</returns>
        private MyLoadingPanel ConfigureMyLoadingPanelAndReturnIT()
        {

            return new MyLoadingPanel() { IsOpen = false, VerticalAlignment = System.Windows.VerticalAlignment.Center, HorizontalAlignment = System.Windows.HorizontalAlignment.Center };
        }
        /// <summary>
        /// Non-null only after the layout is built; IsLoading, LoadingText and StartLoadingPanel
        /// check it.
        /// </summary>
        MyLoadingPanel _MyLoadingPanel = null;
        #endregion
        #region ShortcutKeyinfo

        bool _ShowShortcutKeyInfo = false;
        #endregion MyFlipFlopControl.
        #region MyValidationPanel Controller
        /// <summary>
        /// Created during the layout build, registered on the first load, and shown or hidden by
        /// form state changes.
        /// </summary>
        public MyValidationPanel ValidationPanel = null;
        #endregion

        #region MyValidaitonControlContainer
        public MyValidationControl ValidationControl = null;
        #endregion
        #region Common Objects between Variuos Controls
        /// <summary>
        /// Used by ShowInformation. While it is open, validation errors are not shown.
        /// </summary>
        public MyControlPopUp PopUpControl = null;
        public flipflop ShortcutKeyInfo = null;
        #endregion
        /// <summary>
        /// Gate for Dispose; false makes Dispose a no-op.
        /// </summary>
        public bool DisposeAll = true;
        #region IMessageBox In Form
        /// <summary>
        /// Holds the last close-confirmation box opened by CurrTabControl_TabHiding.
        /// </summary>
        MyMessageBox IMessageBox = null;
        #endregion
        private object _MDI = null;
    }
}
