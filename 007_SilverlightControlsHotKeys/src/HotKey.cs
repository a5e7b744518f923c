/*
 * Shows a control's keyboard shortcut in a tooltip-style popup and invokes that control once the
 * typed text matches the shortcut. The RootVisual_KeyDown overloads receive the text typed so far,
 * plus activation flags or a count. The first key after activation opens the tip. Later keys close
 * it when the text stops being a prefix of Shortcut, or click the owner through its automation
 * peer on a full match. PerformPlacement positions the popup either near the mouse, kept inside
 * the main window, or beside the owner's corners. It switches sides when room is short and shrinks
 * the template border when the tip cannot fit.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Reflection;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Effects;

namespace Silverlight.Controls.HotKeys
{
    /// <summary>
    /// Based on Silverlight Class : ToolTip
    /// </summary>
    public class HotKey : System.Windows.Controls.ToolTip
    {
        private const string errorMessageNotAHotKeyObject = "You can only set {0} on a HotKey object.";
        /// <summary>
        /// Width and height used as the tip's rectangle when placing it in mouse mode.
        /// </summary>
        private Size _lastSize;
        private Popup _parentPopup;
        /// <summary>
        /// When this holds a value it replaces Placement in PerformPlacement; null means the
        /// Placement property is used.
        /// </summary>
        private PlacementMode? _toolTipServicePlacementModeOverride;
        private UIElement _toolTipServiceTargetOverride;

        /// <summary>
        /// Main window cached by SetRootVisual on first use; its SizeChanged event re-runs
        /// placement.
        /// </summary>
        private FrameworkElement rootVisual;

        // Click - Occurs every time a the control is clicked.

        public event RoutedEventHandler Click = null;
        #region Properties
        // Shortcut - Gets or sets the Hotkeys shortcut.
        public static readonly DependencyProperty ShortcutProperty = DependencyProperty.RegisterAttached("Shortcut", typeof(string), typeof(HotKey), null);
        public string Shortcut
        {
            // ToString needs a non-null value; the constructor stores an empty string so the
            // property starts non-null.
            get { return GetValue(HotKey.ShortcutProperty).ToString(); }
            set
            {
                // Content takes the shortcut text only when no content has been set yet, so
                // explicitly assigned content survives later shortcut changes.
                if (GetValue(System.Windows.Controls.ContentControl.ContentProperty) == null)
                {
                    SetValue(System.Windows.Controls.ContentControl.ContentProperty, value);
                }
                SetValue(HotKey.ShortcutProperty, value);
            }
        }
        #endregion
        #region Static Fields

        // IsHotKeyPressedProperty - Static Dependency Property to be used with a Binding for IsHotKeyPressed.
        public static readonly DependencyProperty IsHotKeyPressedProperty = DependencyProperty.RegisterAttached("IsHotKeyPressed", typeof(bool), typeof(HotKey), null);

        #region internal methods

        //raise click on target(sent as parameter) when hotkey is pressed
        /// <summary>
        /// Raise Click
        /// </summary>
        /// <param name="owner"></param>
        internal void RaiseOnClick(FrameworkElement owner)
        {
            // Only Control owners can be clicked; any other element, or null, makes this return
            // without doing anything.
            var obj = owner as Control;
            if (obj == null) return;
            AutomationPeer peer = null;
            // A new automation peer is created for the control on every call.
            if (peer == null) peer = UIElementAutomationPeer.CreatePeerForElement(obj);
            if (peer != null)
            {
                // Focus is moved only to an enabled, on-screen control, but the invoke or select
                // below runs either way.
                if (peer.IsEnabled() && !peer.IsOffscreen()) { peer.SetFocus(); }
                // Peers implementing IInvokeProvider perform their control's click; any other
                // control falls back to selection.
                if (peer is IInvokeProvider) (peer as IInvokeProvider).Invoke();
                else
                {
                    // Works for controls whose own type exposes a public static IsSelectedProperty
                    // field; setting it to true selects the item. Controls with neither pattern
                    // only receive focus.
                    var prop = GetDependencyProperty(obj.GetType(), "IsSelectedProperty");
                    if (prop != null)
                    {
                        obj.SetValue(prop, true);
                    }
                }
            }
        }
        //get dependency property
        /// <summary>
        /// gets the dependency property
        /// </summary>
        /// <param name="type"></param>
        /// <param name="name"></param>
        /// <returns></returns>

        public static DependencyProperty GetDependencyProperty(Type type, string name)
        {
            // Without BindingFlags.FlattenHierarchy, only static fields declared on the given type
            // itself are found, not ones declared on its base classes.
            var info = type.GetField(name, BindingFlags.Public | BindingFlags.Static);
            // Returns null when no such field exists; a field that is not a DependencyProperty
            // would make the cast throw.
            return info != null ? (DependencyProperty)info.GetValue(null) : null;
        }

        #endregion
        #endregion




        #region Owner
        // Owner - The FrameworkElement that will display the content of this ToolTip.
        public UIElement Owner { get; set; }


        #endregion
        #region Constructors

        public HotKey()
        {
            // Bottom is the default side; a placement override set through
            // SetHotKeyServicePlacementModeOverride takes precedence over it.
            Placement = PlacementMode.Bottom;
            // Assigning Shortcut also copies the empty string into Content, so Content is reset to
            // null on the next line; the next real Shortcut assignment then fills Content.
            Shortcut = string.Empty;
            this.Content = null;
            IsActivated = false;
            IsListning = false;
            // -1 means no count has been supplied; only a count of exactly 1 clicks on a full
            // match without Return.
            ActiveCount = -1;
            DropShadowEffect dse = new DropShadowEffect();
            dse.BlurRadius = 8.0;
            dse.ShadowDepth = 5.0;
            this.Effect = dse;

        }
        #endregion
        #region Event Handling
        #region event registration-functionality
        private void e_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // A left mouse button press hands off to HotKeyService.hideVisibleElements.
            HotKeyService.hideVisibleElements();
        }
        #endregion
        #endregion
        #region Public Properties
        // IsHotKeyPressed - Gets or sets whether or not the Shortcut was pressed for this control.
        public bool IsHotKeyPressed
        {
            get { return (bool)GetValue(HotKey.IsHotKeyPressedProperty); }
            set { SetValue(HotKey.IsHotKeyPressedProperty, value); }
        }
        #endregion
        #region internal methods

        internal void SetHotKeyServicePlacementModeOverride(PlacementMode? modeOverride)
        {
            // Passing null clears the override, so PerformPlacement falls back to Placement.
            _toolTipServicePlacementModeOverride = modeOverride;
        }


        internal void SetHotKeyServiceTargetOverride(UIElement targetOverride)
        {
            _toolTipServiceTargetOverride = targetOverride;
        }
        #endregion
        #region Placement

        //get the root visual to check the pluginbounds for placement
        private void SetRootVisual()
        {
            // The early return keeps the SizeChanged handler from being attached more than once,
            // and does nothing when no Application is running.
            if (rootVisual != null || Application.Current == null)
            {
                return;
            }
            rootVisual = Application.Current.MainWindow;
            // When there is no main window, nothing is cached and the next RootVisual access tries
            // again.
            if (rootVisual == null)
            {
                return;
            }

            rootVisual.SizeChanged += new SizeChangedEventHandler(this.rootVisual_SizeChanged);
        }
        private void rootVisual_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            this.OnRootVisualSizeChanged();
        }
        internal void OnRootVisualSizeChanged()
        {
            // A non-null Parent means the tip is hosted in its popup, which PerformPlacement
            // dereferences; the offsets passed are recomputed inside it.
            if (Parent != null)
            {
                PerformPlacement(HorizontalOffset, VerticalOffset);
            }
        }
        #endregion
        #region methods

        internal void Register()
        {

        }
        #endregion
        /// <summary>
        /// Set while the tip is open and comparing typed text against Shortcut.
        /// </summary>
        internal bool IsListning { get; set; }
        /// <summary>
        /// When true and not yet listening, the next key only opens the tip.
        /// </summary>
        internal bool IsActivated { get; set; }
        internal int ActiveCount { get; set; }
        //necessary bindings for service
        internal void RootVisual_KeyDown(object sender, KeyEventArgs e, string Text, bool isActivated, bool isListning)
        {
            // Stores the activation flags before running the shared key logic, so that logic sees
            // them on this same call.
            IsActivated = isActivated;
            IsListning = isListning;
            this.RootVisual_KeyDown(sender, e, Text);
        }
        internal void RootVisual_KeyDown(object sender, KeyEventArgs e, string Text, int activeCount)
        {

            // Stores the count before running the shared key logic; a full match then clicks
            // without Return only when the count is 1.
            ActiveCount = activeCount;
            this.RootVisual_KeyDown(sender, e, Text);
        }
        internal void RootVisual_KeyDown(object sender, KeyEventArgs e, string Text)
        {
            // The activating key only toggles the tip open and switches to listening; its text is
            // not compared on this call.
            if (IsActivated && !IsListning)//activates hotkey on pressing any key
            {
                IsActivated = false;
                IsListning = true;
                ShowTip();
            }
            else
            {
                if (IsListning && IsOpen)
                {
                    // While listening, every key moves focus back to the owner before the typed
                    // text is checked.
                    var x = Owner as Control;
                    x.Focus();
                    // Prefix check, for example: with Shortcut "AB", the text "A" keeps the tip
                    // open and "AC" closes it.
                    if (!Shortcut.StartsWith(Text))
                        IsOpen = false; //close the plug-in if the user types wrong characters
                    if (Shortcut == Text)
                    {
                        // Return on a full match always clicks and stops here, skipping the
                        // Escape/Return handling below.
                        if (e.Key == Key.Return) { RaiseClick(e); return; }
                        // Without Return, a full match clicks only when ActiveCount is 1; any
                        // other count waits for Return to confirm.
                        if (ActiveCount == 1) RaiseClick(e);
                    }
                }
                // Escape, and a Return that did not click, both close the tip and mark the key
                // handled, whether or not the tip is listening.
                if (e.Key == Key.Escape)
                {
                    if (IsOpen) IsOpen = false;
                    e.Handled = true;
                }
                else if (e.Key == Key.Return)
                {
                    if (IsOpen) IsOpen = false;
                    e.Handled = true;
                }
            }
        }
        //closes the tip and invokes the owner
        private void RaiseClick(KeyEventArgs e)
        {
            // Does nothing when the tip is already closed, for example after a failed prefix check
            // on the same key.
            if (IsOpen)
            {
                e.Handled = true;
                // The tip is closed before the owner is invoked. Afterwards the layout is
                // refreshed and HotKeyService.ResetSearch is told about this tip.
                IsOpen = false;
                this.RaiseOnClick((Owner as FrameworkElement));
                this.UpdateLayout();
                HotKeyService.ResetSearch(this);
            }
        }
        //checks if owner is in live tree i.e is not offscreen
        private static bool IsElementInLiveTree(FrameworkElement element)
        {
            // An element counts as live only when it has an automation peer that is not offscreen;
            // with no peer the result is false.
            AutomationPeer peer = UIElementAutomationPeer.CreatePeerForElement(element);
            if (peer != null)
            {
                return (!peer.IsOffscreen());
            }
            return false;
        }

        internal bool IsInLiveTree
        {
            get
            {
                return HotKey.IsElementInLiveTree(Owner as FrameworkElement);
            }
        }


        internal void ShowTip()
        {
            Control owner = Owner as Control;
            if (owner != null && HotKey.IsElementInLiveTree(owner) && owner.IsEnabled && owner.Visibility == Visibility.Visible)
            {
                // Toggles the tip, so calling this while it is open closes it. It only runs for an
                // enabled, visible, on-screen Control owner.
                IsOpen = IsOpen ? false : true;
                // Layout is updated first so ActualWidth and ActualHeight are measured before
                // placement reads them.
                this.UpdateLayout();
                this.OnRootVisualSizeChanged();

            }
        }

        private void PerformPlacement(double horizontalOffset, double verticalOffset)//for bounds
        {
            double num = 1.0;
            Popup parentPopup = this.ParentPopup;
            // The incoming offsets are overwritten with values based on the tip's size. For a
            // 60x30 tip, the horizontal offset becomes 60 and the vertical offset -10.
            verticalOffset = -this.ActualHeight / 3;
            horizontalOffset = this.ActualWidth;
            // The override, when set, wins over the Placement property.
            PlacementMode mode = this._toolTipServicePlacementModeOverride.HasValue ? this._toolTipServicePlacementModeOverride.Value : this.Placement;
            UIElement owner = this.Owner;
            // An owner that is offscreen leaves the popup where it is; a null owner still takes
            // the mouse path.
            if ((owner == null) || HotKey.IsElementInLiveTree(owner as FrameworkElement))
            {
                switch (mode)
                {
                    case PlacementMode.Mouse:
                        {
                            // The tip goes to the right of the pointer and about one default text
                            // line below it, never closer than 2 px to the window's top-left
                            // corner.
                            double x = (HotKeyService.MousePosition.X + horizontalOffset) * num;
                            double y = (HotKeyService.MousePosition.Y + (new TextBlock()).FontSize + verticalOffset) * num;
                            x = Math.Max(2, x);
                            y = Math.Max(2, y);

                            double pluginHeight = RootVisual.ActualHeight * num;
                            double pluginWidth = RootVisual.ActualWidth * num;

                            var srcHeight = _lastSize.Height;
                            var srcWidth = _lastSize.Width;
                            var srcRect = new Rect(x, y, srcWidth, srcHeight);


                            var pluginRect = new Rect(0, 0, pluginWidth, pluginHeight);
                            pluginRect.Intersect(srcRect);

                            // If the tip already lies within the window to within 2 px on both
                            // axes, it is placed as is.
                            if (Math.Abs(pluginRect.Width - srcRect.Width) < 2 && Math.Abs(pluginRect.Height - srcRect.Height) < 2)
                            {
                                parentPopup.VerticalOffset = y;
                                parentPopup.HorizontalOffset = x;
                                break;
                            }
                            // Otherwise it is pulled back inside with a 2 px margin, then clamped
                            // at 0 when it is larger than the window.
                            if (y + srcRect.Height > pluginHeight)
                            {
                                y = pluginHeight - srcRect.Height - 2;
                            }
                            if (y < 0)
                            {
                                y = 0;
                            }
                            if (x + srcRect.Width > pluginWidth)
                            {
                                x = pluginWidth - srcRect.Width - 2;
                            }
                            if (x < 0)
                            {
                                x = 0;
                            }
                            parentPopup.VerticalOffset = y;
                            parentPopup.HorizontalOffset = x;

                            double diffY = (y + srcRect.Height + 2) - pluginHeight;
                            double diffX = (x + srcRect.Width + 2) - pluginWidth;

                            // When there is still overflow, the tip is larger than the window.
                            // Example: window 400 high, tip 450 high gives y = 0, diffY = 52, and
                            // the border is limited to 398.
                            if (diffX < 2 && diffY < 2)
                            {
                                break;
                            }
                            diffX = Math.Max(0, diffX);
                            diffY = Math.Max(0, diffY);


                            Size newMaxSize = new Size(srcRect.Width - diffX, srcRect.Height - diffY);

                            PerformClipping(newMaxSize);
                            break;
                        }
                    case PlacementMode.Right:
                    case PlacementMode.Left:
                    case PlacementMode.Bottom:
                    case PlacementMode.Top:
                        {



                            // Window bounds, the owner's corners, and the popup child's corners;
                            // the child's corners are used only for the tip's width and height.
                            var bounds = new Rect(0, 0, Application.Current.MainWindow.ActualWidth, Application.Current.MainWindow.ActualHeight);
                            var targetPoints = GetTranslatedPoints(owner as FrameworkElement);
                            var hotKeyPoints = GetTranslatedPoints(parentPopup.Child as FrameworkElement);



                            var pos = PlacePopup(bounds, targetPoints, hotKeyPoints, mode);

                            // The size-based offsets computed above are added to the chosen point.
                            // For a 60x30 tip this shifts it 60 right and 10 up.
                            parentPopup.VerticalOffset = pos.Y + verticalOffset;
                            parentPopup.HorizontalOffset = pos.X + horizontalOffset;

                            break;
                        }
                }
            }
        }
        internal FrameworkElement RootVisual
        {
            get
            {
                // Resolves and caches the main window lazily, attaching its SizeChanged handler
                // the first time one is found.
                SetRootVisual();
                return rootVisual;
            }
        }



        internal Popup ParentPopup
        {
            get
            {
                // The cast requires Parent to be a Popup. A null Parent is not cached, so a later
                // access looks again.
                if (_parentPopup == null)
                {
                    _parentPopup = (Popup)this.Parent;
                }
                return _parentPopup;
            }
            private set
            {
                _parentPopup = value;
            }
        }
        /// <summary>
        /// Returns the element's top-left, top-right, bottom-left and bottom-right corners in root
        /// coordinates, with right and bottom made inclusive. Example: an element at (10,20) sized
        /// 100x30 gives (10,20), (109,20), (10,49), (109,49). A null element gives four (0,0)
        /// points.
        /// </summary>
        private static Point[] GetTranslatedPoints(FrameworkElement element)
        {
            Point[] translatedPoints = new Point[4];

            if (element != null)
            {
                GeneralTransform translation = Application.Current.MainWindow.TransformToVisual(null);
                try
                {
                    // If the element's own transform cannot be obtained, the main window's
                    // transform set above is used instead.
                    translation = element.TransformToVisual(null);
                }
                catch
                {
                    // This exception cannot be prevented
                }
                translatedPoints[0] = translation.Transform(new Point(0, 0));
                translatedPoints[1] = translation.Transform(new Point(element.ActualWidth, 0));
                translatedPoints[1].X -= 1; // Account rendering overlap of 1 pixel "Canvas.ZIndex=1" on borders
                translatedPoints[2] = translation.Transform(new Point(0, element.ActualHeight));
                translatedPoints[2].Y -= 1; // Account rendering overlap of 1 pixel "Canvas.ZIndex=1" on borders
                translatedPoints[3] = translation.Transform(new Point(element.ActualWidth, element.ActualHeight));
                translatedPoints[3].X -= 1; // Account rendering overlap of 1 pixel "Canvas.ZIndex=1" on borders
                translatedPoints[3].Y -= 1; // Account rendering overlap of 1 pixel "Canvas.ZIndex=1" on borders
            }

            return translatedPoints;
        }

        /// <summary>
        /// Pipeline: measure the tip, possibly swap to the opposite side, build candidate
        /// positions, pick the most visible one, then snap it to an edge when needed.
        /// </summary>
        private Point PlacePopup(Rect plugin, Point[] target, Point[] hotKey, PlacementMode placement)
        {
            Rect bounds = GetBounds(target);
            Rect textBounds = GetBounds(hotKey);
            double width = textBounds.Width;
            double height = textBounds.Height;
            placement = ValidatePlacement(target, placement, plugin, width, height);
            Point[] parr = GetPointArray(target, placement, plugin, width, height);
            int index = GetIndex(plugin, width, height, parr);
            return CalculatePoint(target, placement, plugin, width, height, parr, index, bounds);
        }

        /// <summary>
        /// Picks the candidate whose rectangle shows the most area inside the window, stopping at
        /// the first one that is fully visible; if none overlaps with positive area, index 0 stays.
        /// </summary>
        private int GetIndex(Rect plugin, double width, double height, IList<Point> pointArray)
        {
            double currentArea = width * height;
            int indexOfMaxSoFar = 0;
            double currentMaxSoFar = 0;
            for (int i = 0; i < pointArray.Count; i++)
            {
                Rect intersection = new Rect(pointArray[i].X, pointArray[i].Y, width, height);
                intersection.Intersect(plugin);
                double intersectArea = intersection.Width * intersection.Height;
                // A candidate with no overlap makes Intersect return Rect.Empty, whose width and
                // height are negative infinity. Their product is infinite, so the last candidate,
                // the one pinned to a window edge, is chosen at once.
                if (double.IsInfinity (intersectArea))
                {
                    indexOfMaxSoFar = pointArray.Count-1;
                    break;
                }
               if (intersectArea > currentMaxSoFar)
                {
                    indexOfMaxSoFar = i;
                    currentMaxSoFar = intersectArea;
                }
                if (intersectArea == currentArea)
                {
                    indexOfMaxSoFar = i;
                    break;
                }
            }
            return indexOfMaxSoFar;
        }

        private Point CalculatePoint(IList<Point> target, PlacementMode placement, Rect plugin, double width, double height, IList<Point> pointArray, int index, Rect bounds)
        {
            var x = pointArray[index].X;
            var y = pointArray[index].Y;


            // Only the edge-pinned candidate (index 2) is adjusted, and only when it does not line
            // up with an edge of the target.
            if (index > 1) // Cannot Overlap when Placement is on bottom and top because of padding (2px)
            {
                if ((placement == PlacementMode.Left || placement == PlacementMode.Right) && !(y == target[0].Y || y == target[1].Y || y + height == target[0].Y || y + height == target[1].Y))
                {
                    var targetCenterY = (bounds.Top + (bounds.Height / 2));
                    // For Left/Right: when the target's center is in the lower half, the tip is
                    // aligned to the window's bottom edge, otherwise to y = 0. Example: window 600
                    // high, center 400 gives y = 600 - height.
                    if (targetCenterY > 0 && targetCenterY - 0 > plugin.Height - targetCenterY)
                    { // Top
                        y = plugin.Height - height;
                    }
                    else
                    { // Bottom
                        y = 0;
                    }
                }
                else if ((placement == PlacementMode.Top || placement == PlacementMode.Bottom) && !(x == target[0].X || x == target[1].X || x + width == target[0].X || x + width == target[1].X))
                {
                    var targetCenterX = (bounds.Left + (bounds.Width / 2));
                    // For Top/Bottom: when the target's center is in the right half, the tip is
                    // aligned to the window's right edge, otherwise to x = 0.
                    if (targetCenterX > 0 && targetCenterX - 0 > plugin.Width - targetCenterX)
                    { // Left
                        x = plugin.Width - width;
                    }
                    else
                        x = 0;
                }
            }


            return new Point(x, y);
        }

        /// <summary>
        /// Builds three candidates per side: aligned with the target's start edge, aligned with its
        /// far edge, and pinned to the window's start edge. Example for Bottom with corners
        /// (10,20)-(109,49) and width 60: (10,50), (50,50), (0,50). Other modes get a single (0,0).
        /// </summary>
        private Point[] GetPointArray(IList<Point> target, PlacementMode placement, Rect plugin, double width, double height)
        {
            Point[] pointArray;
            switch (placement)
            {
                case PlacementMode.Bottom:
                    pointArray = new Point[] { new Point(target[2].X, Math.Max(0, target[2].Y + 1)), new Point(target[3].X - width + 1, Math.Max(0, target[2].Y + 1)), new Point(0, Math.Max(0, target[2].Y + 1)) };
                    break;
                case PlacementMode.Right:
                    pointArray = new Point[] { new Point(Math.Max(0, target[1].X + 1), target[1].Y), new Point(Math.Max(0, target[3].X + 1), target[3].Y - height + 1), new Point(Math.Max(0, target[1].X + 1), 0) };
                    break;
                case PlacementMode.Left:
                    pointArray = new Point[] { new Point(Math.Min(plugin.Width, target[0].X) - width, target[1].Y), new Point(Math.Min(plugin.Width, target[2].X) - width, target[3].Y - height + 1), new Point(Math.Min(plugin.Width, target[0].X) - width, 0) };
                    break;
                case PlacementMode.Top:
                    pointArray = new Point[] { new Point(target[0].X, Math.Min(target[0].Y, plugin.Height) - height), new Point(target[1].X - width + 1, Math.Min(target[0].Y, plugin.Height) - height), new Point(0, Math.Min(target[0].Y, plugin.Height) - height) };
                    break;
                default:
                    pointArray = new Point[] { new Point(0, 0) };
                    break;
            }
            return pointArray;
        }

        //check if popup has enough space to be placed in chosen orientation change if necessary
        private PlacementMode ValidatePlacement(IList<Point> target, PlacementMode placement, Rect plugin, double width, double height)
        {
            switch (placement)
            {
                case PlacementMode.Right:
                    // Here rightDelta is the room left of the target and leftDelta the room right
                    // of it. Example: window 800 wide, target from 600 to 749, tip 100 wide:
                    // leftDelta 50 is below both 100 and 599, so the tip flips to Left.
                    double rightDelta = Math.Max(0, target[0].X - 1);
                    double leftDelta = plugin.Width - Math.Min(plugin.Width, target[1].X + 1);
                    if (leftDelta < width && leftDelta < rightDelta)
                    {
                        placement = PlacementMode.Left;
                    }
                    break;
                case PlacementMode.Left:
                    // Room on each side is capped at the tip width; the tip flips to Right only
                    // when the left side is both too narrow and narrower than the right.
                    double rightDeltaa = Math.Min(plugin.Width, target[1].X + width) - target[1].X;
                    double leftDeltaa = target[0].X - Math.Max(0, target[0].X - width);
                    if (leftDeltaa < width && leftDeltaa < rightDeltaa)
                    {
                        placement = PlacementMode.Right;
                    }
                    break;
                case PlacementMode.Top:
                    // Room above is capped at the tip height; room below is measured up to window
                    // height minus tip height.
                    double topDelta = target[0].Y - Math.Max(0, target[0].Y - height);
                    double bottomDelta = Math.Min(plugin.Height, plugin.Height - height) - target[2].Y;
                    if (topDelta < height && topDelta < bottomDelta)
                    {
                        placement = PlacementMode.Bottom;
                    }
                    break;
                case PlacementMode.Bottom:
                    // Flips to Top only when the space below the target is smaller than the tip
                    // and smaller than the space above.
                    double topDeltaa = Math.Max(0, target[0].Y);
                    double bottomDeltaa = plugin.Height - Math.Min(plugin.Height, target[2].Y);
                    if (bottomDeltaa < height && bottomDeltaa < topDeltaa)
                    {
                        placement = PlacementMode.Top;
                    }
                    break;
                case PlacementMode.Center:
                    break;
            }
            return placement;
        }

        //get bounds for parent element(target)
        private Rect GetBounds(params Point[] interestPoints)
        {
            double left, right, top, bottom;
            left = right = interestPoints[0].X;
            top = bottom = interestPoints[0].Y;
            for (int i = 1; i < interestPoints.Length; i++)
            {
                double x = interestPoints[i].X;
                double y = interestPoints[i].Y;
                if (x < left)
                {
                    left = x;
                }
                if (x > right)
                {
                    right = x;
                }
                if (y < top)
                {
                    top = y;
                }
                if (y > bottom)
                {
                    bottom = y;
                }

            }
            return new Rect(left, top, right - left + 1, bottom - top + 1);
        }

        //for clipping popup if it's too big to be placed anywhere
        private void PerformClipping(Size size)
        {
            // Uses the first visual child as the tip's border; if that child is not a Border,
            // nothing is clipped.
            var b = VisualTreeHelper.GetChild(this, 0) as Border;
            if (b == null) return;
            // Only shrinks the border's size and never enlarges it; a size that is already large
            // enough leaves the border unchanged.
            if (size.Width < b.ActualWidth)
            {
                b.Width = size.Width;
            }
            if (size.Height < b.ActualHeight)
            {
                b.Height = size.Height;
            }
        }
    }
}
