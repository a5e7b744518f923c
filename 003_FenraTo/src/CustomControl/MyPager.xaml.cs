/*
 * Builds a navigation bar around a DevExpress DataPager and reports moves through the
 * PagerIndexChanged event. A list given to ListSource is wrapped in a PagedCollectionView, which
 * becomes the DataPager's Source; Add and Delete rebuild that list and move to the affected item.
 * Separately, _CurrRec and _TotalRec hold the position shown in TxtTop and TxtBottom. Buttons,
 * arrow keys, the mouse wheel and the go-to popup change _CurrRec and raise the event at once.
 * Changes forwarded from the DataPager through Navigate_PageIndexChanged are held back by a
 * DispatcherTimer unless a MoveTo method is running. InitializePager sets the total, and Dispose
 * detaches handlers and releases the elements.
 */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.DataPager;
using System;
using System.Collections;
using System.Linq;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;
using TalteTra;
namespace FenraTo.CustomControl
{
    public partial class MyPager : IDisposable
    {
        public const string SearchPanel = "MyPager";        
        /// <summary>
        /// Ticks counted since the timer last restarted; PagerIndexChangeTimerTick delivers the
        /// held change only once this passes 50.
        /// </summary>
        private int Counter = 0;
        /// <summary>
        /// Holds back page changes that arrive while ImmediateIndexChange is false; it is null
        /// after Dispose.
        /// </summary>
        private DispatcherTimer PageIndexChangeTimer = null;
        /// <summary>
        /// Sender and arguments of the latest held change. A newer change overwrites both, so a
        /// burst of changes delivers only the last one.
        /// </summary>
        object Sender;
        DataPagerPageIndexChangedEventArgs CurrPageIndexChangedEventArgs;
        /// <summary>
        /// Last list given to ListSource. Add and Delete copy from it, and fall back to the view's
        /// items only when it is null.
        /// </summary>
        private IList _ListSource;
        /// <summary>
        /// True only while a MoveTo method or RaisePageIndexChanged() runs. It makes
        /// RaisePageIndexChanged(e) call subscribers directly instead of going through the timer.
        /// </summary>
        private bool ImmediateIndexChange;
        public event PageIndexhandler PagerIndexChanged;
        /// <summary>
        /// Invoked by the refresh button, which ignores the bool it returns.
        /// </summary>
        public System.Func<bool> RefreshFunc = null;
        /// <summary>
        /// Total set by InitializePager. It is the upper bound for _CurrRec in the Right and Down
        /// keys, the wheel and BtnLast.
        /// </summary>
        public int _TotalRec = 0;
        /// <summary>
        /// Current position moved by keys, wheel, buttons and the go-to box, with 1 as the first
        /// record. RaisePageIndexChanged() reports it as the new index.
        /// </summary>
        public int _CurrRec= 0;

        /// <summary>Enables the previous-page button (BtnFirst); callers set it from the record position.</summary>
        public bool IsPreviousEnabled
        {
            get { return BtnFirst.IsEnabled; }
            set { BtnFirst.IsEnabled = value; }
        }

        /// <summary>Enables the next-page button (BtnLast); callers set it from the record position.</summary>
        public bool IsNextEnabled
        {
            get { return BtnLast.IsEnabled; }
            set { BtnLast.IsEnabled = value; }
        }

        /// <summary>
        /// The change callback reapplies size settings and label visibility. WPF does not run it
        /// for the default Large, so the constructor applies Large itself.
        /// </summary>
        public static readonly System.Windows.DependencyProperty PagerSizeProperty = System.Windows.DependencyProperty.Register("PagerSize", typeof(PagerSize), typeof(MyPager),
            new System.Windows.PropertyMetadata(PagerSize.Large, (src, args) =>
            {
                MyPager pager = src as MyPager;
                if (pager == null) return;
                pager.ConfigurePagerSize((PagerSize)args.NewValue);
            }));

