/*
 * Hosts business forms as tabs in a DevExpress dock layout and manages the settings panes, menu
 * search, logout and company details shown around them. GenerateForm wraps a BaseControl in a
 * DocumentPanel, adds it to MDIContainer and records single-instance forms in CurrActiveForms;
 * CloseAllForms undoes this for every open tab and restores the start-screen controls. The theme,
 * Excel style, my-settings, report and sliding setting-page panes are each created lazily into a
 * field and torn down together by DisposeCommonControls, which also runs whenever a new form
 * opens. The setting page slides in and out through a shared DoubleAnimation, and the
 * IsSettingPanelOpen flag decides whether the page is removed when the slide ends.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.Common;
using DevExpress.Xpf.Printing.DataNodes;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.LayoutControl;
using Model.Login;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Docking.Base;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.NavBar;
using Model;
using System.Windows.Threading;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using DevExpress.Data.Async;
using System.Linq.Expressions;
using System.Data.SqlClient;
using System.Data;
using DevExpress.Xpf.Core.ServerMode;
using System.ServiceModel;

using System.Reflection;
using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.Devices;
using DevExpress.CodeParser;
using System.Security.Cryptography;
using System.Windows.Media.Effects;
using DevExpress.Xpf.Core.Themes;
namespace FenraTo
{
    public partial class MenuPage : UserControl
    {
        #region Theme

        /// <summary>
        /// Returns the registered theme with this name, or registers a new standard theme under
        /// that name first, so later lookups of the same name return that same instance.
        /// </summary>
        private Theme GetTheme(string name) {
            Theme theme = Theme.FindTheme(name);
            if (theme == null) {
                theme = new Theme(name) {
                    IsStandard = true
                };
                Theme.RegisterTheme(theme);
            }
            return theme;
        }

        #endregion Theme

        #region Eventhandlers
        void ExcelSettings_ApplyExcelSettings(object sender, ExcelSettingArgs e)
        {
            // Copies the ten font and colour values from the event into a serializable settings
            // object; any value added to the settings pane must also be copied here or it is not
            // saved.
            ExcelSettingsSC _ExcelSetting = new ExcelSettingsSC() {
                HeaderFSize = e.ExcelSettings.HeaderFSize,
                ColFSize = e.ExcelSettings.ColFSize,
                RowFSize = e.ExcelSettings.RowFSize,
                HeadFontFamily = e.ExcelSettings.HeadFontFamily,
                ColFontFamily = e.ExcelSettings.ColFontFamily,
                HeaderF = e.ExcelSettings.HeaderF,
                ColHeaderF = e.ExcelSettings.ColHeaderF,
                ColHeaderB = e.ExcelSettings.ColHeaderB,
                RowOddB = e.ExcelSettings.RowOddB,
                RowEvenB = e.ExcelSettings.RowEvenB
            };
            // The settings are saved as one serialized string under the ExcelSettings key of the
            // user configuration, replacing whatever was stored there before.
            string data = SerializationHelper.DataContract.Serialize(_ExcelSetting);
            UserConfigSettings.UpdateConfig(modUserConfig.ExcelSettings, data);
        }
        private void OnlineFirmChg()
        {
            // Clears any earlier login view so repeated calls never stack more than one
            // LoginWindow in layFirm.
            layFirm.Children.Clear();
            layFirm.Visibility = System.Windows.Visibility.Visible;
           

            // The login window is hosted inside this page rather than shown on its own, so it is
            // given this page as its owner.
            LoginWindow LogShow = new LoginWindow(this, true, true);
            LogShow.LoginBox.btn_LogOut.Click += (src, e1) =>
            {
                var _Que = new ConfirmationWindow("Would you like to close the Window ?", "Confirmation Window");
                // Only a confirmed answer clears layFirm, which removes the hosted login window; a
                // declined answer leaves it in place.
                _Que.WorkDone += (paraFlag) => {
                    if (paraFlag) {
                        layFirm.Children.Clear();
                    }
                };
                _Que.Show();
            };

            ShowQuickMenu();

            Grid Layout = AppControls.MyMethods.FindChild<Grid>(LogShow, "LayoutRoot1");

            // Transparent background, left alignment and a 100-pixel left margin let the login
            // view sit over this page's own layout.
            LogShow.Background = new SolidColorBrush(Colors.Transparent);
            LogShow.PageStack.HorizontalAlignment = HorizontalAlignment.Left;
            LogShow.Margin = new Thickness(100, 0, 0, 0);

            layFirm.Children.Add(LogShow as System.Windows.UIElement);

        }

        void DelOpBal()
        {
            // Nothing is sent unless the user answers Yes.
            ErrorWindow.Result dr = MessageHelper.Show("Delete Opening Balances? ", "Delete", MsgBoxBtnType.YesNo);
            if (dr == ErrorWindow.Result.Yes)
            {
                // The busy indicator is switched on before the async call starts; the completion
                // handler receives the result once the service replies.
                bsyIndctr.IsBusy = true;
                // A new client is created on every confirmed request and stored in mClient, so the
                // completion handler is attached to that new instance.
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.ExProcDeleteOpeningDetCompleted += new EventHandler<FenraTo.SystemSupportProxy.ExProcDeleteOpeningDetCompletedEventArgs>(mClient_ExProcDeleteOpeningDetCompleted);
                mClient.ExProcDeleteOpeningDetAsync();
            }
        }
        void fillAddress()
        {
            string[] Address;
            try
            {
                // The first two labels are filled before the address is parsed, so they are set
                // even when parsing fails below.
                txtFirmNumber.Text = "FirmNumber : " + CurrentCompany.Firmnumber + " - " + CurrentCompany.dLicencedt;
                txtConnectionString.Text = "Connect String : " + CurrentUser.DataString;

                Address = CurrentCompany.coraddress.Split(new char[] { '~' });
                // An empty or blank address still splits into one part, so the blank check routes
                // it to the else branch, which shows only the label prefixes.
                if (!string.IsNullOrEmpty(CurrentCompany.coraddress.Trim()))
                {
                    txtHoAdd1.Text = Address.Length >= 1 ? Address[0] : " ";
                    if (Address.Length >= 3) { txtHoAdd2.Text = Address[1] +  " "+ Address[2]; }
                    if (Address.Length >= 4) { txtHoTelNo.Text = "Tel : " + Address[3]; }
                    if (Address.Length >= 5) { txtHoFaxNo.Text = "Fax : " + Address[4]; }
                    if (Address.Length >= 6) { txtHoEmail.Text = Address[5]; }

                    if (Address.Length >= 7) { txtCoAdd1.Text = Address[6]; }
                    if (Address.Length >= 8) { txtCoAdd2.Text = Address[7]; }
                    if (Address.Length >= 9) { txtCoTelNo.Text = Address[8]; }
                    if (Address.Length >= 7) { txtCoEmail.Text = Address[5]; }

                    if (Address.Length >= 10) { txtTsTelNo.Text = "Tel : " + Address[9]; }
                    if (Address.Length >= 11) { txtTsEmail.Text = Address[10]; }

                    if (Address.Length >= 12) { txtCsTelNo.Text = "Tel : " + Address[11]; }
                    if (Address.Length >= 13) { txtCsEmail.Text = Address[12]; }

                    // The compliance details need at least 16 parts; besides filling the labels,
                    // they are copied into CurrentCompany so other code can read them.
                    if (Address.Length >= 16) {
                        txtCmplOff.Text = "Compliance Officer : " + Address[13].Trim().ToString();
                        CurrentCompany.CCOMPLIANCEOFFICER = Address[13].Trim().ToString();
                        CurrentCompany.CCOMPLIANCEEMAILID = Address[14];
                        CurrentCompany.CCOMPLIANCECONTACT = Address[15];
                        txtCmplTel.Text = "Compliance Tel : " + Address[15];
                    }
                    if (Address.Length >= 15) { txtCmplMailID.Text = Address[14]; }
                    // The branch text is built up in steps: with 18 parts it reads "Branch : "
                    // followed by part 15, part 16, a comma, then part 17.
                    if (Address.Length >= 16) { txtBrAdd.Text = "Branch : " + Address[15]; }
                    if (Address.Length >= 17) { txtBrAdd.Text += Address[16]+","; }
                    if (Address.Length >= 18) { txtBrAdd.Text += Address[17]; }
                }
                else
                {
                    txtHoTelNo.Text = "Tel : ";
                    txtHoFaxNo.Text = "Fax : ";
                    txtTsTelNo.Text = "Tel : ";
                    txtCsTelNo.Text = "Tel : ";
                    txtCmplOff.Text = "Compliance Officer : ";
                    txtBrAdd.Text = "Branch : ";
                }

            }
            catch (Exception ex)
            {
                // Any failure is both shown to the user with the method name and written to the
                // error log; it is not rethrown.
                MessageHelper.Show("Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Eventhandlers

        #region Public Methods

        /// <summary>
        /// CloseAllForms detaches and reattaches the two close handlers subscribed here, so both
        /// places must list the same handlers.
        /// </summary>
        void AttachClosingEvents()
        {
            dockManager.DockItemClosed += new DockItemClosedEventHandler(dockManager_DockItemClosed);
            dockManager.DockItemClosing += new DockItemCancelEventHandler(dockManager_DockItemClosing);
            this.dockManager.KeyDown += new KeyEventHandler(dockManager_KeyDown);
        }
        /// <summary>
        /// Remove Wallpaper 
        /// </summary>
        public void RemoveWallPaper()
        {
            // GenerateForm calls this when the first form tab opens.
            Wallpaper.ShowForm();
        }

        /// <summary>
        /// Add Wallpaper 
        /// </summary>
        public void AddWallPaper()
        {
            // CloseAllForms calls this after every tab has been removed.
            Wallpaper.HideForm();
        }

        #endregion Public Methods

        #region Private Methods

        /// <summary>
        /// The application menu is closed before the user is asked to confirm. The logout request
        /// is sent only after the user confirms.
        /// </summary>
        private void Logout()
        {
            // Closing the application menu before the prompt keeps it from staying open behind the
            // dialog.
            CurrentApplicationMenu.Close();
            ErrorWindow.Result result = MessageHelper.Show("All forms will be closed.Do you want to log out?", "Log Out", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.Yes)
            {
                var client = ServiceFactory.CreateAddonServiceClient();
                // Shutdown waits for the logout to complete, so the request is not lost when the
                // application ends.
                client.LogoutCompleted += (s, e) => Application.Current.Shutdown();
                // Sends the logout for the user id held on the running App instance.
                client.LogoutAsync(((App)App.Current).gcUserid);
                client.Abort();
                client = null;
                // After the request is sent, every open tab is closed, the active-form list is
                // emptied and the user configuration is reinitialized.
                var vDocumentPanel = GetAllForms();
                CloseAllForms(vDocumentPanel);
                CurrActiveForms.Clear();
                UserConfigSettings.ReInitialize();
             
                // The loWebSrv client is aborted only if one was created.
                if (loWebSrv != null)
                    loWebSrv.Abort();

            }
        }

        private DocumentPanel[] GetAllForms()
        {
            // Keeps only the dock items that are DocumentPanels; ToArray takes a snapshot so
            // closing panels later does not change the sequence being enumerated.
            return DockLayoutManagerExtension.GetItems(this.dockManager)
              .Where(x => (x as DocumentPanel) != null)
              .Select(x => (DocumentPanel)x)
              .ToArray();
        }

        private void CloseAllForms(DocumentPanel[] vDocumentPanel)
        {
            // The close handlers are detached first, so setting Closed on each panel below does
            // not run the per-tab close logic; they are reattached once all panels are closed.
            dockManager.DockItemClosed -= new DockItemClosedEventHandler(dockManager_DockItemClosed);
            dockManager.DockItemClosing -= new DockItemCancelEventHandler(dockManager_DockItemClosing);
            foreach (DocumentPanel vtemp in vDocumentPanel)
            {
                // Each panel's content is expected to be a BaseControl, and its Command is asked
                // CanExecute(null) before the panel is marked closed.
                var content = vtemp.Content as AppControls.BaseControl;
                var command = content.Command;
                if (command != null)
                    command.CanExecute(null);
                vtemp.Closed = true;
            }
            // After all tabs are gone the page returns to its start state: default title,
            // quick-launch and setting button visible, and AddWallPaper called.
            CurrActiveForms.Clear();
            MDIContainer.Items.Clear();
            bFormName.Text = "Think Broking Think LD";
            layQuickLau.Visibility = btnSetting.Visibility = System.Windows.Visibility.Visible;
            AddWallPaper();
            dockManager.DockItemClosed += new DockItemClosedEventHandler(dockManager_DockItemClosed);
            dockManager.DockItemClosing += new DockItemCancelEventHandler(dockManager_DockItemClosing);
        }

        /// <summary>
        /// Only forms that disallow multiple instances are recorded by UID; forms that allow
        /// several copies are never listed in CurrActiveForms.
        /// </summary>
        private void AddToObjectContainer(BaseControl vForm)
        {
            if (!vForm.AllowMultipleInstance)
                CurrActiveForms.Add(Convert.ToString(vForm.UID));
        }
        /// <summary>
        /// Generates the form.
        /// </summary>
        /// <param name="vForm">The v form.</param>
        public void GenerateForm(BaseControl vForm,string UID)
        {
            try
            {
                // When this is the first tab, the quick-launch area and setting button are hidden
                // and RemoveWallPaper is called; CloseAllForms reverses this.
                if (MDIContainer.Items.Count==0)
                {
                    layQuickLau.Visibility = btnSetting.Visibility = System.Windows.Visibility.Collapsed;
                    RemoveWallPaper();
                }
                vForm.UID = UID;
                // The tab stores the form's Title as its customization caption and its TitleHint
                // as the visible caption.
                DocumentPanel vTab = new DocumentPanel() { CustomizationCaption = vForm.Title, Caption = vForm.TitleHint };
                this.bFormName.Text = vForm.Title;
                // The form keeps a reference back to this page through MDI.
                vForm.MDI = this;
                vTab.Content = vForm;
                // ImmediatelyRemove takes the panel out of the layout when it closes instead of
                // keeping it hidden.
                vTab.ClosingBehavior = ClosingBehavior.ImmediatelyRemove;
                vTab.FloatOnDoubleClick = true;
                vTab.ShowPinButton = true;
                vTab.ShowRestoreButton = true;
                vTab.ShowMinimizeButton = true;
                vTab.ShowMaximizeButton = true;
                vTab.ShowRestoreButton = true;
                vTab.ShowBorder = true;
                vTab.AllowContextMenu = false;
                // A failed add shows the error and then carries on, so the UID is still recorded
                // and the last tab is still selected.
                try
                {
                    MDIContainer.Items.Add(vTab);
                    layQuickLau.Visibility = System.Windows.Visibility.Collapsed;
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Error While Adding New Form", Convert.ToString(ex), MessageBoxButton.OK);
                    if (ex.InnerException != null)
                        MessageBox.Show(ex.InnerException.Message);
                }
               
            
                AddToObjectContainer(vForm);
                // Selects the last tab, which is the one just added when the add succeeded.
                this.MDIContainer.SelectedTabIndex = this.MDIContainer.Items.Count - 1;
                // Opening a form also tears down every settings pane, so they are rebuilt the next
                // time they are shown.
                DisposeCommonControls(true);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        private void AddForm(BaseControl form,string UID)
        {
            // The helper's container is set up once, on the first form added while _ContainerType
            // is still null.
            if (_ContainerType == null)
                _Helper.InitializeContainer();
            form.UID = UID;
            _Helper.AddControl(_ContainerType, form);
        }

        private void AddMenuSearchPanel()
        {
            try
            {
                // The search panel is built only when graphics are enabled, but the keyboard
                // manager is initialized in both cases with whatever MenuSearchPanel holds.
                if (!CurrentCompany.DisableGraphic)
                    InitializeMenuSearchPanel();
                MyKeyBoardManager.Initialize(MDIContainer, WindowNavigator, MenuSearchPanel);
            }
            catch (Exception ex)
            {
                MyMessageHelper.ShowError(ex);
            }
        }

        public void FindAndExecuteMenu()
        {
            // InputBox returns an empty string when cancelled, which matches no prompt and so
            // opens nothing.
            var _MenuName = Interaction.InputBox("Enter Menu Name", "Open Menu", "", -1, -1);
            // The typed name is compared with each cmenuprompt ignoring case through ToUpper, and
            // the first match is taken; e.g. "ledger" matches a prompt "Ledger".
            var vField = FillMenuLevelNameSC.Where(x => x.cmenuprompt.ToUpper() == _MenuName.ToUpper()).FirstOrDefault();
            if (vField != null)
                Execute(vField);
            _MenuName = string.Empty;
            vField = null;
        }

        private void Execute(object vSender)
        {
            // The sender is expected to be a MenuLevelName, from the search list or from
            // FindAndExecuteMenu.
            Model.MenuLevelName vItem = vSender as Model.MenuLevelName;
            if (vItem.MenuName != null)
            {
                // The form name is built as "br" plus MenuName, the same prefix the bar item names
                // in this class carry, and the search panel is hidden only after a form is
                // requested.
                this.GenerateMenuForm("br" + vItem.MenuName, vItem.cmenuprompt, "");
                MenuSearchPanel.HideMenuSearchPanel();
            }
        }

        /// <summary>
        /// Handles the SelectedMenu event of the MenuSearchPanel control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="MenuSelectedEventArgs" /> instance containing the event data.</param>
        private void MenuSearchPanel_SelectedMenu(object sender, MenuSelectedEventArgs e)
        {
            Execute(e.SelectedMenu);
        }

        private void MenuSearchPanel_MyMenuSearchPanelOpened(object sender, MyMenuSearchPanelOpenedArgs e)
        {
            // Each time the panel opens, the list is reset to the full menu, dropping any earlier
            // filter.
            MenuSearchPanel.MenuListBox.ItemsSource = FillSearchMenuNameSC;
        }

        private void TxtSearch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Filters by parent prompt, ignoring case, and keeps matches anywhere in the text;
            // e.g. typing "led" keeps an entry whose parent prompt is "General Ledger".
            MenuSearchPanel.MenuListBox.ItemsSource = FillSearchMenuNameSC.Where(x => x.cmenuParentprompt.ToUpper().Contains(MenuSearchPanel.TxtSearch.Text.ToUpper())).ToList();
        }
        private void MenuSearchPanel_MouseEnter(object sender, MouseEventArgs e)
        {
            // This handler is attached to MouseLeave in InitializeMenuSearchPanel, so leaving the
            // panel restores the full list.
            MenuSearchPanel.MenuListBox.ItemsSource = FillSearchMenuNameSC;
        }

        private void RemovePropSetting()
        {
            // Makes EditValue and Text of TextEdit, DateEdit and ComboBoxEdit bind two-way by
            // default and push to the source on every change rather than on focus loss.
            FrameworkPropertyMetadata PropM = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null,
                                                null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);

            DevExpress.Xpf.Editors.BaseEdit.EditValueProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.TextEdit), PropM);
            // Each override gets its own metadata instance because WPF seals metadata once it is
            // used, and WPF allows metadata to be overridden only once per property and type, so
            // this method may run only once per process.
            FrameworkPropertyMetadata txtPropM = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null,
                                                null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);

            DevExpress.Xpf.Editors.TextEditBase.TextProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.TextEdit), txtPropM);

            FrameworkPropertyMetadata datePropM = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null,
                                                null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);

            DevExpress.Xpf.Editors.BaseEdit.EditValueProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.DateEdit), datePropM);
            FrameworkPropertyMetadata txtDatePropM = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null,
                                                null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);

            DevExpress.Xpf.Editors.TextEditBase.TextProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.DateEdit), txtDatePropM);

            FrameworkPropertyMetadata comboPropM = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null,
                                                null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);

            DevExpress.Xpf.Editors.BaseEdit.EditValueProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.ComboBoxEdit), comboPropM);
            FrameworkPropertyMetadata txtCombropM = new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, null,
                                                null, true, System.Windows.Data.UpdateSourceTrigger.PropertyChanged);

            DevExpress.Xpf.Editors.TextEditBase.TextProperty.OverrideMetadata(typeof(DevExpress.Xpf.Editors.ComboBoxEdit), txtCombropM);
        }

        /// <summary>
        /// Initializes the theme settings.
        /// </summary>
        private void InitializeThemeSettings()
        {
            // Created only once; later calls neither add the pane again nor subscribe the theme
            // events twice.
            if (ThemeSettings == null)
            {
                ThemeSettings = new MyThemeSettings();
                ThemeSettings.BeforeThemeChange += MyThemeSettings_BeforeThemeChange;
                ThemeSettings.AfterThemeChange += MyThemeSettings_AfterThemeChange;
                if (!layctrlTheme.Children.Contains(ThemeSettings))
                    layctrlTheme.Children.Add(ThemeSettings);
            }
        }

        /// <summary>
        /// Initializes the excel style settings.
        /// </summary>
        /// <param name="vBackstageTabItem">The v backstage tab item.</param>
        private void InitializeExcelStyleSettings(BackstageTabItem vBackstageTabItem)
        {
            // A new pane is created only when none exists and a host tab item is given, but
            // Initialize runs on every call while a pane exists.
            if (ExcelSettings == null && vBackstageTabItem != null)
            {
                ExcelSettings = new MyExcelStyleSettings();
                ExcelSettings.ApplyExcelSettings += ExcelSettings_ApplyExcelSettings;
                vBackstageTabItem.ControlPane = (UserControl)ExcelSettings;
            }
            if (ExcelSettings != null)
                ExcelSettings.Initialize();
        }

        /// <summary>
        /// Initializes My settings.
        /// </summary>
        private void InitializeMySettings()
        {
            // Created and attached to tabMySettings only once until DisposeCommonControls clears
            // it.
            if (MySettings == null)
            {
                MySettings = new MyStyleSettings();
                MySettings.BeforeContainerType += MySettings_BeforeContainerType;
                tabMySettings.ControlPane = MySettings;
            }
        }
        /// <summary>
        /// Initializes My report.
        /// </summary>
        private void InitializeMyReport()
        {
            // Created and attached to bckstgMyRptSttngs only once until DisposeCommonControls
            // clears it.
            if (_myreport == null)
            {
                _myreport = new MyReport ();
                bckstgMyRptSttngs.ControlPane = _myreport ;
            }
        }
        /// <summary>
        /// Initializes SettingsPage.
        /// </summary>
        private void InitializeSettingsPage()
        {
            // The setting page is never shown when graphics are disabled or for the single licence
            // value compared here.
            if (CurrentCompany.DisableGraphic || app.lcLicVal == "CSL-000001") return;
            if (mySettingPage == null)
            {
                mySettingPage = new MySettingPage();
                // A Z-index of 5 draws the page above lower-index siblings in the same panel, and
                // the centred transform origin keeps transforms centred on the page.
                mySettingPage.SetValue(Panel.ZIndexProperty, 5);
                mySettingPage.RenderTransformOrigin = new Point(0.5, 0.5);
                mySettingPage.TileLytControl.ItemsSource = null;
                List<MenuTreeSC> _MenuList = null;
                // Only menu tree entries with a non-blank TileTag are handed to the page, as a
                // copy of the filtered list.
                _MenuList = _QuickTile1._Menutree.Where(x => !string.IsNullOrWhiteSpace(x.TileTag)).ToList().copy();
                mySettingPage._MenuList = _MenuList;
                mySettingPage.SetMenu();
                mySettingPage.imgBackground.Source = mySettingPage.imgSettingBackground.Source = Wallpaper.BgWallPaper.ImageSource;
                mySettingPage.clrForeground.Color = ColorFromString(colorToFore);
                mySettingPage.clrTiles.Color = ColorFromString(colorToback);
                mySettingPage.ApplySetting_Click += mySettingPage_ApplySetting_Click;
                mySettingPage.CancelSetting_Click += mySettingPage_CancelSetting_Click;
                stkPnlSettingPage.Children.Add(mySettingPage);
            }
            // Runs on every call, so an existing page is slid in again without being rebuilt.
            ShowHideSettingPage(true);
        }

        /// <summary>
        /// Initializes the MenuSearchPanel.
        /// </summary>
        private void InitializeMenuSearchPanel()
        {
            if (MenuSearchPanel == null)
            {
                MenuSearchPanel = new AppControls.MyMenuSearchPanel();
                MenuSearchPanel.VerticalAlignment = VerticalAlignment.Stretch;
                MenuSearchPanel.HorizontalAlignment = HorizontalAlignment.Right;
                MenuSearchPanel.MouseLeave += MenuSearchPanel_MouseEnter;
                MenuSearchPanel.TxtSearch.EditValueChanged += TxtSearch_EditValueChanged;
                MenuSearchPanel.SelectedMenu += MenuSearchPanel_SelectedMenu;
                MenuSearchPanel.MyMenuSearchPanelOpened += MenuSearchPanel_MyMenuSearchPanelOpened;
                MenuSearchPanel.MenuListBox.ItemsSource = FillSearchMenuNameSC;
                MenuSearchPanel.DataContext = FillSearchMenuNameSC;
                LayoutRoot.Children.Add(MenuSearchPanel);
            }
        }

        void ShowHideSettingPage(bool IsShowSettingPage)
        {
            TranslateTransform translation = null;
            // A fresh TranslateTransform replaces the current render transform, so every slide
            // starts from a known transform.
            if (mySettingPage.RenderTransform != null)
            {
                translation = new TranslateTransform();
                mySettingPage.RenderTransform = translation;
            }
            if (_DoubleAnimationSettingPage == null)
                _DoubleAnimationSettingPage = new DoubleAnimation();
            // Showing slides the page from 450 pixels left of its place to its place, and hiding
            // slides it back out, each over one second.
            _DoubleAnimationSettingPage.From = IsShowSettingPage ? -450 : 0;
            _DoubleAnimationSettingPage.To = IsShowSettingPage ? 0 : -450;
                _DoubleAnimationSettingPage.Duration = TimeSpan.FromSeconds(1);
            if (IsShowSettingPage)
            {
                stkPnlSettingPage.Visibility = Visibility.Visible;
                IsSettingPanelOpen = true;
            }
            else
            {
                // Only a hide attaches the Completed handler, which removes the page once the
                // slide-out ends.
                _DoubleAnimationSettingPage.Completed += _DoubleAnimationSettingPage_Completed;
                IsSettingPanelOpen = false;
            }
            translation.BeginAnimation(TranslateTransform.XProperty, _DoubleAnimationSettingPage);
            translation = null;
        }
        private void _DoubleAnimationSettingPage_Completed(object sender, EventArgs e)
        {
            // If the page was opened again before the slide-out finished, the flag is true and the
            // page is kept.
            if (!IsSettingPanelOpen)
            {
                RemoveSettingPage();
                MemoryMethods.GarbageCollection(this);
            }
        }
        /// <summary>
        /// Detaches the slide animation and the page's buttons, disposes the setting page and
        /// empties its panel.
        /// </summary>
        private void RemoveSettingPage()
        {
            // The Completed handler is detached before the animation is dropped, so a later
            // animation never calls back into a removed page; the page's button handlers are
            // detached before it is disposed for the same reason.
            if (_DoubleAnimationSettingPage != null)
                _DoubleAnimationSettingPage.Completed -= _DoubleAnimationSettingPage_Completed;
            _DoubleAnimationSettingPage = null;
            stkPnlSettingPage.Visibility = Visibility.Hidden;
            mySettingPage.ApplySetting_Click -= mySettingPage_ApplySetting_Click;
            mySettingPage.CancelSetting_Click -= mySettingPage_CancelSetting_Click;
            mySettingPage.Dispose();
            mySettingPage = null;
            stkPnlSettingPage.Children.Clear();
        }
        /// <summary>
        /// Disposes the common controls.
        /// </summary>
        /// <returns></returns>
        private bool DisposeCommonControls(bool IsDisposing)
        {
            try
            {
                // Each pane is torn down only if it exists: events detached, pane disposed, field
                // nulled and its host cleared, so the matching Initialize method builds a new one
                // next time.
                if (ThemeSettings != null)
                {
                    ThemeSettings.BeforeThemeChange -= MyThemeSettings_BeforeThemeChange;
                    ThemeSettings.AfterThemeChange -= MyThemeSettings_AfterThemeChange;
                    ThemeSettings.Dispose();
                    ThemeSettings = null;
                    layctrlTheme.Children.Clear();
                }
                if (ExcelSettings != null)
                {
                    ExcelSettings.Dispose();
                    ExcelSettings.ApplyExcelSettings -= ExcelSettings_ApplyExcelSettings;
                    ExcelSettings = null;
                    MyExcel.ControlPane = null;
                }
                if (MySettings != null)
                {
                    MySettings.Dispose();
                    MySettings.BeforeContainerType -= MySettings_BeforeContainerType;
                    MySettings = null;
                    tabMySettings.ControlPane = null;
                }if (mySettingPage != null)
                {
                    // The flag is cleared before removal so the page's state reads as closed once
                    // it is gone.
                    IsSettingPanelOpen = false;
                    RemoveSettingPage();
                }
                if (_myreport != null)
                {
                    _myreport.Dispose();
                    _myreport = null;
                    bckstgMyRptSttngs.ControlPane = null;
                }
                MemoryMethods.GarbageCollection(this);
            }
            catch (Exception ex)
            {
                // Errors are logged rather than rethrown, so a failure partway leaves the panes
                // after it untouched.
                AppErrorWriter.WriteErrorLog(ex, CurrentUser.Userid, CurrentCompany.FinancialYear);
            }

            // The argument is returned unchanged; the result does not report whether disposal
            // succeeded.
            return IsDisposing;
        }

        #endregion Private Methods

        #region Click Events

        private void imgShortCutMenu_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // The panel is created on first click even when AddMenuSearchPanel skipped it because
            // graphics are disabled.
            if (MyKeyBoardManager.CurrMenuSearchPanel == null)
            {
                InitializeMenuSearchPanel();
                MyKeyBoardManager.CurrMenuSearchPanel = MenuSearchPanel;
            }
            MyKeyBoardManager.CurrMenuSearchPanel.ShowMenuSearchPanel();
        }
        #endregion Click Events

        #region Bar Click Events

        private void brDeleteUtil703_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Opening-balance deletion asks for confirmation inside DelOpBal.
            DelOpBal();
        }
        private void brBrnExit_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Logout asks for confirmation and closes all forms only if the user agrees.
            Logout();
        }

        private void Menu_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                // Every item falls to the default case, so each bar item's name, its content text
                // and an empty string are passed to GenerateMenuForm.
                switch (e.Item.Name)
                {
                    default: this.GenerateMenuForm(e.Item.Name, e.Item.Content.ToString(),""); break;
                }
            }
            catch (Exception ex)
            {
                // The stack trace is shown as the message text with the exception message as the
                // caption; a null item content also ends up here.
                MessageHelper.Show(ex.StackTrace,ex.Message);
            }
        }
        #endregion Bar Click Events

    }
}
