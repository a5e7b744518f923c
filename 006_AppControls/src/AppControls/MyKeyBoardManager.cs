/*
 * Routes keyboard input from the application's main window to the document view the user is
 * working in and to two static panels: a window navigator and a menu search panel. Initialize
 * stores both panels in static properties and creates an instance that keeps the document group
 * and subscribes to the main window's PreviewKeyDown. Escape goes to TryExecuteCancel, which
 * closes one open layer or, failing that, the view itself. Other keys go to TryExecuteKey, which
 * maps Alt+letter presses to CRUD and action commands. Both Try methods find their target with the
 * key-aware GetBaseControl, and their result becomes e.Handled.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace AppControls
{
    public class MyKeyBoardManager
    {
        public const string EscapeKeyString = "Esc";
        /// <summary>
        /// The document group whose selected panel is where every key lookup starts; Initialize
        /// sets it once and OnPreviewKeyDown passes it to both Try methods.
        /// </summary>
        private DevExpress.Xpf.Docking.DocumentGroup Container { get; set; }
        private bool altKeyDown = ((Keyboard.Modifiers & ModifierKeys.Control) > 0);

        /// <summary>
        /// Static so the static Try methods can reach it; it stays null until Initialize runs, and
        /// each use checks for null first.
        /// </summary>
        public static MyMenuSearchPanel CurrMenuSearchPanel { get; set; }
        public static MyWindowNavigator CurrWindowNavigator { get; set; }
        public MyKeyBoardManager()
        {
            
        }

        public static void Initialize(DevExpress.Xpf.Docking.DocumentGroup documentGroup, MyWindowNavigator vMyWindowNavigator,MyMenuSearchPanel vMyMenuSearchPanel)
        {
            // No field keeps this instance; the PreviewKeyDown delegate added below holds it, so
            // it lives as long as the main window's subscription, and each further Initialize call
            // adds another instance that also handles every key.
            MyKeyBoardManager vMyKeyBoardManager = new MyKeyBoardManager();
            CurrMenuSearchPanel = vMyMenuSearchPanel;
            CurrWindowNavigator=vMyWindowNavigator;
            vMyKeyBoardManager.Container = documentGroup;
            vMyKeyBoardManager.InitializePreviewKeyDown();   
        }

        private void InitializePreviewKeyDown()
        {
            // Tunnelling preview event on the main window, so keys are seen before the focused
            // child control gets them; Application.Current.MainWindow must already exist when
            // Initialize is called.
            Application.Current.MainWindow.PreviewKeyDown += OnPreviewKeyDown;
        }

        private void Event(object sender)
        {
            
        }

        private void OperationsControl_Executed()
        {
            
        }

        /// <summary>
        /// Returns the given control, or, when it acts as a tab control, the BaseControl in its
        /// selected tab; this overload looks only one level down, and null input gives null.
        /// </summary>
        public static BaseControl GetBaseControl(BaseControl vContainer)
        {
            BaseControl activeControl = null;

            if (vContainer != null)
            {
                activeControl = vContainer;
                if (activeControl.ActAsTabControl)
                {
                    // The selected item is cast to DXTabItem, so a tab host's items must be
                    // DXTabItem instances or the cast throws.
                    var selectedBaseTabItem = (DevExpress.Xpf.Core.DXTabItem)activeControl.TabControl.SelectedItem;
                    if (selectedBaseTabItem != null && selectedBaseTabItem.Content is BaseControl)
                    {
                        activeControl = (BaseControl)selectedBaseTabItem.Content;
                    }
                }
            }
            else if (vContainer != null)
            {
                activeControl = vContainer;
            }
            return activeControl;
        }

        /// <summary>
        /// A DocumentGroup resolves to the content of its selected DocumentPanel, then one level
        /// into that control's selected tab; a BaseControl is returned as is; null or any other
        /// type gives null.
        /// </summary>
        public static BaseControl GetBaseControl(object vContainer)
        {
            BaseControl activeControl = null;

            if (vContainer is DevExpress.Xpf.Docking.DocumentGroup)
            {
                var selectedBaseControl = (DevExpress.Xpf.Docking.DocumentPanel)((DevExpress.Xpf.Docking.DocumentGroup)vContainer).SelectedItem;
                if (selectedBaseControl != null)
                {
                    // Each document panel is expected to host a BaseControl as its content,
                    // because the cast and the ActAsTabControl read both depend on it.
                    activeControl = (BaseControl)selectedBaseControl.Content;
                    if (activeControl.ActAsTabControl)
                    {
                        var selectedBaseTabItem = (DevExpress.Xpf.Core.DXTabItem)activeControl.TabControl.SelectedItem;
                        if (selectedBaseTabItem != null && selectedBaseTabItem.Content is BaseControl)
                        {
                            activeControl = (BaseControl)selectedBaseTabItem.Content;
                        }
                    }
                }   
            }
            else if (vContainer is BaseControl)
            {
                activeControl = (BaseControl)vContainer;
            }
            return activeControl;
        }

        /// <summary>
        /// Key-aware lookup used by both Try methods: unlike the other overloads it can descend
        /// through several nested tab controls, and the rule for entering a child differs between
        /// Escape and other keys.
        /// </summary>
        public static BaseControl GetBaseControl(object vContainer, KeyEventArgs e)
        {
            try
            {

                BaseControl activeControl = null;
                DevExpress.Xpf.Core.DXTabItem selectedBaseTabItem = null;


                if (vContainer is DevExpress.Xpf.Docking.DocumentGroup)
                {
                    var selectedBaseControl = (DevExpress.Xpf.Docking.DocumentPanel)((DevExpress.Xpf.Docking.DocumentGroup)vContainer).SelectedItem;
                    if (selectedBaseControl != null)
                    {
                        activeControl = (BaseControl)selectedBaseControl.Content;
                    }
                    // Each pass inspects the selected tab of the current tab host and continues
                    // only after moving into a child that is itself a tab host with ZoomTabAct
                    // false. For example, with host A whose selected tab holds host B (ZoomTabAct
                    // false) whose selected tab holds plain control C, Escape goes A to B, then B
                    // to C, then stops at C.
                    while (activeControl != null && activeControl.ActAsTabControl)
                    {
                        selectedBaseTabItem = (DevExpress.Xpf.Core.DXTabItem)activeControl.TabControl.SelectedItem;
                        // For Escape, any BaseControl child is entered, even one that is not a tab
                        // host, so Escape reaches the innermost selected view.
                        if (selectedBaseTabItem != null && selectedBaseTabItem.Content is BaseControl && e.Key == Key.Escape)
                        {
                            activeControl = (BaseControl)selectedBaseTabItem.Content;
                            if (activeControl.ActAsTabControl && !activeControl.ZoomTabAct)
                            {
                                continue;
                            }
                        }
                        else if (selectedBaseTabItem != null && selectedBaseTabItem.Content is BaseControl && e.Key != Key.Escape)
                        {
                            var BaseC = (BaseControl)selectedBaseTabItem.Content;
                            // For other keys, only a child that is a tab host with more than one
                            // tab is entered. If A's selected tab holds plain control C, Escape
                            // returns C but Alt+S returns A, so commands go to the host.
                            if (BaseC != null && BaseC.ActAsTabControl && BaseC.TabControl != null && BaseC.TabControl.Items.Count > 1)
                            {
                                activeControl = (BaseControl)selectedBaseTabItem.Content;
                                if (activeControl.ActAsTabControl && !activeControl.ZoomTabAct)
                                {
                                    continue;
                                }
                            }
                        }
                        // Reached when no child qualified or the child just entered must not be
                        // descended further because it is not a tab host or its ZoomTabAct is
                        // true.
                        break;

                    }
                }
                else if (vContainer is BaseControl)
                {
                    activeControl = (BaseControl)vContainer;
                }
                return activeControl;
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// Returns true when a panel or command consumed the key. The navigator, the Alt shortcuts
        /// and the command blocks below are all tried in sequence, and later steps can overwrite
        /// result.
        /// </summary>
        public static bool TryExecuteKey(object vContainer,KeyEventArgs e)
        {
            bool result = false;
            int key = KeyInterop.VirtualKeyFromKey(e.Key);

            // While the navigator is open it receives every key first, and the key counts as
            // handled whatever HandleNavigation returns, yet processing continues below.
            if(CurrWindowNavigator != null && CurrWindowNavigator.IsOpen)
            {
                var handleNavigation = CurrWindowNavigator.HandleNavigation(e);
                result = true;
            }

            BaseControl activeControl = GetBaseControl(vContainer, e);
            // While Alt is held, WPF reports the key as Key.System and puts the real key in
            // e.SystemKey, which is why the comparisons here and below read SystemKey.
            if ((Keyboard.Modifiers & ModifierKeys.Alt) != 0)
            {
                if (activeControl != null && !activeControl.IsLoading)
                {
                    // Setting this is what lets the command blocks below run, so a single
                    // Alt+letter press both reveals the shortcuts and executes the command, unless
                    // the control is still loading.
                    activeControl.ShowShortCuts = true;
                }

                if (CurrWindowNavigator != null && e.SystemKey == Key.Up)
                {
                    CurrWindowNavigator.VisibleAndFocusAndMeasure();
                    result = true;
                }
                else if (CurrMenuSearchPanel != null && e.SystemKey == Key.Left)
                {
                    CurrMenuSearchPanel.ShowMenuSearchPanel();
                    result = true;
                }

            }
            else
            {
                // Without Alt and with no active control there is nothing to act on, so the key is
                // left unhandled.
                if (activeControl == null)
                {
                    return false;
                }
                if (activeControl == null && activeControl.IsLoading)
                {
                    return true;
                }
            }
            // Commands run only while ShowShortCuts is true; without Alt this flag can only still
            // be set from an earlier Alt press.
            if (activeControl != null && activeControl.ShowShortCuts)
            {
                var KeyCode = e.SystemKey;
                // K while the shortcut info is shown closes that info and skips the CRUD block,
                // but the action block below is still checked.
                if (activeControl.ShowShortcutKeyInfo && KeyCode == Key.K)
                {
                    activeControl.myFlipInfoClose();
                }
                else
                {
                    if (activeControl.CurrCRUDControl != null)
                    {
                        // Modifiers must equal Alt exactly, so Ctrl+Alt or Shift+Alt shows the
                        // shortcuts but runs no command.
                        if (Keyboard.Modifiers == ModifierKeys.Alt)
                        {
                            #region CRUD Actions
                            if (KeyCode == Key.S)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteSave();
                            }
                            else if (KeyCode == Key.A)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteAdd();
                            }
                            else if (KeyCode == Key.B)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteBrowse();
                            }
                            else if (KeyCode == Key.E)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteEdit();
                            }
                            else if (KeyCode == Key.C)
                            {
                                // Alt+C cancels only when the form is not in the IsIdeal state;
                                // otherwise result keeps its earlier value.
                                if (activeControl.CurrCRUDControl.CurrFormState != FormStates.IsIdeal)
                                    result = activeControl.CurrCRUDControl.ExecuteCancel();
                            }
                            else if (KeyCode == Key.X)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteDelete();
                            }
                            else if (KeyCode == Key.F)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteSearch();
                            }
                            else if (KeyCode == Key.I)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteImport();
                            }
                            else if (KeyCode == Key.R)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteRefresh();
                            }
                            else if (KeyCode == Key.P)
                            {
                                result = activeControl.CurrCRUDControl.ExecutePrint();
                            }
                            else if (KeyCode == Key.Q)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteExit();
                            }
                            else if (KeyCode == Key.J)
                            {
                                result = activeControl.CurrCRUDControl.ExecuteInfo();
                            }
                            #endregion
                            // Only a command that reports success hides the shortcut overlay; a
                            // false return leaves it visible for another try.
                            if (result)
                            {
                                activeControl.ShowShortCuts = false;
                            }
                        }
                    }
                }

                // This block runs even after the CRUD block. A letter mapped in both, such as S,
                // runs on both controls when both exist, and the action control's return value
                // replaces the CRUD result.
                if (activeControl.CurrActionControl != null)
                {
                    if (Keyboard.Modifiers == ModifierKeys.Alt)
                    {
                        #region Action Actions
                        if (KeyCode == Key.S)
                        {
                            result = activeControl.CurrActionControl.ExecuteSave();
                        }
                        else if (KeyCode == Key.B)
                        {
                            result = activeControl.CurrActionControl.ExecuteBox();
                        }
                        else if (KeyCode == Key.C)
                        {
                            result = activeControl.CurrActionControl.ExecuteCancel();
                        }                           
                        else if (KeyCode == Key.R)
                        {
                            result = activeControl.CurrActionControl.ExecuteReport();
                        }
                        else if (KeyCode == Key.P)
                        {
                            result = activeControl.CurrActionControl.ExecutePreview();
                        }
                        else if (KeyCode == Key.X)
                        {
                            result = activeControl.CurrActionControl.ExecuteExportToExcelFunc();
                        }
                        else if (KeyCode == Key.Q)
                        {
                            result = activeControl.CurrActionControl.ExecuteExit();
                        }
                        else if (KeyCode == Key.A)
                        {
                            result = activeControl.CurrActionControl.ExecuteConfigureExcel();
                        }
                        else if (KeyCode == Key.O)
                        {
                            // Alt+O goes to CurrActionControl1 when it is set and to
                            // CurrActionControl only when it is not.
                            if(activeControl.CurrActionControl1 != null)
                                result = activeControl.CurrActionControl1.RunOpen();
                            else
                                result = activeControl.CurrActionControl.RunOpen();
                        }
                        else if (KeyCode == Key.M)
                        {
                            result = activeControl.CurrActionControl.ExecuteMerge();
                        }
                        else if (KeyCode == Key.I)
                        {
                            result = activeControl.CurrActionControl.ExecuteInfo();
                        }
                        else if (KeyCode == Key.T)
                        {
                            result = activeControl.CurrActionControl.ExecuteScan();
                        }
                        else if (KeyCode == Key.D)
                        {
                            result = activeControl.CurrActionControl.ExecuteDeleteScan();
                        }
                        else if (KeyCode == Key.H)
                        {
                            result = activeControl.CurrActionControl.ExecuteHelp();
                        }
                        else if (KeyCode == Key.J)
                        {
                            result = activeControl.CurrActionControl.ExecuteShortcut();
                        }
                        else if (KeyCode == Key.F)
                        {
                            // F, L, V and N pass a resource string to ExecuteFunctions and count
                            // as handled whatever it does; W below likewise ignores
                            // RunMessagingClient's result.
                            activeControl.CurrActionControl.ExecuteFunctions(Properties.Resources.ShortCutSearch);
                            result = true;
                        }
                        else if (KeyCode == Key.L)
                        {

                            activeControl.CurrActionControl.ExecuteFunctions(Properties.Resources.ActionFilter);
                            result = true;
                        }
                        else if (KeyCode == Key.V)
                        {
                            activeControl.CurrActionControl.ExecuteFunctions(Properties.Resources.Voice);
                            result = true;
                        }
                        else if (KeyCode == Key.N)
                        {
                            activeControl.CurrActionControl.ExecuteFunctions(Properties.Resources.Shortcut);
                            result = true;
                        }
                        else if (KeyCode == Key.W)
                        {
                            bool RunMessagingClient = activeControl.CurrActionControl.RunMessagingClient();
                            result = true;
                        }
                        #endregion
                        if (result)
                        {
                            activeControl.ShowShortCuts = false;
                        }
                    }
                }
            }
            return result;
        }
        /// <summary>
        /// Each Escape closes one layer, checked in this order: menu search, navigator, popup,
        /// validation panel, pending CRUD edit, shortcut overlay, and finally the view itself. With
        /// an edit in progress and shortcuts shown, the first Escape cancels the edit and hides
        /// shortcuts, and the second closes the view.
        /// </summary>
        public static bool TryExecuteCancel(object vContainer,KeyEventArgs e,object sender)
        {
            bool result = false;
            
            // Resolved with the Escape descent rule before the panels are checked, so the
            // innermost selected view is the one affected.
            BaseControl activeControl = GetBaseControl(vContainer, e);
            if (CurrMenuSearchPanel != null && CurrMenuSearchPanel.IsOpen)
            {
                CurrMenuSearchPanel.HideMenuSearchPanel();
                result = true;
                return true;
            }
            else if(CurrWindowNavigator != null && CurrWindowNavigator.IsOpen)
            {
                CurrWindowNavigator.Hide();
                result = true;
                return true;
            }
            else if (activeControl == null) return false;

            // Every branch from here on returns true, so Escape is always marked handled once an
            // active control exists.
            if (activeControl.PopUpControl.IsOpen)
            {
                activeControl.PopUpControl.IsOpen = false;
                result = true;
            }
            else if (activeControl.ValidationPanel.IsOpen)
            {
                activeControl.ValidationPanel.HideValidationPanel();
                result = true;
            }
            else if (activeControl.PopUpControl.IsOpen)
            {
                result = true;
            }
            else if (activeControl.CurrCRUDControl != null && activeControl.CurrCRUDControl.CurrFormState != FormStates.IsIdeal)
            {
                // Cancel is only attempted when the form is not in the IsIdeal state; its return
                // value is ignored and the overlay is hidden too.
                activeControl.CurrCRUDControl.ExecuteCancel();
                activeControl.ShowShortCuts = false;
                result = true;
            }
            else if (activeControl.ShowShortCuts)
            {
                activeControl.ShowShortCuts = false;
                result = true;
            }
            else
            {
                // The flag is set before Close so that it already reads true while the close runs.
                activeControl.isClosing = true;
                activeControl.Close();
                result = true;
            }
            return result;
        }

        /// <summary>
        /// Keys Handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void OnPreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Escape)
            {
                // Escape takes only the cancel path and never reaches TryExecuteKey.
                e.Handled = TryExecuteCancel(Container,e,sender);
            }
            else
            {
                e.Handled = TryExecuteKey(Container,e);
            }

            // Shift+Enter raises the tiles-menu handler after normal handling, whatever e.Handled
            // became; the handler gets a null sender.
            if(e.Key == Key.Return && (Keyboard.Modifiers & ModifierKeys.Shift) != 0)
            {
                if (MySettings.ShowTilesMenuEventHandler != null) MySettings.ShowTilesMenuEventHandler(null, e);
            }
        }
    }
}
