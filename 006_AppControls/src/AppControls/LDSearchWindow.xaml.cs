/*
 * A reusable search popup: this user control holds a DevExpress grid, letter radio buttons A to Z,
 * ALL/OTHER buttons and Refresh, Confirm and Escape buttons, and it is hosted in a DXWindow that
 * Show or ShowDialog creates. Choosing a letter saves the grid rows ticked in their chkSelectAll
 * property under the previously loaded letter in molSelectedItems. It then raises
 * RadioButtonChecked so the host can load rows; when the host sets ItemsSource, earlier ticks for
 * the checked letter are restored by comparing msUniqueColumn values. Shift toggles keyboard
 * shortcut tooltips, and Confirm, Enter or a row double click raises SearchDone(true).
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using DevExpress.Xpf.Core;
using static System.Convert;
using DevExpress.Xpf.Grid;

namespace AppControls
{
    public partial class LDSearchWindow : UserControl, IDisposable
    {
        #region Event Delegate
        /// <summary>
        /// Every invocation in this control passes true.
        /// </summary>
        public delegate void WorkDoneEventHandler(bool completedWork);
        /// <summary>
        /// Invoked directly rather than through a null check, so a host must subscribe before the
        /// user can confirm, press Enter on a row or double-click a row.
        /// </summary>
        public event WorkDoneEventHandler SearchDone;
        #endregion
        /// <summary>
        /// Key, unload, grid preview-key and row double-click handlers are attached here, and
        /// Dispose detaches them again. Any exception is shown in a message box instead of being
        /// thrown, so the caller still gets an instance even if initialization stopped partway.
        /// </summary>
        public LDSearchWindow()
        {
            try
            {
                InitializeComponent();

                //----- btnRefresh Disable -----
                btnSrchRefresh.IsEnabled = false;

                //----- Initiate Dictionary -----
                molSelectedItems = new Dictionary<string, object>();

                //----- RefreshRadioButtonSelection -----
                ssDefaultClick = new RadioButton();

                //----- Shortcut keys -----
                base.KeyDown += new System.Windows.Input.KeyEventHandler(LDSearchWindow_KeyDown);

                //----- Unloaded -----
                base.Unloaded += new RoutedEventHandler(LDSearchWindow_Unloaded);

                //----- TableView previewdown -----
                grVwSearchView.PreviewKeyDown += new KeyEventHandler(grVwSearchView_PreviewKeyDown);

                grVwSearchView.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwSearchView_RowDoubleClick);

                radioButton0To9AZ.Focus();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }
        #region Fields

        /// <summary>
        /// Holds the most recently created shortcut tooltip; the tooltips that are actually tracked
        /// for closing live in DisposeTooltip.
        /// </summary>
        private ToolTip _ButtonActionTooltip;
        private bool _ShowShortCuts = false;
        /// <summary>
        /// The last non-Refresh button passed to RadioButton_Checked; Refresh re-raises
        /// RadioButtonChecked with it so the host reloads the same letter.
        /// </summary>
        private RadioButton ssDefaultClick;
        /// <summary>
        /// First character of the checked radio button's content at the moment ItemsSource was last
        /// set, for example "B" for content "B". It is the key under which ticked rows are saved
        /// when the next button is handled.
        /// </summary>
        private string ssButton = "";
        /// <summary>
        /// Maps a one-character button key to the list of row objects that were ticked while that
        /// letter's data was loaded.
        /// </summary>
        public Dictionary<string, object> molSelectedItems;
        /// <summary>
        /// Non-letter shortcut labels that receive tooltips; each must be a label that
        /// GetShortCutButton maps to a control, because AttachShortCutTooltip casts the result to
        /// RadioButton.
        /// </summary>
        public List<string> mlist = new List<string>(new string[] { "ESC", "F2", "9", "F9", "ENTER" });
        #endregion
        /// <summary>
        /// True only while the last RadioButton_Checked call came from Refresh, so a
        /// RadioButtonChecked subscriber can tell a reload apart from a new letter.
        /// </summary>
        public bool IsRefreshClick { get; set; }
        public ToolTip ButtonActionTooltip { get => _ButtonActionTooltip; set => _ButtonActionTooltip = value; }
        /// <summary>
        /// The sender is the button whose data the host should load, and its Content identifies the
        /// letter. Dispose raises it one last time with a null sender and null args.
        /// </summary>
        public event EventHandler RadioButtonChecked;
        public event EventHandler Closed;
        /// <summary>
        /// Property name on the row objects and grid field name used to match saved selections with
        /// reloaded rows; while empty, no ticks are restored.
        /// </summary>
        public string msUniqueColumn = "";
        public string Title { get => _Title; set => _Title = value; }
        public string _Title = string.Empty;
        public DXWindow dxSearchWindow = null;

        /// <summary>
        /// Each set rebuilds or hides the shortcut tooltips, even when the value does not change.
        /// </summary>
        public bool ShowShortCuts
        {
            get { return _ShowShortCuts; }
            set
            {
                _ShowShortCuts = value;
                UpdateShortCutTooltips();
            }
        }

        /// <summary>
        /// A WPF element can have only one parent, so the previous window's content is cleared
        /// before this control is placed in a new non-modal window. Shortcuts are hidden as soon as
        /// Show returns.
        /// </summary>
        public void Show()
        {
            if (grdSearchResult.ItemsSource == null) btnSrchRefresh.IsEnabled = false;
            if (dxSearchWindow != null) dxSearchWindow.Content = null;
            dxSearchWindow = new DXWindow();
            dxSearchWindow.Title = Title;
            dxSearchWindow.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen;
            dxSearchWindow.ResizeMode = System.Windows.ResizeMode.NoResize;
            dxSearchWindow.SizeToContent = System.Windows.SizeToContent.WidthAndHeight;
            dxSearchWindow.Content = this;
            dxSearchWindow.Show();
            ShowShortCuts = false;
        }

        /// <summary>
        /// Same setup as Show, but modal and owned by the application's main window; the line after
        /// ShowDialog runs only once the dialog has closed.
        /// </summary>
        public void ShowDialog()
        {
            if (grdSearchResult.ItemsSource == null) btnSrchRefresh.IsEnabled = false;
            if (dxSearchWindow != null) dxSearchWindow.Content = null;
            dxSearchWindow = new DXWindow();
            dxSearchWindow.Title = Title;
            dxSearchWindow.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen;
            dxSearchWindow.ResizeMode = System.Windows.ResizeMode.NoResize;
            dxSearchWindow.SizeToContent = System.Windows.SizeToContent.WidthAndHeight;
            dxSearchWindow.Content = this;
            dxSearchWindow.Owner = System.Windows.Application.Current.MainWindow;
            var bResult = dxSearchWindow.ShowDialog();
            ShowShortCuts = false;
        }

        /// <summary>
        /// Hiding keeps dxSearchWindow, so Show or ShowDialog can replace it later; Cancel uses
        /// this path.
        /// </summary>
        public void Hide()
        {
            if (dxSearchWindow != null)
                dxSearchWindow.Hide();
        }

        public void Close()
        {
            if (dxSearchWindow != null)
                dxSearchWindow.Close();
        }

        public GridControl GridControl
        {
            get { return grdSearchResult; }
        }
        public StackPanel SearchPanel
        {
            get { return pnlSearchCriteria; }
        }
        public GridColumnCollection Columns
        {
            get { return grdSearchResult.Columns; }
        }
        public TableView TableView
        {
            get { return grVwSearchView; }
        }
        /// <summary>
        /// Reading the getter also enables Refresh as a side effect. Setting it loads the grid,
        /// focuses the view, enables Refresh and re-ticks any rows saved for the currently checked
        /// letter.
        /// </summary>
        public object ItemsSource
        {
            get
            {
                btnSrchRefresh.IsEnabled = true;
                return grdSearchResult.ItemsSource;
            }
            set
            {
                grdSearchResult.ItemsSource = value;
                grVwSearchView.Focus();
                btnSrchRefresh.IsEnabled = true;

                //restore the items selected before for the checked button
                foreach (var item in pnlSearchCriteria.Children)
                {
                    // Only RadioButton children of the criteria panel are examined; the checked
                    // one decides which saved list is restored.
                    if(item.GetType()== typeof(RadioButton))
                    {
                        if((item as RadioButton).IsChecked == true)
                        {
                            // ssButton is updated before the lookup so that the next
                            // RadioButton_Checked saves ticks under this same key.
                            ssButton = (item as RadioButton).Content.ToString().Substring(0,1);
                            if (molSelectedItems.ContainsKey((item as RadioButton).Content.ToString().Substring(0, 1)))
                            {
                                var ObjectSelected = molSelectedItems[(item as RadioButton).Content.ToString().Substring(0, 1)] as IList<object>;
                                // Every visible row is compared with every saved object, so the
                                // work grows as rows times saved items. Matching reads the
                                // msUniqueColumn property through reflection and compares string
                                // forms, for example a saved Id 42 matches a grid cell holding
                                // "42".
                                for (int iRow = 0; iRow < grdSearchResult.VisibleRowCount; iRow++)
                                {
                                    for(int i=0;i<ObjectSelected.Count;i++)
                                    {
                                        if (msUniqueColumn != string.Empty)
                                        {
                                            if (ObjectSelected[i].GetType().GetProperty(msUniqueColumn).GetValue(ObjectSelected[i], null).ToString() == grdSearchResult.GetCellValue(iRow, msUniqueColumn).ToString())
                                            {
                                                // Matching rows are ticked, and no rows are unticked
                                                // here, so ticks already present in the new data are
                                                // kept.
                                                grdSearchResult.SetCellValue(iRow, "chkSelectAll", true);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        #region private void LDSearchWindow_Unloaded(object sender, RoutedEventArgs e)
        /// <summary>
        /// Closes any open shortcut tooltips when the control leaves the visual tree.
        /// </summary>
        private void LDSearchWindow_Unloaded(object sender, RoutedEventArgs e)
        {
            ShowShortCuts = false;
        }
        #endregion private void LDSearchWindow_Unloaded
        #region Helper Funtions       
        /// <summary>
        /// Maps a shortcut label to its control, and returns null for unknown labels. Function keys
        /// accept two labels, the key name used for tooltips (F2, 9, F9, ENTER) and the action name
        /// used elsewhere (ALL, OTHER, Refresh, Confirm).
        /// </summary>
        private UIElement GetShortCutButton(string shortCut)
        {
            switch (shortCut)
            {
                case "A": return radioButtonA;
                case "B": return radioButtonB;
                case "C": return radioButtonC;
                case "D": return radioButtonD;
                case "E": return radioButtonE;
                case "F": return radioButtonF;
                case "G": return radioButtonG;
                case "H": return radioButtonH;
                case "I": return radioButtonI;
                case "J": return radioButtonJ;
                case "K": return radioButtonK;
                case "L": return radioButtonL;
                case "M": return radioButtonM;
                case "N": return radioButtonN;
                case "O": return radioButtonO;
                case "P": return radioButtonP;
                case "Q": return radioButtonQ;
                case "R": return radioButtonR;
                case "S": return radioButtonS;
                case "T": return radioButtonT;
                case "U": return radioButtonU;
                case "V": return radioButtonV;
                case "W": return radioButtonW;
                case "X": return radioButtonX;
                case "Y": return radioButtonY;
                case "Z": return radioButtonZ;
                case "ESC": return radioButtonESCAPE;
                case "F2":
                case "ALL": return radioButton0To9AZ;
                case "9":
                case "OTHER": return radioButtonOTHER;
                case "F9":
                case "Refresh": return btnSrchRefresh;
                case "ENTER":
                case "Confirm": return radioButtonConfirm;
                default: return null;
            }
        }

        /// <summary>
        /// When shortcuts are on, 26 letter tooltips and one per mlist entry are attached. When
        /// they are off, every tracked tooltip is closed and collapsed, and a fresh dictionary
        /// replaces the old one.
        /// </summary>
        private void UpdateShortCutTooltips()
        {
            if (_ShowShortCuts)
            {
                //----- Letter buttons -----
                for (char letter = 'A'; letter <= 'Z'; letter++)
                    AttachShortCutTooltip(letter.ToString());

                //----- Function buttons -----
                foreach (string shortCut in mlist)
                    AttachShortCutTooltip(shortCut);
            }
            else
            {
                foreach (KeyValuePair<RadioButton, ToolTip> pair in DisposeTooltip)
                {
                    pair.Value.IsOpen = false;
                    pair.Value.Visibility = Visibility.Collapsed;
                }
                DisposeTooltip = new Dictionary<RadioButton, ToolTip>();
            }
        }

        /// <summary>
        /// Opens a tooltip below the button showing the label. An earlier tooltip on the same
        /// button is closed and removed first, so the Add below never meets a duplicate key and
        /// each button tracks at most one tooltip.
        /// </summary>
        private void AttachShortCutTooltip(string shortCut)
        {
            RadioButton shortCutButton = (RadioButton)GetShortCutButton(shortCut);

            ButtonActionTooltip = new ToolTip();
            ButtonActionTooltip.IsOpen = _ShowShortCuts;
            ButtonActionTooltip.Visibility = Visibility.Visible;
            ButtonActionTooltip.Content = shortCut;
            ButtonActionTooltip.PlacementTarget = shortCutButton;
            ButtonActionTooltip.Placement = PlacementMode.Bottom;

            //----- Close the tooltip shown before on the same button -----
            ToolTip oldTooltip;
            if (DisposeTooltip.TryGetValue(shortCutButton, out oldTooltip))
            {
                oldTooltip.IsOpen = false;
                oldTooltip.Visibility = Visibility.Collapsed;
                DisposeTooltip.Remove(shortCutButton);
            }
            DisposeTooltip.Add(shortCutButton, ButtonActionTooltip);
        }

        /// <summary>
        /// Has three modes. Shift toggles the tooltips; while tooltips are showing, the next key
        /// selects a button and hides them; otherwise Enter with a focused row confirms the search.
        /// </summary>
        private void HandleShortCutKey(KeyEventArgs e)
        {
            if ((Keyboard.Modifiers & ModifierKeys.Shift) != 0)
            {
                ButtonActionTooltip = new ToolTip();
                ShowShortCuts = !ShowShortCuts;
            }
            else if (ShowShortCuts)
            {
                // A temporary RadioButton carries only the action label as Content, which is all
                // RadioButton_Checked and the click handlers read from their sender.
                RadioButton shortCutButton = new RadioButton();
                // Tooltips are hidden before dispatching, so a second key press without Shift
                // falls through to the plain Enter branch.
                ShowShortCuts = false;
                try
                {
                    switch (e.Key)
                    {
                        case Key.F2:
                            shortCutButton.Content = "ALL";
                            RadioButton_Checked(shortCutButton, new RoutedEventArgs());
                            break;
                        case Key.D9:
                        case Key.NumPad9:
                            shortCutButton.Content = "OTHER";
                            RadioButton_Checked(shortCutButton, new RoutedEventArgs());
                            break;
                        case Key.F9:
                            shortCutButton.Content = "Refresh";
                            if (btnSrchRefresh.IsEnabled)
                                btnSrchRefresh_Click(shortCutButton, new RoutedEventArgs());
                            break;
                        case Key.Escape:
                            shortCutButton.Content = "Cancel";
                            btnSrchCncl_Click(shortCutButton, new RoutedEventArgs());
                            break;
                        case Key.Return:
                            shortCutButton.Content = "Confirm";
                            btnSrchCnfm_Click(shortCutButton, new RoutedEventArgs());
                            break;
                    }

                    //----- Letter keys A to Z -----
                    int virtualKey = KeyInterop.VirtualKeyFromKey(e.Key);
                    // Virtual-key codes 65 to 90 are the letters A to Z, so none of the function
                    // keys above fall in this range. For example, pressing B gives Key.B, code 66
                    // and content "B". The real radioButtonB is then checked so the visible
                    // selection follows the keyboard.
                    if (virtualKey >= 65 && virtualKey <= 90)
                    {
                        shortCutButton.Content = Convert.ToString(e.Key);
                        RadioButton_Checked(shortCutButton, new RoutedEventArgs());
                        ShowShortCuts = false;
                        ((RadioButton)GetShortCutButton(shortCutButton.Content.ToString())).IsChecked = true;
                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message);
                }
            }
            else if (e.Key == Key.Return && grVwSearchView.FocusedRowHandle >= 0)
            {
                // Enter only confirms when the grid has a focused data row (handle 0 or greater).
                SearchDone.Invoke(true);
            }
        }

        #endregion Helper Funtions
        #region private void grVwSearchView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        /// <summary>
        /// Ignores double clicks that do not land on a focused data row, such as clicks on headers.
        /// </summary>
        private void grVwSearchView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (grVwSearchView.FocusedRowHandle < 0)
                return;
            SearchDone.Invoke(true);
        }
        #endregion private void grVwSearchView_RowDoubleClick
        #region RadioButton Click
        /// <summary>
        /// Open shortcut tooltips keyed by the button they sit under; UpdateShortCutTooltips and
        /// AttachShortCutTooltip keep it in step with what is on screen.
        /// </summary>
        public Dictionary<RadioButton, ToolTip> DisposeTooltip = new Dictionary<RadioButton, ToolTip>();
        /// <summary>
        /// Central handler for letter, ALL/OTHER, Refresh and Confirm, whether clicked or triggered
        /// from the keyboard. It saves the current ticks under ssButton, then tells the host what
        /// to load. The sender must be a RadioButton whose Content names the action.
        /// </summary>
        private void RadioButton_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                System.Windows.Controls.RadioButton LDButton = sender as RadioButton;
                IList<object> FilteredDataForGrid = new List<object>();
                string empty = "";
                string messageStr = "";
                string buttonName = LDButton.Content.ToString();

                if (buttonName == "Refresh")
                {
                    IsRefreshClick = true;
                }
                else
                {
                    IsRefreshClick = false;
                }

                // Refresh does not replace the remembered button, so a reload targets the last
                // chosen letter.
                if (buttonName != "Refresh")
                {
                    ssDefaultClick = LDButton;
                    ssDefaultClick.IsChecked = true;
                }

                // The tick column is optional; without it no selections are saved.
                DevExpress.Xpf.Grid.GridColumn colGridColumn = grdSearchResult.Columns.GetColumnByFieldName("chkSelectAll");

                if (colGridColumn != null)
                {
                    colGridColumn.HeaderTemplate = Resources["headerTemplate"] as DataTemplate;

                    if (buttonName != "Refresh")
                    {
                        if (grdSearchResult.ItemsSource != null)
                        {

                            //------- BIND SELECTED ITEM WITH DICTIONARY ------
                            if (grdSearchResult.ItemsSource != null)
                            {
                                var list = grdSearchResult.ItemsSource as IEnumerable<object>;
                                // Rows are read through dynamic, so each row object must expose a
                                // chkSelectAll property at run time.
                                var result = (from element in list where ((dynamic)element).chkSelectAll.Equals(true) select element).ToList();
                                // When no row is ticked, the dictionary is left as it was, so a
                                // list saved earlier under ssButton stays.
                                if (result.Count > 0)
                                {
                                    FilteredDataForGrid = result;

                                    if (molSelectedItems.ContainsKey(ssButton))
                                    {
                                        if (FilteredDataForGrid.Count > 0)
                                            molSelectedItems[ssButton] = FilteredDataForGrid;
                                        else
                                            molSelectedItems.Remove(ssButton);
                                    }
                                    else
                                    {
                                        if (FilteredDataForGrid.Count > 0)
                                            molSelectedItems.Add(ssButton, FilteredDataForGrid);
                                    }
                                }
                            }
                        }
                    }
                }

                // Builds the label for the message. For example, "B" gives "Showing results
                // starting with the letter B", ALL gives an empty message, and OTHER gives the
                // letter "Others".
                if (buttonName.Length == 1)
                {
                    empty = buttonName;
                }
                else if (buttonName == "ALL" && buttonName.Length > 1)
                {
                    buttonName = "ALL";
                    empty = buttonName;
                }
                else if (buttonName == "Refresh")
                {
                    if (grdSearchResult.ItemsSource != null)
                    {
                        messageStr = ssButton;
                    }
                }
                else
                {
                    empty = "Others";
                }

                //--- NOTIFICATION MESSAGE ---
                if (empty != "ALL")
                {
                    messageStr = "Showing results starting with the letter " + empty;
                }
                else
                {
                    messageStr = "";
                }

                //--- INDICATES THE BUTTON CLICK HAVE COMPLETED THE WORK ---
                if (buttonName == "Confirm")
                    LDButton.IsChecked = false;
                // Confirm raises no RadioButtonChecked, because it only needed the save step
                // above. Refresh reports ssDefaultClick, so the host reloads the last letter, and
                // any other button reports itself.
                if (LDButton.Content.ToString() != "Confirm")
                {
                    if (buttonName == "Refresh")
                        RadioButtonChecked.Invoke(ssDefaultClick, new EventArgs());
                    else
                        RadioButtonChecked.Invoke(LDButton, new EventArgs());
                }
            }
            catch (Exception exError)
            {
                MessageBox.Show(exError.Message);
            }
        }

        /// <summary>
        /// From the keyboard, the sender is a temporary RadioButton with Content "Refresh", which
        /// RadioButton_Checked needs to recognize the reload.
        /// </summary>
        private void btnSrchRefresh_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                RadioButton_Checked(sender, e);
            }
            catch (Exception excep)
            {
                MessageBox.Show(excep.Message);
            }
        }

        /// <summary>
        /// Without a focused row the confirm is undone and Refresh is disabled. An empty or
        /// unloaded grid shows a message instead. Otherwise the ticks are saved into
        /// molSelectedItems before SearchDone fires, so the host reads the final selection.
        /// </summary>
        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            if (grdSearchResult.GetFocusedRow() == null)
            {
                btnSrchRefresh.IsEnabled = false;
                radioButtonConfirm.IsChecked = false;
            }
            else if (grdSearchResult.ItemsSource == null | grdSearchResult.VisibleRowCount == 0)
            {
                MessageBox.Show("No Search Result Found.");
                radioButtonConfirm.IsChecked = false;
            }
            else
            {
                RadioButton_Checked(sender, e);
                SearchDone.Invoke(true);
            }
        }

        /// <summary>
        /// Clears the grid and hides the window without closing it, so molSelectedItems and the
        /// window survive for the next Show.
        /// </summary>
        private void btnSrchCncl_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                grdSearchResult.ItemsSource = null;
                radioButtonESCAPE.IsChecked = false;
                this.Hide();
            }
            catch(Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        #endregion
        #region Key Event
        /// <summary>
        /// Handler for the tick column's header checkbox; each visible row object needs a writable
        /// chkSelectAll property, because it is set through dynamic.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            var visibleItems = ((IEnumerable<object>)grdSearchResult.VisibleItems).ToList();
            // Header ticking affects only the visible (filtered) items. The hidden rows stay in
            // the grid's data.
            visibleItems.ForEach(x => ((dynamic)x).chkSelectAll = Convert.ToBoolean((sender as CheckBox).IsChecked));
            // Refreshing the data makes the grid show the changed values.
            grdSearchResult.RefreshData();
        }

        /// <summary>
        /// Every key that reaches the control, including keys bubbling up from the grid, goes
        /// through the shortcut logic.
        /// </summary>
        void LDSearchWindow_KeyDown(object sender, KeyEventArgs e)
        {
            HandleShortCutKey(e);
        }
        /// <summary>
        /// Handles Enter in the preview phase, before the grid's own key handling, and turns it
        /// into a Confirm. Marking the event handled stops it bubbling to LDSearchWindow_KeyDown,
        /// so SearchDone is not raised twice.
        /// </summary>
        void grVwSearchView_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                if (grVwSearchView.FocusedRowHandle < 0)
                    return;
                RadioButton LDButton = new RadioButton();
                LDButton.Content = "Confirm";
                radioButtonConfirm.Focus();
                btnSrchCnfm_Click(LDButton, new RoutedEventArgs());
                e.Handled = true;
            }            
        }
        #endregion Key Event
        #region Escape Key

        /// <summary>
        /// Only reset by Dispose in this control.
        /// </summary>
        public string EscapeKey = string.Empty;

        #endregion Escape Key
        /// <summary>
        /// Detaches handlers and drops references to data and controls. After it runs, almost every
        /// member is null, so no other method on the instance may be called.
        /// </summary>
        public void Dispose()
        {
            // Must run first, because the tooltip cleanup it triggers reads DisposeTooltip, which
            // is set to null further down.
            ShowShortCuts = false;

            //----- Key Event -----
            this.KeyDown -= new System.Windows.Input.KeyEventHandler(LDSearchWindow_KeyDown);
            this.Unloaded -= new RoutedEventHandler(LDSearchWindow_Unloaded);
            grVwSearchView.PreviewKeyDown -= new KeyEventHandler(grVwSearchView_PreviewKeyDown);

            //----- Event -----
            this.grVwSearchView.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwSearchView_RowDoubleClick);
            btnSrchRefresh.Click -= new RoutedEventHandler(btnSrchRefresh_Click);
            radioButtonConfirm.Click -= new RoutedEventHandler(btnSrchCnfm_Click);
            radioButtonESCAPE.Click -= new RoutedEventHandler(btnSrchCncl_Click);
            radioButtonA.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonB.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonC.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonD.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonE.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonF.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonG.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonH.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonI.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonJ.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonK.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonL.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonM.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonN.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonO.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonP.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonQ.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonR.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonS.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonT.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonU.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonV.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonW.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonX.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonY.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonZ.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButtonOTHER.Checked -= new RoutedEventHandler(RadioButton_Checked);
            radioButton0To9AZ.Checked -= new RoutedEventHandler(RadioButton_Checked);

            //--- Set Members to Default ---
            EscapeKey = this.Title =  this._Title = this.ssButton = this.msUniqueColumn = null;
            ssDefaultClick = null;

            //--- Release subscribers ---
            SearchDone = null;
            Closed = null;

            // Subscribers are not removed; they receive one final call with a null sender and null
            // args and must accept that.
            if (RadioButtonChecked != null) RadioButtonChecked.Invoke(null, null);

            if (DisposeTooltip != null) DisposeTooltip.Clear();
            DisposeTooltip = null;

            if (molSelectedItems != null) molSelectedItems.Clear();
            molSelectedItems = null;

            if (mlist != null) mlist.Clear();
            mlist = null;

            //--- Clear & Dispose DevExpress Window control.---        
            if (dxSearchWindow != null)
            {
                // Detaching Content releases this control from the host window; the window itself
                // is not closed here.
                dxSearchWindow.Title = null;
                dxSearchWindow.Content = null;
                dxSearchWindow = null;
            }

            //--- Dispose List Box UserControl ---
            if (lstBox != null)
            {
                lstBox.DataContext = null;
                lstBox.ItemsPanel = null;
                lstBox.ItemContainerStyle = null;
                lstBox.ItemsSource = null;
                lstBox.Style = null;
                lstBox = null;
            }

            //--- Dispose GridControl usercontrol ---
            if (grdSearchResult != null)
            {
                // Summaries, data and columns are cleared before the reference is dropped, so the
                // grid lets go of the row objects.
                grdSearchResult.DataContext = null;
                grdSearchResult.TotalSummary.Clear();
                grdSearchResult.GroupSummary.Clear();
                grdSearchResult.ItemsSource = null;
                grdSearchResult.Columns.Clear();
            }

            //----- Clears remaining data member ------
            grVwSearchView = null;

            //----- Clears remaining data member ------
            grdSearchResult = null;

            //--- Dispose StackPanel usercontrol ---
            //----- Clears remaining data member ------
            if (pnlSearchCriteria != null)
            {
                pnlSearchCriteria.Children.Clear();
                pnlSearchCriteria = null;
            }

            //----- Clears remaining data member ------
            if (pnlChkbox != null)
            {
                pnlChkbox.Children.Clear();
                pnlChkbox = null;
            }

            //--- Dispose RadioButton usercontrol ---
            radioButtonConfirm.Content = radioButtonESCAPE.Content = btnSrchRefresh.Content = null;
            radioButtonESCAPE = btnSrchRefresh = radioButtonConfirm = null;                       

            //--- Clears remaining data member ------
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            // Resource entries used by the tick column header (headerTemplate is read in
            // RadioButton_Checked) are replaced with null values.
            this.Resources["headerTemplate"] = null;
            this.Resources[@"checkBoxTemplate"] = null;
            this.Resources[@"checkBoxColumnStyle"] = null;
            this.Resources[@"checkBoxTextStyle"] = null;
            this.Resources[@"checkBoxLayoutStyle"] = null;
            this.Resources[@"headerTemplate"] = null;
            this.Resources[@"headerTemplateStyle"] = null;
            this.Resources[@"headerContentStyle"] = null;
            //--- Clears UserControl ---
            this.Content = null;
        }
    }
}