        /// <summary>
        /// Shows or collapses RefreshBorder. The callback runs only when the value changes, so the
        /// default false never invokes it.
        /// </summary>
        public static readonly System.Windows.DependencyProperty ShowRefreshProperty = System.Windows.DependencyProperty.Register("ShowRefresh", typeof(bool), typeof(MyPager),
            new System.Windows.PropertyMetadata(false, (src, args) =>
            {
                MyPager pager = (MyPager)src;
                if ((bool)args.NewValue) pager.RefreshBorder.Visibility = System.Windows.Visibility.Visible; else pager.RefreshBorder.Visibility = System.Windows.Visibility.Collapsed;
            }));

        public MyPager()
        {
            try
            {
                InitializeComponent();
                // The wheel handler is attached in code, and Dispose detaches it again.
                LayoutRoot.MouseWheel += this.LayoutRoot_MouseWheel;
                ConfigurePagerSize(PagerSize.Large);
                // TxtGoto validates only when Enter is pressed, not on each keystroke;
                // TxtGoto_Validate then checks the number.
                TxtGoto.CausesValidation = true;
                TxtGoto.ValidateOnEnterKeyPressed = true;
                TxtGoto.ValidateOnTextInput = false;
                ImgNext.Source = MySettings.GetImageSource("next");
                ImgPrevious.Source = MySettings.GetImageSource("previous");
                ImgRefresh.Source = MySettings.GetImageSource("PagerRefresh");
                // Created but not started; RestartTimer starts it for each held change. No
                // Interval is set here.
                PageIndexChangeTimer = new DispatcherTimer();
                PageIndexChangeTimer.Tick += new EventHandler(PagerIndexChangeTimerTick);
                this.IsEnabledChanged+=new System.Windows.DependencyPropertyChangedEventHandler(MyPager_IsEnabledChanged);
            }
            catch (Exception ex)
            {
                // A setup failure is shown to the user and swallowed, so construction still
                // completes.
                System.Windows.MessageBox.Show("Pager Error :" + ex.Message);
            }
        }
        public PagedCollectionView PagedCollectionView
        {
            get
            {
                // Returns null when the DataPager's Source is empty or is not a
                // PagedCollectionView.
                return Navigator.Source as PagedCollectionView;
            }
            set
            {
                if (Navigator != null && value != null)
                    Navigator.Source = value;
                else
                    Navigator.Source = null;
            }
        }
        public IList ListSource
        {
            get
            {
                // Returns a new list of the view's items, so changing the returned list does not
                // change what the pager shows.
                var PGV = PagedCollectionView;
                if (PGV == null) return null;
                return PGV.ToList<object>();
            }
            set
            {
                _ListSource = value;
                if (_ListSource != null)
                {
                    // Each assignment builds a fresh view and replaces the DataPager's source;
                    // null clears the source instead.
                    PagedCollectionView pgcView = new PagedCollectionView(_ListSource);
                    PagedCollectionView = pgcView;
                }
                else
                {
                    PagedCollectionView = null;
                }
                SetText();
            }
        }
        public PagerSize PagerSize
        {
            get { return (PagerSize)GetValue(PagerSizeProperty); }
            set { SetValue(PagerSizeProperty, value); }
        }
        public bool ShowRefresh
        {
            get { return (bool)GetValue(ShowRefreshProperty); }
            set { SetValue(ShowRefreshProperty, value); }
        }
        public bool IsEditingItem
        {
            get
            {
                return false;
            }
        }
        public void Add(object vNewItem)
        {
            // Copies into a new ArrayList and reassigns ListSource, so the DataPager gets a new
            // view rather than a mutated list. For example, with three items the new item lands at
            // index 3, and MoveToPage moves there.
            IList list = new ArrayList(_ListSource ?? ListSource);
            list.Add(vNewItem);
            ListSource = list;
            MoveToPage(vNewItem);
            SetText();
        }
        public void Delete(object vOldItem)
        {
            IList list = new ArrayList(_ListSource ?? ListSource);
            // The index is taken before removal so the pager lands on the item that moved into
            // that slot. For example, deleting B from [A, B, C] gives i = 1, and page 1 is now C.
            // If the item is absent, i is -1 and the list is unchanged.
            int i = list.IndexOf(vOldItem);
            list.Remove(vOldItem);
            ListSource = list;
            MoveToPage(i);
            SetText();
        }
        public T GetCurrentItem<T>() where T : class
        {
            // Returns the view's first enumerated item cast with as. It is null when there is no
            // view, the view is empty, or the item is not a T.
            var PGV = PagedCollectionView;
            if (PGV == null) return null;
            return PGV.FirstOrDefault() as T;
        }
        public void CommitEdit()
        {
        }
        public void EditItem(object vUpdateItem)
        {
        }
        public void EditItem()
        {
        }
        public void CancelEdit()
        {
        }
        public void InitializePager(int Totalrecs)
        {
            // Sets only the total and the labels; _CurrRec is left as it was. For example, 25
            // shows 1 and 25, and 0 shows 0 and 0.
            _TotalRec = Totalrecs;
            TxtBottom.Text = Totalrecs.ToString();
            if (Totalrecs > 0) TxtTop.Text = "1"; else TxtTop.Text = "0";
        }
        private void RestartTimer()
        {
            // Resetting Counter and restarting the timer starts the 50-tick wait again from this
            // change, so only a quiet period lets the event through.
            Counter = 0;
            PageIndexChangeTimer.Stop();
            PageIndexChangeTimer.Start();
        }
        public void ShowSearchPanel()
        {}
        /// <summary>
        /// Picks layout numbers for the size and makes them the DataContext, so anything bound
        /// through the DataContext follows the size. Normal and Large differ only in label font
        /// size (13 vs 14). Small swaps to the small label stack. Any other value leaves Settings
        /// null and clears the DataContext.
        /// </summary>
        private void ConfigurePagerSize(PagerSize vPagerSize)
        {            
            PagerSizeSettings Settings = null;
            switch (vPagerSize)
            {
                case PagerSize.Small:
                    Settings = new PagerSizeSettings
                    {
                        MiddleRound = 50,
                        Next = 30,
                        Previous = 30,
                        NextSpace = 10,
                        PreviousSpace = 10,
                        WholeRoundBack = new System.Windows.Thickness(0, 9, 0, 9),
                        LeftRound = new System.Windows.Thickness(0, 12, 0, 12),
                        WholeRound = new System.Windows.Thickness(0, 9, 0, 9),
                        RightRound = new System.Windows.Thickness(0, 12, 0, 12),
                        MiddleBtnBorder = new System.Windows.Thickness(2),
                        LabelFontSize = 11
                    };
                    StkLargeLabel.Visibility = System.Windows.Visibility.Collapsed;
                    StkSmallLabel.Visibility = System.Windows.Visibility.Visible;
                    break;
                case PagerSize.Normal:

                    Settings = new PagerSizeSettings
                    {
                        MiddleRound = 65,
                        Next = 40,
                        Previous = 40,
                        NextSpace = 15,
                        PreviousSpace = 15,
                        WholeRoundBack = new System.Windows.Thickness(0, 10, 0, 10),
                        LeftRound = new System.Windows.Thickness(0, 15, 0, 15),
                        WholeRound = new System.Windows.Thickness(0, 11, 0, 11),
                        RightRound = new System.Windows.Thickness(0, 15, 0, 15),
                        LabelFontSize = 13,
                        MiddleBtnBorder = new System.Windows.Thickness(5)
                    };
                    StkLargeLabel.Visibility = System.Windows.Visibility.Visible;
                    StkSmallLabel.Visibility = System.Windows.Visibility.Collapsed;
                    break;
                case PagerSize.Large:
                    Settings = new PagerSizeSettings
                    {
                        MiddleRound = 65,
                        Next = 40,
                        Previous = 40,
                        NextSpace = 15,
                        PreviousSpace = 15,
                        WholeRoundBack = new System.Windows.Thickness(0, 10, 0, 10),
                        LeftRound = new System.Windows.Thickness(0, 15, 0, 15),
                        WholeRound = new System.Windows.Thickness(0, 11, 0, 11),
                        RightRound = new System.Windows.Thickness(0, 15, 0, 15),
                        LabelFontSize = 14,
                        MiddleBtnBorder = new System.Windows.Thickness(5)
                    };
                    StkLargeLabel.Visibility = System.Windows.Visibility.Visible;
                    StkSmallLabel.Visibility = System.Windows.Visibility.Collapsed;
                    break;
            }
            this.DataContext = Settings;
        }
        
