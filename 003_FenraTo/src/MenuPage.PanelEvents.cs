/*
 * Handles the menu page's panel and shell events: backstage tabs, document closing, theme and
 * container changes, the login-details animation, the quick-launch tiles and the tile settings
 * panel. Closing a document is split in two steps. DockItemClosing cancels the close and stores
 * the panel in ClosingDocumentPanel, and Form_Closed later finishes the close with that handler
 * detached. Service requests share the mClient field, and each completion handler unsubscribes
 * itself so it runs once per request. The busy indicator is set before tile requests and cleared
 * in their callbacks. Tile colours travel as HTML-style hex strings through colorToback and
 * colorToFore, which ColorFromString turns into WPF colours.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Shapes;
using System.Windows.Input;
using FenraTo.SelveRa;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.Reflection;

using AppControls;

using FenraTo.SystemSupportProxy;
using System.IO;
using DevExpress.Utils;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.NavigationFramework;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.WindowsUI;
using System.ComponentModel;
using System.ServiceModel;
using DevExpress.Xpf.Navigation;
using FenraTo.DayToDayProxy;
using FenraTo.QuanevoData.ClientwiseDetails;

namespace FenraTo
{
    /// <summary>
    /// A Menupage window is presented after login. It has all data of child forms. It is also owner of all child forms.
    /// </summary>
    public partial class MenuPage : UserControl
    {

        /// <summary>
        /// Completion of the opening-balance delete request. The busy indicator is cleared before
        /// the error check, so the UI is released even when the call failed.
        /// </summary>
        private void mClient_ExProcDeleteOpeningDetCompleted(object sender, FenraTo.SystemSupportProxy.ExProcDeleteOpeningDetCompletedEventArgs e)
        {
            bsyIndctr.IsBusy = false;

            // The handler removes itself so that a later request on the same mClient does not run
            // it again; the success message shows only when ErrorHandle returns true.
            mClient.ExProcDeleteOpeningDetCompleted -= new EventHandler<ExProcDeleteOpeningDetCompletedEventArgs>(mClient_ExProcDeleteOpeningDetCompleted);
            if (DeCompressor.ErrorHandle(e.Error) == false) { return; }
            MessageHelper.Show("Opening Balances deleted from database", "Opening Balances Delete");
        }


        /// <summary>
        /// Deletes All Selected Forms and Then Calls Method to Open login Change Screen
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void OnlineFirmChange(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            // GetAllForms gives the open document panels; when there are none, the firm change
            // goes ahead without asking.
            DocumentPanel[] mDocumentPanel = GetAllForms();
            if (mDocumentPanel.Count() > 0)
            {
                // Any answer other than Yes leaves both the forms and the firm as they are.
                AppControls.ErrorWindow.Result mGlobal = AppControls.MessageHelper.Show("Online Firm change requires all forms to be closed." + "Do you want to forcefully close all the forms ? ", "Online Firm Change", MsgBoxBtnType.YesNo);
                if (mGlobal == ErrorWindow.Result.Yes)
                {
                    // The forms are closed before OnlineFirmChg runs, not after.
                    CloseAllForms(mDocumentPanel);
                    OnlineFirmChg();
                }
            }
            else
            {
                OnlineFirmChg();
            }
        }


        /// <summary>
        /// Fills each backstage tab with content when that tab is selected, matching the new tab by
        /// reference against the named tab fields; a tab that matches none of them gets nothing.
        /// </summary>
        private void BackstageViewControl_SelectedTabChanged(object sender, DevExpress.Xpf.Ribbon.RibbonPropertyChangedEventArgs e)
        {
            // A NewValue that is not a BackstageTabItem throws InvalidCastException here, and a
            // null one makes the Equals call below throw.
            BackstageTabItem newTab = (BackstageTabItem)e.NewValue;

            if (newTab.Equals(BackStageTheme))
            {
                InitializeThemeSettings();
                ThemeSettings.GetThemeImage();
            }
            else if (newTab.Equals(TabResolution))
            {
                Resolution MyResolution = new Resolution(); MyResolution = null;
            }
            else if (newTab.Equals(MyExcel))
            {
                InitializeExcelStyleSettings(newTab);
                ExcelSettings.SetExcelPreview();
            }
            else if (newTab.Equals(tabMySettings))
            {
                InitializeMySettings();
            }
            else if (newTab.Equals(BackStageAboutUs))
            {
                try
                {
                    // The About content comes from an assembly file in the application base
                    // directory; when that file is absent, the tab is left unchanged and no
                    // message is shown.
                    string FullPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AboutUs.dll");

                    if (File.Exists(FullPath))
                    {

                        //Create AssemblyName object
                        AssemblyName MyAssemblyName = AssemblyName.GetAssemblyName(FullPath);

                        //Load assembly from the AssemblyName object
                        Assembly MyAssembly = Assembly.Load(MyAssemblyName);

                        //Create an instance of the type "AboutUs.AboutUs"
                        dynamic MyObject = MyAssembly.CreateInstance("AboutUs.AboutUs");

                        // MyObject is dynamic, so ProductName is bound at run time; a missing type
                        // (null instance) or a type with no settable ProductName fails here and
                        // lands in the catch below.
                        MyObject.ProductName = "LD-Addon Modules";
                        newTab.ControlPane = MyObject;

                    }
                }
                catch (Exception exc)
                {
                    MyMessageHelper.ShowError(exc);
                }
            }
            else if (newTab.Equals(TabWhatsNewInADDON))
            {
                // A new VersionHistory is built on every selection of this tab and is given the
                // running App's Host value.
                var VDialog = new VersionHistory();
                VDialog.MyDomainURL = ((App)Application.Current).Host;
                TabWhatsNewInADDON.ControlPane = VDialog;
            }
            else if (newTab.Equals(bckstgMyRptSttngs))
            {
                InitializeMyReport();
            }
        }

        /// <summary>
        /// This Method will Zoom In Company Details On click of Company Details Button
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void imgCntct_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // The border is made visible before the open storyboard starts; the cast and Begin
            // need the CompanyWindowOpen resource to be found from this control.
            brdrCmpny.Visibility = System.Windows.Visibility.Visible;
            Storyboard secondStoryboard = (Storyboard)this.TryFindResource("CompanyWindowOpen");
            secondStoryboard.Begin();
        }

        /// <summary>
        /// This Method will Zoom out Company Details On click of Close.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void imgClose_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Only the close storyboard runs here; this method does not change the border's
            // Visibility.
            Storyboard secondStoryboard = (Storyboard)this.TryFindResource("CompanyWindowClose");
            secondStoryboard.Begin();

        }

        private void dockManager_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Escape)
            {
            }
        }

        private void dockManager_DockItemClosed(object sender, DevExpress.Xpf.Docking.Base.DockItemClosedEventArgs e)
        {
            // The queued collection runs on the dispatcher after the current close handling
            // returns, not inside it.
            this.Dispatcher.BeginInvoke(new Action(() => GC.Collect()));

            // When the last document is gone, the title returns to its default text, the
            // quick-launch panel and settings button are shown, and the wallpaper is added again.
            if (MDIContainer.Items.Count == 0)
            {
                bFormName.Text = "Think Broking Think LD";
                layQuickLau.Visibility = btnSetting.Visibility = Visibility.Visible;
                AddWallPaper();
            }
        }

        /// <summary>
        /// This Method will set Focus after Docking Form (Form in which you do data manipulation )is closed....Set focus on its Parent Form 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void dockManager_DockItemClosing(object sender, DevExpress.Xpf.Docking.Base.ItemCancelEventArgs e)
        {
            // A document panel that hosts a BaseControl is never closed here: the close is
            // cancelled, and Form_Closed finishes it either at once or after a Yes. Panels with
            // other content close normally, and items that are not DocumentPanels are left alone.
            if (e.Item is DocumentPanel)
            {
                DocumentPanel mDocumentPanel = e.Item as DocumentPanel;
                e.Cancel = true;
                // Form_Closed reads this field, so it must be set before Form_Closed runs; a
                // second close request before the answer overwrites it.
                ClosingDocumentPanel = mDocumentPanel;
                BaseControl mBaseControl = ClosingDocumentPanel.Content as BaseControl;

                if (mBaseControl != null)
                {
                    // && binds tighter than ||, so confirmation is asked when (ConfEscapeClose and
                    // isClosing) or (ConfClose and not isClosing). Example: ConfClose true,
                    // ConfEscapeClose false, isClosing false asks; the same settings with
                    // isClosing true close at once.
                    if (CurrentCompany.ConfEscapeClose && mBaseControl.isClosing == true || CurrentCompany.ConfClose && mBaseControl.isClosing == false)
                    {
                        EventHandler eventHandler = null;
                        // The handler is declared as null first so the delegate can refer to
                        // itself and unsubscribe; it fires once, and only DialogResult true closes
                        // the form. A No answer leaves the panel open, because the close was
                        // already cancelled.
                        eventHandler = delegate
                        {
                            MyMessageHelper.Closed -= eventHandler;
                            if (MyMessageHelper.DialogResult == true)
                                Form_Closed(mBaseControl);
                        };
                        MyMessageHelper.Closed += eventHandler;  
                        // The decision is read from MyMessageHelper.DialogResult in the Closed
                        // handler, not from the value stored in mGlobal.
                        mGlobal = MyMessageHelper.ShowConfirmation("Do you want to close " + mDocumentPanel.Caption + "?");
                    }
                    else Form_Closed(mBaseControl);
                }
                else
                {
                    e.Cancel = false;
                    return;
                }
            }
        }

        /// <summary>
        /// Finishes a close that dockManager_DockItemClosing deferred, working on the panel held in
        /// ClosingDocumentPanel.
        /// </summary>
        void Form_Closed(BaseControl mBaseControl)
        {
            // Both the form and the application are flagged as closing before the panel is closed.
            mBaseControl.isClosing = app.isClosing = true;
            // The closing handler is detached while Closed is set, because while attached it
            // cancels every BaseControl document close; it is attached again at the end.
            dockManager.DockItemClosing -= new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockManager_DockItemClosing);
            if (mBaseControl != null)
            {
                // Single-instance forms are tracked in CurrActiveForms under their UID as a
                // string, and removing the entry lets that form be opened again; multiple-instance
                // forms are not removed here.
                if (!mBaseControl.AllowMultipleInstance)
                {
                    CurrActiveForms.Remove(System.Convert.ToString(mBaseControl.UID));
                    mBaseControl.RemoveFromVisualTree();
                }
                var command = mBaseControl.Command;
                // CanExecute is called with a null parameter and its result is discarded.
                if (command != null) command.CanExecute(null);
            }
            ClosingDocumentPanel.Closed = true;
            ClosingDocumentPanel = null;
            dockManager.DockItemClosing += new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockManager_DockItemClosing);

        }


        /// <summary>
        /// Vetoes a container type change (IsHandled) while _Helper reports child forms in the
        /// current container; when _ContainerType is null, the change goes ahead.
        /// </summary>
        void MySettings_BeforeContainerType(object sender, BeforeContainerTypeChangeArg e)
        {
            if (_ContainerType != null)
            {
                if (_Helper.IsContainesChild(_ContainerType))
                {
                    e.IsHandled = true;
                    MessageHelper.Show("Container type changing requires all forms to be closed? ", "Change Container Type");
                }
            }
        }

        void MyThemeSettings_AfterThemeChange(object sender, AfterThemeChangeArg e)
        {
            // Theme_ItemClick is called with null arguments to apply the new theme, and then the
            // search panel and quick menu are refreshed.
            Theme_ItemClick(null, null);

            MenuSearchPanel.ChangeColor();
            ShowQuickMenu();
        }

        void MyThemeSettings_BeforeThemeChange(object sender, BeforeThemeChangeArg e)
        {

            // With no open forms, the theme change goes ahead without a prompt. Otherwise it is
            // vetoed at once, and any switch happens in the confirmation callback.
            DocumentPanel[] mDocumentPanel = GetAllForms();
            if (mDocumentPanel.Count() > 0)
            {
                e.IsHandled = true;

                // One-shot handler, like the one in dockManager_DockItemClosing; any answer other
                // than Yes leaves the theme and the forms unchanged.
                EventHandler eventHandler = null;
                eventHandler = delegate
                {
                    AppControls.MyMessageHelper.Closed -= eventHandler;
                    if (AppControls.MyMessageHelper.DialogResult != true)
                        return;
                        // Setting isClosing to true means that, in dockManager_DockItemClosing,
                        // only ConfEscapeClose decides whether each form asks before closing.
                        foreach (DocumentPanel mDoc in mDocumentPanel)
                        {
                            if (mDoc.Content is BaseControl)
                            {
                                (mDoc.Content as BaseControl).isClosing = true;
                            }
                        }
                        // The closing handler is attached only around Theme_ItemClick, so panels
                        // closed during the theme switch go through the deferred close path.
                        dockManager.DockItemClosing += new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockManager_DockItemClosing);
                        Theme_ItemClick(null, null);
                        dockManager.DockItemClosing -= new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockManager_DockItemClosing);
                        // The flags on the same panel array are reset to false after the switch.
                        foreach (DocumentPanel mDoc in mDocumentPanel)
                        {
                            if (mDoc.Content is BaseControl)
                            {
                                (mDoc.Content as BaseControl).isClosing = false;
                            }
                        }
                        dockManager.DockItemClosing -= new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockManager_DockItemClosing);
                        MenuSearchPanel.ChangeColor();
                        ShowQuickMenu();
                };
                AppControls.MyMessageHelper.Closed += eventHandler;
                mGlobal = MyMessageHelper.ShowConfirmation("Theme changing requires all forms to be closed." + "Do you want to forcefully close all the forms ?");
            }
        }

        /// <summary>
        /// Makes Login Panel Datatable Visible
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void bsItmLoginDetail_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            // The animation runs only when the login-details object exists; it shows whatever the
            // last GetUserLoginDetails response stored.
            if (_MyLoginDetails != null)
                CallLoginAnimation();
        }

        /// <summary>
        /// Makes Login Panel Datatable Visible
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void imglogindetail_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            if (_MyLoginDetails != null)
                CallLoginAnimation();
        }

        private void dockManager_DockItemActivated(object sender, DevExpress.Xpf.Docking.Base.DockItemActivatedEventArgs ea)
        {
            SetFormName(ea);
        }

        /// <summary>
        /// This Function will Set Current Form Name in Title bar whenever Form is Activated
        /// </summary>
        /// <param name="ea"></param>
        private void SetFormName(DevExpress.Xpf.Docking.Base.DockItemActivatedEventArgs ea)
        {
            // Uses the activated item's CustomizationCaption, unless the item is null or a
            // DocumentGroup, in which case the default title is shown.
            if (ea.Item != null && ea.Item as DevExpress.Xpf.Docking.DocumentGroup == null)
            {
                bFormName.Text = ea.Item.CustomizationCaption;
            }
            else
            {
                    bFormName.Text = "Think Broking Think LD";

            }
        }

        /// <summary>
        /// Log the user out of ERP
        /// </summary>
        /// <param name="sender">the obj which clicket the event</param>
        /// <param name="e">mouse event</param>
        private void MyLogOut_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            Logout();
        }

        #region "Login Panel Web CallBacks"

        /// <summary>
        /// Web CallBack of UserLogin Details
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mClient_GetUserLoginDetailsCompleted(object sender, GetUserLoginDetailsCompletedEventArgs e)
        {
            // Unsubscribes first so the handler runs once; ErrorHandle returning true means the
            // call succeeded.
            mClient.GetUserLoginDetailsCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetUserLoginDetailsCompletedEventArgs>(mClient_GetUserLoginDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error) == true)
            {
                if (e.Result != null)
                {
                    // The result is a '~'-separated list. After trimming, index 1 is
                    // SuccessLogout, 2 is SuccessLogin, 3 is UnSuccessLogin and 4 is LoginAttempt,
                    // and index 0 is not read. Example: "A ~ B ~ C ~ D ~ 3" gives logout "B",
                    // login "C", failed "D" and 3 attempts. Fewer than five parts throws from
                    // ElementAt.
                    string[] hostInfo = e.Result.Split('~');
                    var Info = hostInfo.Select(sValue => sValue.Trim()).ToArray();

                    _MyLoginDetails.SuccessLogin = Convert.ToString(Info.ElementAt(2));
                    _MyLoginDetails.SuccessLogout = Convert.ToString(Info.ElementAt(1));
                    _MyLoginDetails.UnSuccessLogin = Convert.ToString(Info.ElementAt(3));
                    // A non-numeric attempt count makes Convert.ToInt32 throw FormatException.
                    _MyLoginDetails.LoginAttempt = Convert.ToInt32(Info.ElementAt(4));
                    CallLoginAnimation();
                }
            }
            // The shared client field is cleared after every response, including failed ones;
            // FillView creates a new client on each call.
            mClient = null;
        }
        #endregion

        #region "Calling Login Details Animation(LoginTimer+FirstAnimation+SecondAnimation)"
        /// <summary>
        /// This Method Sends Web Request to Fetch last Login Information
        /// </summary>
        private void FillView()
        {
            // Starts the asynchronous login-details request; the animation starts only from its
            // completion handler.
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.GetUserLoginDetailsCompleted += new EventHandler<GetUserLoginDetailsCompletedEventArgs>(mClient_GetUserLoginDetailsCompleted);
            mClient.GetUserLoginDetailsAsync();
        }

        /// <summary>
        /// This is First Animation in which whole account view moves left followed by making login details panel visible to right
        /// </summary>
        private void CallLoginAnimation()
        {
            // Step one of the chain FirstAnimation, then _LoginTimer, then SecondAnimation.
            // Completed is subscribed on every call and removed in its handler, so repeated calls
            // do not stack handlers.
            Storyboard storyboard = (Storyboard)this.TryFindResource("FirstAnimation");
            storyboard.Completed += new EventHandler(FirstAnimation_Completed);
            storyboard.Begin();
        }
        /// <summary>
        /// This is called after login details panel comes in view 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void FirstAnimation_Completed(object sender, EventArgs e)
        {

            // Unsubscribing works because the resource lookup here and the one in
            // CallLoginAnimation return the same storyboard object.
            Storyboard mStoryBoard = ((Storyboard)this.TryFindResource("FirstAnimation"));
            mStoryBoard.Completed -= FirstAnimation_Completed;

            // this timer is for waiting before making login panel invisible
            _LoginTimer.Tick += new EventHandler(_LoginTimer_Tick);
            // Tick is subscribed here and removed on the first tick, so each run of the animation
            // waits one timer interval.
            _LoginTimer.Start();
        }

        /// <summary>
        /// This timer is for waiting before making login panel invisible and account panel visible 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void _LoginTimer_Tick(object sender, EventArgs e)
        {
            // The timer is stopped and unhooked before SecondAnimation starts, so the second
            // animation runs once per cycle.
            _LoginTimer.Tick -= new EventHandler(_LoginTimer_Tick);
            _LoginTimer.Stop();
            Storyboard storyboardSec = (Storyboard)this.TryFindResource("SecondAnimation");
            storyboardSec.Begin();
        }
        #endregion
        private void imglogindetailMenu_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // The quick menu toggles only when either Helper condition is true; marking the event
            // handled stops it from reaching parent elements, and a null argument is accepted.
            if (Helper.EntPriseCond() == true || Helper.MyCondition() == true)
                ShowQuickMenu();
            if (e != null)
                e.Handled = true;
        }

        private void ExecuteTileVisibility(object sender, KeyboardEventArgs e)
        {
            // Same rule as the mouse handler above, here for keyboard events.
            if (Helper.EntPriseCond() == true || Helper.MyCondition() == true)
                ShowQuickMenu();
            if (e != null)
                e.Handled = true;
        }

        /// <summary>
        /// Toggles the quick-launch tile panel. It returns at once when graphics are disabled or
        /// the licence value equals that exact string. A panel that already has children switches
        /// between visible and collapsed. An empty panel only gets the tile added, and its
        /// visibility is not changed.
        /// </summary>
        private void ShowQuickMenu()
        {
            if (CurrentCompany.DisableGraphic || app.lcLicVal == "CSL-000001") return;
            if (layQuickLau.Children.Count > 0)
            {
                if (layQuickLau.Visibility == System.Windows.Visibility.Collapsed)
                {
                    // When MySettings reports updated tiles, the panel is rebuilt with a new
                    // QuickTile2 from FillMenuLevelNameSC; otherwise the existing tile is shown
                    // again.
                    if (AppControls.MySettings.IsTileUpdated)
                    {
                        layQuickLau.Children.Clear();
                        _QuickTile1 = new QuickTile2(FillMenuLevelNameSC);
                        _QuickTile1.myTileClick += new System.EventHandler(m_myTileClick);
                        layQuickLau.Children.Add(_QuickTile1);
                    }
                    layQuickLau.Visibility = btnSetting.Visibility = Visibility.Visible;
                }
                else
                {
                    layQuickLau.Visibility = btnSetting.Visibility = Visibility.Collapsed;
                }
            }
            else
            {
                // The tile is created only once and reused on later calls that find the panel
                // empty.
                if (_QuickTile1 == null)
                {
                    _QuickTile1 = new QuickTile2(FillMenuLevelNameSC);
                    _QuickTile1.myTileClick += new System.EventHandler(m_myTileClick);
                }
                layQuickLau.Children.Add(_QuickTile1);

            }
        }

        private void DisableQuickMenu()
        {
            // Only children whose exact type is Tile are checked; subclasses are skipped by the
            // GetType comparison.
            foreach (Control mCtrl in _QuickTile1.tileLayoutControl1.Children)
            {
                if (mCtrl.GetType() == typeof(DevExpress.Xpf.LayoutControl.Tile))
                {
                    string mName = Convert.ToString((mCtrl as DevExpress.Xpf.LayoutControl.Tile).Tag);
                    Model.MenuLevelName mMenuLevelName = null;
                    // A tile counts only when the menu list is non-empty, its Tag is not blank,
                    // and a Helper condition holds or Current_Url contains that address at any
                    // position after the first character.
                    if (FillMenuLevelNameSC != null && FillMenuLevelNameSC.Count > 0 && string.IsNullOrWhiteSpace(mName) == false && (Helper.EntPriseCond() == true || Helper.MyCondition() == true || app.Current_Url.IndexOf("203.0.113.24") > 0))
                    {
                        // A tag matches CJMENU_NAME with or without a ".cs" suffix; for example,
                        // tag "Ledger" matches "Ledger" or "Ledger.cs".
                        mMenuLevelName = FillMenuLevelNameSC.Where(x => Convert.ToString(x.CJMENU_NAME) == mName + ".cs" || Convert.ToString(x.CJMENU_NAME) == mName).FirstOrDefault();
                        if (mMenuLevelName != null || app.Current_Url.IndexOf("203.0.113.24") > 0)
                        {
                            (mCtrl as DevExpress.Xpf.LayoutControl.Tile).Opacity = 100;
                        }
                    }
                }
            }
        }

        private void imgSpreadsheet_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {

            AppControls.BaseControl m = null;
            // The spreadsheet opens ExpiredLoginWindow with "Spread" through GenerateForm with the
            // id "0".
            m = new ExpiredLoginWindow("Spread");
            if (m != null)
            {
                GenerateForm(m, "0");
            }
        }

        private void btnSetting_Click(object sender, RoutedEventArgs e)
        {
            // The settings page opens only when either Helper condition holds.
            if (Helper.EntPriseCond() || Helper.MyCondition())
            {
                InitializeSettingsPage();
            }
        }

        /// <summary>
        /// Shows or hides the tile settings page with its storyboards. Showing copies the current
        /// wallpaper into both preview images and parses colorToFore and colorToback, so these must
        /// be hex strings by then.
        /// </summary>
        private void SettingPanel(bool IsShow)
        {
            HideSettingPanel.Completed += HideSettingPanel_Completed;
            if (IsShow)
            {
                mySettingPage.Visibility = Visibility.Visible;
                mySettingPage.imgBackground.Source = mySettingPage.imgSettingBackground.Source = Wallpaper.BgWallPaper.ImageSource;

                mySettingPage.clrForeground.Color = ColorFromString(colorToFore);
                mySettingPage.clrTiles.Color = ColorFromString(colorToback);

                // The show-completed handler removes itself; Apply and Cancel are subscribed each
                // time the page is shown.
                ShowSettingPanel.Completed += ShowSettingPanel_Completed;
                mySettingPage.ApplySetting_Click += mySettingPage_ApplySetting_Click;
                mySettingPage.CancelSetting_Click += mySettingPage_CancelSetting_Click;
                ShowSettingPanel.Begin();
            }
            else
                HideSettingPanel.Begin();
        }

        public static byte[] ImageToByteArrayFromFilePath(string imagefilePath)
        {
            // Reads the whole file into memory; missing-file and access errors are passed on to
            // the caller.
            return File.ReadAllBytes(imagefilePath);
        }

        /// <summary>
        /// This is called after the setting panel comes in view 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ShowSettingPanel_Completed(object sender, EventArgs e)
        {
            // After the show animation, the page's tile list is rebound to _QuickTile1's menu
            // tree, so _QuickTile1 must already exist.
            ShowSettingPanel.Completed -= ShowSettingPanel_Completed;
            IsSettingPanelOpen = true;

            mySettingPage.TileLytControl.ItemsSource = null;
            mySettingPage._MenuList = _QuickTile1._Menutree;
            mySettingPage.SetMenu();
        }

        void HideSettingPanel_Completed(object sender, EventArgs e)
        {
            IsSettingPanelOpen = false;
            // The page is collapsed only after the hide storyboard finishes, so it stays on screen
            // while the animation runs.
            mySettingPage.Visibility = Visibility.Collapsed;
        }


        void mySettingPage_CancelSetting_Click(object sender, MySettingPage.CancelButtonArgs e)
        {
            ShowHideSettingPage(false);
        }
        /// <summary>
        /// Reads the stream from its current position into an array sized to its Length and returns
        /// Base64 text. InsertLineBreaks splits the output every 76 characters, and three bytes
        /// become four characters. On an exception the message is shown and an empty string is
        /// returned.
        /// </summary>
        public static string ImageToByte(FileStream fs)
        {
            string value = string.Empty;
            try
            {
                byte[] imageBytes = new byte[fs.Length];

                if (imageBytes != null)
                {
                    fs.Read(imageBytes, 0, Convert.ToInt32(fs.Length));

                    value = (Convert.ToBase64String(imageBytes,
                                                    Base64FormattingOptions.InsertLineBreaks));

                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }

            return value;
        }
        /// <summary>
        /// Decodes image bytes through a MemoryStream set as the BitmapImage StreamSource. A decode
        /// error is thrown again as a plain Exception whose message carries the original
        /// exception's text.
        /// </summary>
        public static ImageSource ConvertBytetoImage(Byte[] imageData)
        {

            var image = new BitmapImage();
            MemoryStream stream = new MemoryStream(imageData);
            try
            {
                image.BeginInit();
                image.StreamSource = stream;
                image.EndInit();
            }
            catch (Exception exc)
            {
                throw new Exception("Error in ByteToImageConversion :" + exc);
            }
            return image;
        }

        void mySettingPage_ApplySetting_Click(object sender, MySettingPage.ApplyButtonArgs e)
        {
            // Apply does nothing unless the settings page holds a non-empty menu list.
            if (mySettingPage != null && mySettingPage._MenuList != null && mySettingPage._MenuList.Count > 0)
            {
                // The preview image is stored as bytes on the page and then made the main
                // wallpaper.
                mySettingPage._BackgroundImage1 = MySettingPage.ImageToByteArray(mySettingPage.imgBackground.Source as BitmapImage);

                Wallpaper.BgWallPaper.ImageSource = mySettingPage.imgBackground.Source;
                Wallpaper.MainWallpaper.Background = Wallpaper.BgWallPaper;

                // Only children whose exact type is MyTileControl are recoloured with the chosen
                // tile and text colours.
                foreach (Control mCtrl in _QuickTile1.tileLayoutControl1.Children)
                {
                    if (mCtrl.GetType() == typeof(MyTileControl))
                    {
                        (mCtrl as MyTileControl).Background = new SolidColorBrush(mySettingPage.clrTiles.Color);
                        (mCtrl as MyTileControl).Foreground = new SolidColorBrush(mySettingPage.clrForeground.Color);
                    }
                }

                mySettingPage.TileLytControl.ItemsSource = null;
                mySettingPage._MenuList = _QuickTile1._Menutree;
                mySettingPage.SetMenu();

                // The new global colours come from the first menu entry; the same two strings are
                // saved below as UTF-8 bytes, and a null string makes GetBytes throw
                // ArgumentNullException.
                colorToback = mySettingPage._MenuList.Select(x => x.CBACKGROUND).FirstOrDefault();
                colorToFore = mySettingPage._MenuList.Select(x => x.CFOREGROUND).FirstOrDefault();

                // The save request carries three entries: WALLPAPER with the image bytes, and
                // BACKGROUND and FOREGROUND with the colour strings.
                Dictionary<string, byte[]> Obj = new Dictionary<string, byte[]>();
                Obj.Add("WALLPAPER", mySettingPage._BackgroundImage1);

                Obj.Add("BACKGROUND", System.Text.Encoding.UTF8.GetBytes(mySettingPage._MenuList.Select(x => x.CBACKGROUND).FirstOrDefault()));
                Obj.Add("FOREGROUND", System.Text.Encoding.UTF8.GetBytes(mySettingPage._MenuList.Select(x => x.CFOREGROUND).FirstOrDefault()));


                // A new client replaces the shared mClient field, and the busy indicator stays on
                // until the update completes.
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.UpdateTilesThmAsync(Obj);
                mClient.UpdateTilesThmCompleted += new EventHandler<FenraTo.SystemSupportProxy.UpdateTilesThmCompletedEventArgs>(mClient_UpdateTilesThmCompleted);
                bsyIndctr.IsBusy = true;
            }
        }

        void mClient_UpdateTilesThmCompleted(object sender, FenraTo.SystemSupportProxy.UpdateTilesThmCompletedEventArgs e)
        {
            // The busy indicator is cleared whether or not the update reported an error; e.Error
            // is not inspected.
            mClient.UpdateTilesThmCompleted -= new EventHandler<FenraTo.SystemSupportProxy.UpdateTilesThmCompletedEventArgs>(mClient_UpdateTilesThmCompleted);

            bsyIndctr.IsBusy = false;
        }
        #region OpenCloseSettingPanel

        /// <summary>
        /// Requests the stored wallpaper, tile colours and logo; mClient_getBackImgColrCompleted
        /// applies them.
        /// </summary>
        private void TilesThemApply()
        {

            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getBackImgColrAsync();
            mClient.getBackImgColrCompleted += new EventHandler<FenraTo.SystemSupportProxy.getBackImgColrCompletedEventArgs>(mClient_getBackImgColrCompleted);
            bsyIndctr.IsBusy = true;
        }

        void mClient_getBackImgColrCompleted(object sender, FenraTo.SystemSupportProxy.getBackImgColrCompletedEventArgs e)
        {
            // The busy indicator is cleared and the handler removed before the error check, so
            // both happen even on failure.
            bsyIndctr.IsBusy = false;
            mClient.getBackImgColrCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getBackImgColrCompletedEventArgs>(mClient_getBackImgColrCompleted);
            if (DeCompressor.ErrorHandle(e.Error) == false)
                return;

            // Nothing is applied unless e.Result is non-blank.
            if (string.IsNullOrWhiteSpace(e.Result) == false)
            {
                ImageSource mBckImage = null;
                // Only wallpaper data longer than 100 bytes is decoded; shorter or null data
                // leaves mBckImage null, which clears the wallpaper image below.
                if (e.vWallpaper != null && e.vWallpaper.Length > 100)
                    mBckImage = ConvertBytetoImage(e.vWallpaper);

                // The raw wallpaper bytes are kept on the settings page even when they were too
                // short to decode.
                if (mySettingPage != null)
                    mySettingPage._BackgroundImage1 = e.vWallpaper;

                Wallpaper.BgWallPaper.ImageSource = mBckImage;

                Wallpaper.MainWallpaper.Background = Wallpaper.BgWallPaper ;
                // These colour strings are what SettingPanel later parses with ColorFromString.
                colorToback = e.mBackground;
                colorToFore = e.mForeground;

                if (Helper.EntPriseCond() || Helper.MyCondition())
                    ShowQuickMenu();

                if (e.MyLogo != null)
                {
                    // The logo goes to an Images folder under the application base directory,
                    // which FolderCreater is asked to create first.
                    string imgPath = string.Format("{0}Images\\", AppDomain.CurrentDomain.BaseDirectory);
                    bllBase.FolderCreater(imgPath);
                    // The file name carries the firm number (firm 7 gives MyLogo_7.png), and
                    // WriteAllBytes overwrites any earlier logo.
                    File.WriteAllBytes(imgPath + "MyLogo_" + CurrentCompany.Firmnumber + ".png", e.MyLogo);
                }
            }
        }
        #endregion
        #region HTMLColorToColor
        /// <summary>
        /// Parses an HTML-style hex colour, with or without '#'. Lengths other than 3, 4, 6 or 8
        /// give opaque black (alpha 255, RGB 0). Non-hex characters make byte.Parse throw
        /// FormatException, and null input throws at Replace.
        /// </summary>
        public static System.Windows.Media.Color ColorFromString(string htmlColor)
        {
            // Every '#' is removed, not only a leading one, before the length is checked.
            htmlColor = htmlColor.Replace("#", "");
            byte alpha = 255;
            byte red = 0;
            byte green = 0;
            byte blue = 0;
            switch (htmlColor.Length)
            {
                case 3:
                    // format is #RGB
                    red = (byte)(byte.Parse(htmlColor.Substring(0, 1), System.Globalization.NumberStyles.HexNumber) * 17);
                    green = (byte)(byte.Parse(htmlColor.Substring(1, 1), System.Globalization.NumberStyles.HexNumber) * 17);
                    blue = (byte)(byte.Parse(htmlColor.Substring(2, 1), System.Globalization.NumberStyles.HexNumber) * 17);
                    break;
                case 4:
                    // format is #ARGB
                    alpha = (byte)(byte.Parse(htmlColor.Substring(0, 1), System.Globalization.NumberStyles.HexNumber) * 17);
                    red = (byte)(byte.Parse(htmlColor.Substring(1, 1), System.Globalization.NumberStyles.HexNumber) * 17);
                    green = (byte)(byte.Parse(htmlColor.Substring(2, 1), System.Globalization.NumberStyles.HexNumber) * 17);
                    blue = (byte)(byte.Parse(htmlColor.Substring(3, 1), System.Globalization.NumberStyles.HexNumber) * 17);
                    break;
                case 6:
                    // format is #RRGGBB
                    red = byte.Parse(htmlColor.Substring(0, 2), System.Globalization.NumberStyles.HexNumber);
                    green = byte.Parse(htmlColor.Substring(2, 2), System.Globalization.NumberStyles.HexNumber);
                    blue = byte.Parse(htmlColor.Substring(4, 2), System.Globalization.NumberStyles.HexNumber);
                    break;
                case 8:
                    // format is #AARRGGBB
                    alpha = byte.Parse(htmlColor.Substring(0, 2), System.Globalization.NumberStyles.HexNumber);
                    red = byte.Parse(htmlColor.Substring(2, 2), System.Globalization.NumberStyles.HexNumber);
                    green = byte.Parse(htmlColor.Substring(4, 2), System.Globalization.NumberStyles.HexNumber);
                    blue = byte.Parse(htmlColor.Substring(6, 2), System.Globalization.NumberStyles.HexNumber);
                    break;
            }

            return System.Windows.Media.Color.FromArgb(alpha, red, green, blue);
        }
        #endregion
        private void CheckInstalledSoftwareDetails()
        {
            // The DayToDay client is created once and reused on later checks.
            if (loWebSrv == null)
                loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.CheckSoftwareInstalledCompleted += new EventHandler<CheckSoftwareInstalledCompletedEventArgs>(loWebSrv_CheckSoftwareInstalledCompleted);
            loWebSrv.CheckSoftwareInstalledAsync();
        }
         private void imgDashboard_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {

            AppControls.BaseControl m = null;
            // The dashboard opens through GenerateForm with the id "0".
            m = new DashBorad();
            if (m != null)
            {
                GenerateForm(m, "0");
            }
        }

        void loWebSrv_CheckSoftwareInstalledCompleted(object sender, CheckSoftwareInstalledCompletedEventArgs e)
        {
            // IsSoftwaresUsed is updated only when the call reports no error.
            loWebSrv.CheckSoftwareInstalledCompleted -= new EventHandler<CheckSoftwareInstalledCompletedEventArgs>(loWebSrv_CheckSoftwareInstalledCompleted);
            if (e.Error == null)
                ((App)Application.Current).IsSoftwaresUsed = e.IsSoftwareUsed;

            // Whether or not the check succeeded, FindAndExecuteMenu runs when there are at least
            // four program arguments and arguments 1 to 3 are non-blank; argument 0 is not
            // checked.
            if (Program.Args != null && Program.Args.Count() > 3 &&
                string.IsNullOrWhiteSpace(Program.Args[1]) == false &&
                string.IsNullOrWhiteSpace(Program.Args[2]) == false &&
                string.IsNullOrWhiteSpace(Program.Args[3]) == false)
                this.FindAndExecuteMenu();
        }
    }

}
