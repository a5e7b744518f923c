/*
 * Attaches hot-key hints to elements and runs a keyboard search over them. Setting the HotKey
 * attached property converts the value into a HotKey and records it per owner in a shared
 * dictionary. Once the owner loads, the window's key, mouse-capture and click events are hooked.
 * Pressing Ctrl starts a search by passing every on-screen hint empty text; later unmodified keys
 * build a typed string that is passed to each open hint with the open count, and the search ends
 * once none is open. A second dictionary records which hints have been handed the search so far,
 * and clicks, lost mouse capture and new registrations close all open hints.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;

namespace Silverlight.Controls.HotKeys
{
    /// <summary>
    /// Provides a service that enables elements to have keyboard-based interaction hints.
    /// </summary>
    public static class HotKeyService
    {
        #region Private Properties and Methods

        private const int _betweenShowDelay = 100;
        private const int _initialShowDelay = 400;
        private const int _showDuration = 5000;

        /// <summary>
        /// Guards the reset of the current-hint fields in UnregisterHotKey.
        /// </summary>
        private static object _locker = new object();

        private static HotKey _currentHotKey;

        /// <summary>
        /// Maps each owner element to its HotKey, with one entry per owner that is replaced on
        /// re-registration; every search and close-all pass iterates this.
        /// </summary>
        private static Dictionary<DependencyObject, HotKey> elements = new Dictionary<DependencyObject, HotKey>();

        /// <summary>
        /// Owners whose hints have been handed the current search; cleared when Ctrl starts a new
        /// search and grown by ResetSearch and the typed-key branches.
        /// </summary>
        private static readonly Dictionary<DependencyObject, HotKey> previousElements = new Dictionary<DependencyObject, HotKey>();

        private static object _lastEnterSource;
        private static UIElement _owner;
        private static FrameworkElement _rootVisual;
        private static Point _MousePosition;

        public static readonly DependencyProperty PlacementProperty = DependencyProperty.RegisterAttached(
            "Placement", typeof(PlacementMode),
            typeof(HotKeyService), new PropertyMetadata(PlacementMode.Top));

        public static readonly DependencyProperty PlacementTargetProperty = DependencyProperty.RegisterAttached(
            "PlacementTarget", typeof(UIElement),
            typeof(HotKeyService), new PropertyMetadata((PropertyChangedCallback)null));

        /// <summary>
        /// Holds the converted HotKey on its owner so UnregisterHotKey can find it when the HotKey
        /// property changes again.
        /// </summary>
        internal static readonly DependencyProperty HotKeyObjectProperty = DependencyProperty.RegisterAttached("HotKeyObject", typeof(object), typeof(HotKeyService), (PropertyMetadata)null);

        /// <summary>
        /// Any change runs OnHotKeyPropertyChanged, which unregisters the old value before
        /// registering the new one.
        /// </summary>
        public static readonly DependencyProperty HotKeyProperty = DependencyProperty.RegisterAttached(
            "HotKey", typeof(object),
              typeof(HotKeyService),
              new PropertyMetadata(new PropertyChangedCallback(OnHotKeyPropertyChanged)));

        /// <summary>
        /// Resolves three cases: a HotKey is used as is; a FrameworkElement already hosted by a
        /// HotKey returns that parent; anything else becomes the Content of a new HotKey, so the
        /// string "S" gives a HotKey showing "S" whose Shortcut is set to "S" if it starts empty.
        /// </summary>
        private static HotKey ConvertToHotKey(object o)
        {
            HotKey hotKey = o as HotKey;
            if (hotKey == null)
            {
                FrameworkElement fe = o as FrameworkElement;
                if (fe != null && (hotKey = fe.Parent as HotKey) != null)
                    return hotKey;
                hotKey = new HotKey();
                hotKey.Content = o;
                if (hotKey.Shortcut.Length == 0)
                    hotKey.Shortcut = o.ToString();
            }

            return hotKey;
        }

        public static PlacementMode GetPlacement(DependencyObject element)
        {
            return (PlacementMode)element.GetValue(PlacementProperty);
        }

        public static UIElement GetPlacementTarget(DependencyObject element)
        {
            return (UIElement)element.GetValue(PlacementTargetProperty);
        }

        public static object GetHotKey(DependencyObject element)
        {
            if (element == null)
                throw new ArgumentNullException("element");
            return element.GetValue(HotKeyProperty);
        }

        private static bool IsSpecialKey(Key key)
        {
            // True only for the listed navigation, editing, space and Alt keys; the array is
            // rebuilt on each call.
            var specialKeys = new Key[] { Key.LeftAlt, Key.RightAlt, Key.Back, Key.Delete, Key.Down, Key.End, Key.Home, Key.Insert, Key.Left, Key.Next, Key.Prior, Key.Right, Key.Space, Key.Up };
            for (int i = 0; i < specialKeys.Length; i++)
            {
                if (key == specialKeys[i])
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Stores the pointer position relative to the root, read back through MousePosition.
        /// </summary>
        private static void OnRootMouseMove(object sender, MouseEventArgs e)
        {
            MousePosition = e.GetPosition(null);
        }

        /// <summary>
        /// Lets each open hint react to the main window being resized.
        /// </summary>
        private static void OnRootVisualSizeChanged(object sender, SizeChangedEventArgs e)
        {
            var visibleElements = elements.Where(v => v.Value.IsOpen);
            foreach (var visibleElement in visibleElements)
            {
                visibleElement.Value.OnRootVisualSizeChanged();
            }
        }

        /// <summary>
        /// Setting null only unregisters; the root window is captured on the first non-null
        /// registration.
        /// </summary>
        private static void OnHotKeyPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var owner = (UIElement)d;
            var newHotKey = e.NewValue;
            if (e.OldValue != null)
            {
                UnregisterHotKey(owner);
            }

            if (newHotKey != null)
            {
                RegisterHotKey(owner, newHotKey);
                SetRootVisual();
            }
        }

        private static void PositiveValueValidation(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            if ((int)e.NewValue <= 0)
            {
                throw new ArgumentException("HotKeyService_SetTimeoutProperty_InvalidValue", "e");
            }
        }

        /// <summary>
        /// Any earlier entry for the same owner is removed first, because Dictionary.Add throws on
        /// a duplicate key; open hints are closed once the new one is registered.
        /// </summary>
        private static void RegisterHotKey(UIElement owner, object HotKey)
        {
            var hotKey = ConvertToHotKey(HotKey);
            hotKey.Owner = owner as FrameworkElement;
            owner.SetValue(HotKeyObjectProperty, hotKey);
            (owner as Control).Loaded += new RoutedEventHandler(HotKeyService_Loaded);
            if (elements.ContainsKey(owner))
                elements.Remove(owner);
            elements.Add(owner, hotKey);
            hotKey.Register();
            hideVisibleElements();

        }

        /// <summary>
        /// Runs on every load of an owner. Removing each handler before adding it keeps a single
        /// subscription on the root window and on each ancestor, however many owners load or
        /// reload.
        /// </summary>
        private static void HotKeyService_Loaded(object sender, RoutedEventArgs e)
        {
            var owner = sender as UIElement;
            var hotKey = elements[owner];
            RegisterOwnerChild(owner);
            RootVisual.KeyDown -= new KeyEventHandler(RootVisual_KeyDown);
            RootVisual.KeyDown += new KeyEventHandler(RootVisual_KeyDown);
            RootVisual.LostMouseCapture -= new MouseEventHandler(RootVisual_LostMouseCapture);
            RootVisual.LostMouseCapture += new MouseEventHandler(RootVisual_LostMouseCapture);
        }

        /// <summary>
        /// Continues a search after a hint finishes: the text is emptied and waiting resumes, then
        /// every live hint not yet handed this search gets the empty text and is recorded, so hints
        /// already handed the search are not passed it again.
        /// </summary>
        internal static void ResetSearch(HotKey last)
        {
            waitForHotKey = true;
            CurrentText = string.Empty;
            if (!previousElements.ContainsValue(last))
                previousElements.Add(last.Owner, last);

            var visibleElements = elements.Where(h => h.Value.IsInLiveTree && !previousElements.Select(o => o.Key).Contains(h.Key));
            foreach (var visibleElement in visibleElements)
            {
                visibleElement.Value.RootVisual_KeyDown(null, null, CurrentText, true, false);
                previousElements.Add(visibleElement.Key, visibleElement.Value);
            }
        }

        /// <summary>
        /// Walks from the owner up through its visual ancestors so a left click anywhere on that
        /// chain closes all hints.
        /// </summary>
        private static void RegisterOwnerChild(UIElement owner)
        {
            if (owner != null)
            {
                for (DependencyObject element = owner; element != null; element = VisualTreeHelper.GetParent(element))
                {
                    RegisterOwnerChain(element as UIElement);
                }
            }
        }

        private static void RegisterOwnerChain(UIElement e)
        {
            e.MouseLeftButtonDown -= new MouseButtonEventHandler(e_MouseLeftButtonDown);
            e.MouseLeftButtonDown += new MouseButtonEventHandler(e_MouseLeftButtonDown);
        }

        private static void e_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            hideVisibleElements();
        }

        /// <summary>
        /// Losing mouse capture on the root window also closes all hints.
        /// </summary>
        private static void RootVisual_LostMouseCapture(object sender, MouseEventArgs e)
        {
            hideVisibleElements();
        }

        private static void RootVisual_LayoutUpdated(object sender, EventArgs e)
        {
            hideVisibleElements();
        }

        /// <summary>
        /// Closes every registered hint that is open and leaves closed ones untouched.
        /// </summary>
        internal static void hideVisibleElements()
        {
            var visibleElements = elements.Where(v => v.Value.IsOpen);
            foreach (var visibleElement in visibleElements)
            {
                visibleElement.Value.IsOpen = false;
            }
        }

        /// <summary>
        /// A key press starts a search when Ctrl is held or is itself the key pressed.
        /// </summary>
        private static bool IsActivateInitiated(KeyEventArgs e)
        {
            if ((Keyboard.Modifiers & ModifierKeys.Control) == ModifierKeys.Control || e.Key == Key.RightCtrl || e.Key == Key.LeftCtrl)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Characters typed since the current search began, excluding Enter and Escape.
        /// </summary>
        private static string CurrentText { get; set; }

        /// <summary>
        /// Three branches: Ctrl starts a search; unmodified keys while waiting extend the typed
        /// text; anything else, such as modified keys or keys after the search ended, stops
        /// waiting.
        /// </summary>
        private static void RootVisual_KeyDown(object sender, KeyEventArgs e)
        {
            if (IsActivateInitiated(e))
            {
                // A new search forgets hints handed earlier searches and passes every on-screen
                // hint the empty text.
                previousElements.Clear();
                waitForHotKey = true;
                CurrentText = string.Empty;
                var visibleElements = elements.Where(v => v.Value.IsInLiveTree);
                foreach (var visibleElement in visibleElements)
                {
                    var element = visibleElement;
                    var hotKey = element.Value;
                    hotKey.RootVisual_KeyDown(sender, e, CurrentText, true, false);
                    previousElements.Add(element.Key, element.Value);
                }
            }
            else if (waitForHotKey && Keyboard.Modifiers == ModifierKeys.None)
            {
                // Enter and Escape are still forwarded to the hints but are not appended; typing S
                // then A makes CurrentText "SA".
                if (e.Key != Key.Enter && e.Key != Key.Escape)
                    CurrentText += new KeyConverter().ConvertToString(e.Key);
                // The query is lazy, so each Count or foreach re-reads IsOpen and reflects hints
                // closed while handling this key; shorter shortcuts come first.
                var orderedVisibleElements = elements.Where(v => v.Value.IsOpen).OrderBy(v => v.Value.Shortcut.Length);
                var realElementCount = orderedVisibleElements.Count();
                switch (realElementCount)
                {
                    // With no hint open nothing can match, so the search ends.
                    case 0:
                        waitForHotKey = false;
                        break;
                    case 1:
                        foreach (var visibleElement in orderedVisibleElements)
                        {
                            var element = visibleElement;
                            var hotKey = element.Value;
                            hotKey.RootVisual_KeyDown(sender, e, CurrentText, realElementCount);
                            if (!previousElements.ContainsValue(hotKey))
                                previousElements.Add(element.Key, element.Value);
                        }
                        break;
                    // Several hints are open: each gets the text and the open count, and
                    // afterwards only hints still open are recorded.
                    default:
                        foreach (var visibleElement in orderedVisibleElements)
                        {
                            var element = visibleElement;
                            var hotKey = element.Value;
                            hotKey.RootVisual_KeyDown(sender, e, CurrentText, realElementCount);
                            if (hotKey.IsOpen && !previousElements.ContainsValue(hotKey))
                                previousElements.Add(element.Key, element.Value);
                        }
                        //check again (maybe still too many elements are open)
                        realElementCount = orderedVisibleElements.Count();
                        // If the pass above left exactly one hint open, it is called again with
                        // count 1 so it is treated as a single match.
                        if (realElementCount == 1)
                        {
                            foreach (var visibleElement in orderedVisibleElements)
                            {
                                var element = visibleElement;
                                var hotKey = element.Value;
                                hotKey.RootVisual_KeyDown(sender, e, CurrentText, realElementCount);
                            }
                        }
                        break;

                }
                // Marked handled so the key does not reach the focused control while a search is
                // waiting.
                e.Handled = true;
            }
            else
                waitForHotKey = false;
        }

        public static void SetPlacement(DependencyObject element, PlacementMode value)
        {
            element.SetValue(PlacementProperty, value);
        }

        public static void SetPlacementTarget(DependencyObject element, UIElement value)
        {
            element.SetValue(PlacementTargetProperty, value);
        }

        /// <summary>
        /// Captures Application.Current.MainWindow only once and hooks its SizeChanged; while it is
        /// still null, each RootVisual read retries.
        /// </summary>
        private static void SetRootVisual()
        {
            if (_rootVisual == null && Application.Current != null)
            {
                _rootVisual = Application.Current.MainWindow;
                if (_rootVisual != null)
                {
                    _rootVisual.SizeChanged += new SizeChangedEventHandler(OnRootVisualSizeChanged);
                }
            }
        }

        public static void SetHotKey(DependencyObject element, object value)
        {
            if (element == null)
                throw new ArgumentNullException("element");
            element.SetValue(HotKeyProperty, value);
        }

        /// <summary>
        /// Only an owner carrying a converted HotKey is torn down: its Owner link is cleared, an
        /// open hint is closed, and if it is the current hint the shared current fields are reset
        /// under the lock.
        /// </summary>
        private static void UnregisterHotKey(UIElement owner)
        {
            if (owner.GetValue(HotKeyObjectProperty) != null)
            {
                var hotKey = (HotKey)owner.GetValue(HotKeyObjectProperty);
                hotKey.Owner = null;
                if (hotKey.IsOpen)
                {
                    if (hotKey == _currentHotKey)
                    {
                        lock (_locker)
                        {
                            _currentHotKey = null;
                            _owner = null;
                            _lastEnterSource = null;
                        }
                    }
                    hotKey.IsOpen = false;
                }
                owner.ClearValue(HotKeyObjectProperty);
            }
        }

        #endregion Private Properties and Methods
        #region Internal Properties and Methods
        internal static HotKey CurrentHotKey { get { return _currentHotKey; } }
        internal static Point MousePosition
        {
            get
            { return _MousePosition; }
            set
            { _MousePosition = value; }
        }
        /// <summary>
        /// Every read tries to capture the window first, so callers get null only while no main
        /// window exists.
        /// </summary>
        internal static FrameworkElement RootVisual
        {
            get
            {
                SetRootVisual();
                return _rootVisual;
            }
        }

        /// <summary>
        /// True between a Ctrl press and the key that ends the search; unmodified keys are captured
        /// only while it is set.
        /// </summary>
        private static bool waitForHotKey = false;
        #endregion Internal Properties and Methods
    }

    internal static class VisualTreeHelperEx
    {
        #region Internal Methods
        /// <summary>
        /// Recurses up visual parents, returning the element that Equals
        /// Application.Current.StartupUri, or null once the chain ends or a parent is not a
        /// FrameworkElement.
        /// </summary>
        public static object GetElementRoot(FrameworkElement element)
        {
            if (element == null)
            {
                return null;
            }
            else
            {
                if (element.Equals(Application.Current.StartupUri))
                {
                    return element;
                }
                else
                {
                    FrameworkElement parent = VisualTreeHelper.GetParent(element) as FrameworkElement;
                    return GetElementRoot(parent);
                }
            }
        }

        /// <summary>
        /// An element counts as live only when an automation peer can be created for it and reports
        /// it on screen; no peer means false.
        /// </summary>
        public static bool IsInLiveTree(FrameworkElement element)
        {
            AutomationPeer peer = UIElementAutomationPeer.CreatePeerForElement(element);
            if (peer != null)
            {
                return !peer.IsOffscreen();
            }
            return false;
        }
        #endregion Internal Methods
    }
}