        public DataPager Navigator
        {
            get
            {
                return DataPagerNavigator;
            }
        }      
        /// <summary>
        /// Does nothing while the DataPager has no items. Small shows _CurrRec + 1 over the page
        /// count, so _CurrRec 4 with 10 pages gives "5 / 10". Normal and Large show _CurrRec and
        /// _TotalRec in the top and bottom labels.
        /// </summary>
        private void SetText()
        {
            if (Navigator.ItemCount > 0)
            {
                string _Middle = (this._CurrRec + 1).ToString();
                string _TotalPage = Navigator.PageCount.ToString();
                switch (this.PagerSize)
                {
                    case PagerSize.Normal:
                        TxtTop.Text = _CurrRec.ToString();
                        TxtBottom.Text = _TotalRec.ToString();
                        break;
                    case PagerSize.Small:
                        TxtMiddle.Text = String.Format("{0} / {1}", _Middle, _TotalPage);
                        break;
                    case PagerSize.Large:  
                        TxtTop.Text = _CurrRec.ToString();
                        TxtBottom.Text = _TotalRec.ToString();
                        break;
                }
            }
            else
            {
            }
        }
        /// <summary>
        /// The pager holds one item per page (PageSize="1"), so the zero-based page index is the
        /// item's list position. For example, an item at index 0 moves to page 0. If the item is not
        /// in the list, IndexOf gives -1 and the call is for page -1.
        /// </summary>
        public void MoveToPage(object vItem)
        {
            if (vItem == null) return;
            int _index = (_ListSource ?? ListSource).IndexOf(vItem);
            // The flag is set around the move so a PageIndexChanged raised during it reaches
            // subscribers at once, not through the timer.
            ImmediateIndexChange = true;
            Navigator.MoveToPage(_index); // page indexes start at zero
            ImmediateIndexChange = false; 
        }
        public void MoveToPage(int vPageNo)
        {
            // Same flag handling as the object overload; vPageNo is the DataPager's zero-based
            // page index.
            ImmediateIndexChange = true;
            Navigator.MoveToPage(vPageNo);
            ImmediateIndexChange = false; 
        }
        public void MoveToLastPage()
        {
            // Same flag handling as MoveToPage.
            ImmediateIndexChange = true;
            Navigator.MoveToLastPage();
            ImmediateIndexChange = false; 
        }
        public void MoveToFirstPage()
        {
            ImmediateIndexChange = true;
            Navigator.MoveToFirstPage();
            ImmediateIndexChange = false; 
        }
        /// <summary>
        /// Keys are ignored while Control is held. Handled keys set e.Handled so they stop routing,
        /// and unlisted keys are left unhandled.
        /// </summary>
        private void UserControl_KeyDown(object sender, KeyEventArgs e)
        {
            bool Handled = false;
            if (DevExpress.Xpf.Core.Keyboard2.IsControlPressed) return;
            switch (e.Key)
            {
                case Key.Up: //Up-Arrow
                    // At 1, or at 0, _CurrRec stays where it is, but the event is still raised
                    // with the unchanged position.
                    if (_CurrRec == 1)
                        _CurrRec = 1;
                    else if (_CurrRec > 1)
                    {
                        TxtTop.Text = Convert.ToString(_CurrRec - 1);
                        _CurrRec--;
                    }
                    RaisePageIndexChanged();
                    Handled = true;
                    break;
                case Key.Down: //Down-Arrow                       
                    // At the last record this wraps to the DataPager's first page without changing
                    // _CurrRec or the top label.
                    if (_CurrRec == _TotalRec)
                    {
                        MoveToFirstPage();
                    }
                    else
                    {
                        TxtTop.Text = Convert.ToString(_CurrRec + 1);
                        _CurrRec++;
                        RaisePageIndexChanged();
                    }
                    Handled = true;
                    break;
                case Key.Left: //Left-Arrow
                    // Left and Right jump to the first and last record positions and report them
                    // at once.
                    _CurrRec = 1;
                    TxtTop.Text =  Convert.ToString(_CurrRec);
                    RaisePageIndexChanged();
                    Handled = true;
                    break;
                case Key.Right: //Right-Arrow
                    _CurrRec = _TotalRec;
                    TxtTop.Text = Convert.ToString(_CurrRec); 
                    RaisePageIndexChanged();
                    Handled = true;
                    break;
                case Key.Prior: //Page Up                   
                    // Moves the DataPager by ten pages and leaves _CurrRec unchanged. For example,
                    // _CurrRec 15 moves to page 5, while _CurrRec 7 wraps to the last page.
                    if (_CurrRec - 10 < 0)
                    {
                        MoveToLastPage();
                    }
                    else
                    {
                        MoveToPage(_CurrRec - 10);
                    }
                    Handled = true; 
                    break;
                case Key.Next: //Page Down
                    // With _TotalRec 30, _CurrRec 20 gives 30 > 29 and wraps to the first page,
                    // while _CurrRec 5 moves to page 15. _CurrRec itself is unchanged.
                    if (_CurrRec + 10 > _TotalRec - 1)
                    {
                        MoveToFirstPage();

                    }
                    else
                    {
                        MoveToPage(_CurrRec + 10);
                    }
                    Handled = true;
                    break;
                case System.Windows.Input.Key.F2:
                    ShowSearchPanel();
                    Handled = true;
                    break;
                default:
                    Handled = false;
                    break;
            }
            e.Handled = Handled;
        }
        /// <summary>
        /// Disabling dims the control to half opacity and resets the small label to 1; enabling
        /// restores full opacity and rewrites the labels from the current values.
        /// </summary>
        private void MyPager_IsEnabledChanged(object sender, System.Windows.DependencyPropertyChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                Opacity = 1.0;
                SetText();
            }
            else
            {
                Opacity = 0.5;
                TxtMiddle.Text = "1";
            }
        }
        #region EventHandlers
        public void RaisePageIndexChanged()
        {
            // Builds the arguments from _CurrRec - 1 (0 when _CurrRec is 0) and _CurrRec, so
            // position 5 gives 4 and 5. The flag makes delivery immediate.
            DataPagerPageIndexChangedEventArgs e = new DataPagerPageIndexChangedEventArgs((_CurrRec == 0 ? 0 : _CurrRec - 1), _CurrRec);
            ImmediateIndexChange = true;
            RaisePageIndexChanged(e);
            ImmediateIndexChange = false;
        }
        public void RaisePageIndexChanged(DataPagerPageIndexChangedEventArgs e)
        {
            // With no subscribers nothing happens, not even the label refresh.
            if (PagerIndexChanged == null)
            {
            }
            else
            {
                SetText();                
                // A change that is not immediate is held and the timer restarted, so
                // PagerIndexChangeTimerTick sends it later with the sender and arguments stored
                // here.
                if (!ImmediateIndexChange)
                {
                    Sender = this;
                    CurrPageIndexChangedEventArgs = e;
                    RestartTimer();
                }
                else
                {
                    if (PagerIndexChanged != null)
                    {
                        PagerIndexChanged(this, e);
                    }
                }
            }
        }
        void Navigate_PageIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            // Forwards the DataPager's own page change into the same immediate-or-held path.
            RaisePageIndexChanged(e);
        }
        void Navigator_PageIndexChanging(object sender, DataPagerPageIndexChangingEventArgs e)
        {
            var PGV=  PagedCollectionView;            
        }
        private void BtnMiddle_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            ShowSearchPanel();
        }    
        private void UserControl_GotFocus(object sender, System.Windows.RoutedEventArgs e)
        {
        }
        private void UserControl_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            // Clears the focus frame's border when the control loses focus.
            FocusFrame.BorderBrush = new SolidColorBrush(Colors.Transparent);
        }
        #endregion
        private void BtnMiddle_MouseRightButtonDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            // A right-click on the middle button toggles the go-to popup.
            ShowPopUp();
        }
        private void BtnRefresh_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Calls RefreshFunc when one is set; otherwise it only shows a message.
            if (RefreshFunc != null) RefreshFunc(); else System.Windows.MessageBox.Show("Refresh is under construction.Plz Do not Test");
        }
        #region GoTo
        private void PopUp()
        {
            GoToPopup.IsOpen = true;
            // TxtGoto gets focus only when the GoToAnimation storyboard resource is found;
            // otherwise the popup opens without moving focus.
            if (this.TryFindResource("GoToAnimation") as System.Windows.Media.Animation.Storyboard != null)
            {
                (this.TryFindResource("GoToAnimation") as System.Windows.Media.Animation.Storyboard).Begin();
                TxtGoto.Focus();
            }
        }
        private void ShowPopUp()
        {
            // Toggles the popup, so the Escape key and the close button both close it while it is
            // open.
            if (GoToPopup.IsOpen)
            {
                GoToPopup.IsOpen = false;
            }
            else
            {                
                PopUp();
            }
        }
        #region GoToEvents
        private void TxtGoto_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Blank input returns without setting the result. Input longer than the bottom label
            // is rejected before it is converted. With bottom "250", "1000" fails on length, "251"
            // and "0" fail on range, and "37" passes.
            if (string.IsNullOrWhiteSpace(Convert.ToString(e.Value))) return;
            string _BottomValue = TxtBottom.Text;
            if (Convert.ToString(e.Value).Length > _BottomValue.Length)
            {
                e.SetError("No Such Page No found");
                e.IsValid = false;
                return;
            }
            int _NumberEntered = Convert.ToInt32(e.Value);
            if ((_NumberEntered > Convert.ToInt32(_BottomValue)) | (_NumberEntered <= 0))
            {

                e.SetError("No Such Page No found");
                e.IsValid = false;
            }
            else
            {
                e.SetError(null);
                e.IsValid = true;
            }
        }
        private void TxtGoto_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                // Blank text returns without handling Enter. A valid number becomes _CurrRec and
                // the top label, and is reported at once.
                if (string.IsNullOrWhiteSpace(Convert.ToString(TxtGoto.Text))) return;
                TxtGoto.DoValidate();
                if (!TxtGoto.HasValidationError)
                {
                    _CurrRec = Convert.ToInt32(TxtGoto.Text);                    
                    TxtTop.Text = TxtGoto.Text;
                    RaisePageIndexChanged();
                }
                e.Handled = true;
            }
            if (e.Key == Key.Escape)
            {
                ShowPopUp();
            }
        }
        
        private void ButtonClose_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            ShowPopUp();
        }

        /// <summary>
        /// Signature shared by PagerIndexChanged and the stored Sender and arguments.
        /// </summary>
        public delegate void PageIndexhandler(object sender, DataPagerPageIndexChangedEventArgs e);
        #endregion    

        #endregion

        private void LayoutRoot_MouseWheel(object sender, System.Windows.Input.MouseWheelEventArgs e)
        {
            // Wheel up moves back but stops at 1, and does nothing at 0. Wheel down moves forward
            // until _CurrRec reaches _TotalRec. The event is always marked handled so it stops
            // routing.
            if (e.Delta > 0)
            {
                if (_CurrRec > 0)
                {
                    if (_CurrRec == 1) { } else { _CurrRec--; }
                    TxtTop.Text = _CurrRec.ToString();
                    RaisePageIndexChanged();
                }
            }
            else
            {
                if (_TotalRec > _CurrRec)
                {
                    _CurrRec++;
                    TxtTop.Text = _CurrRec.ToString();
                    RaisePageIndexChanged();
                }
            }
            e.Handled = true;
        }

        private void BtnFirst_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Goes to position 1 and reports it at once, even when _TotalRec is 0.
            _CurrRec = 1;
            TxtTop.Text = _CurrRec.ToString();
            RaisePageIndexChanged();
        }

        private void BtnLast_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Goes to _TotalRec and reports it at once.
            _CurrRec = _TotalRec;
            TxtTop.Text = _CurrRec.ToString();
            RaisePageIndexChanged();
        }

        private void PagerIndexChangeTimerTick(object sender, EventArgs e)
        {
            // Counter starts at 0 and must exceed 50, so delivery comes on the 52nd tick after the
            // last restart. The stored values are cleared only when there are subscribers.
            if (Counter > 50)
            {
                PageIndexChangeTimer.Stop();
                this.Counter = 0;
                if (PagerIndexChanged != null)
                {
                    PagerIndexChanged(Sender, CurrPageIndexChangedEventArgs);
                    Sender = null;
                    CurrPageIndexChangedEventArgs = null;
                }
            }
            else this.Counter++;
        }

        public void Dispose()
        {
            // Detaches the handlers, stops the timer before dropping it so no held change fires
            // later, and clears the event, RefreshFunc, images, pager source and element fields.
            // Navigator returns null afterwards, so SetText and the MoveTo methods cannot run
            // after Dispose.
            this.KeyDown -= new System.Windows.Input.KeyEventHandler(UserControl_KeyDown);
            this.IsEnabledChanged -= new System.Windows.DependencyPropertyChangedEventHandler(MyPager_IsEnabledChanged);
            LayoutRoot.MouseWheel -= this.LayoutRoot_MouseWheel;            
                BtnFirst.Click -= new System.Windows.RoutedEventHandler(this.BtnFirst_Click);
                BtnLast.Click -= new System.Windows.RoutedEventHandler(this.BtnLast_Click);
                BtnMiddle.Click -= new System.Windows.RoutedEventHandler(BtnMiddle_Click);            
            this.GotFocus -= new System.Windows.RoutedEventHandler(this.UserControl_GotFocus);
            this.LostFocus -= new System.Windows.RoutedEventHandler(this.UserControl_LostFocus);

            BtnMiddle.MouseRightButtonDown -= new System.Windows.Input.MouseButtonEventHandler(this.BtnMiddle_MouseRightButtonDown);
            BtnRefresh.Click -= new System.Windows.RoutedEventHandler(BtnRefresh_Click);
            DataPagerNavigator.PageIndexChanged -= new EventHandler<DataPagerPageIndexChangedEventArgs>(Navigate_PageIndexChanged);
            DataPagerNavigator.PageIndexChanging -= new EventHandler<DataPagerPageIndexChangingEventArgs>(Navigator_PageIndexChanging);
            if (PageIndexChangeTimer != null)
            {
                PageIndexChangeTimer.Stop();
                PageIndexChangeTimer.Tick -= new EventHandler(PagerIndexChangeTimerTick);
            }
            PageIndexChangeTimer = null;
            TxtGoto.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.TxtGoto_Validate);
            TxtGoto.KeyDown -= new System.Windows.Input.KeyEventHandler(this.TxtGoto_KeyDown);
            Sender = null;
            PagerIndexChanged = null;
            RefreshFunc = null;
            ImgNext.Source = null;
            ImgPrevious.Source = null;
            ImgRefresh.Source = null;
            // The source is cleared while the DataPager is still reachable, then the field is
            // dropped.
            if (DataPagerNavigator != null) DataPagerNavigator.Source = null;
            DataPagerNavigator = null;
            LeftRound = null;
            RightRound = null;
            WholeRound = null;
            MiddleRound = null;
            RefreshBorder = null;
            FocusFrame = null;
            BtnFirst = null;
            BtnLast = null;
            BtnMiddle = null;
            BtnRefresh = null;
            StkMessage = null;
            GoToPopup = null;
            this.DataContext = null;
        }
    }
}
