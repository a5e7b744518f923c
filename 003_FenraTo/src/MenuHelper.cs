/*
 * Hosts application forms (BaseControl instances) as tabbed document panels inside a DevExpress
 * DockLayoutManager, which it builds and adds to the MenuPage's GrdData grid. _FormCollection
 * records the UID of each opened form, so a single-instance form that is already open gets its tab
 * reselected instead of a duplicate. Closing a tab, or pressing Escape, is routed through a
 * ConfirmationWindow, and a confirmed close removes the UID from the collection. When the last
 * panel closes, the manager is removed from the grid and the page's _ContainerType is reset to
 * null. InitializeContainer must therefore run before AddControl whenever _ContainerType is null,
 * because every other method reaches the document group through LayoutRoot.Items[0].
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls.Primitives;

namespace FenraTo
{
    /// <summary>
    /// Manages the docked document panels of the menu page.
    /// </summary>
    public class MenuHelper
    {
        #region Variables

        private static int PageCount = 0;
        #endregion
        /// <summary>
        /// Gets or sets the _ form collection.
        /// </summary>
        /// <value>
        /// The _ form collection.
        /// </value>
        public List<string> _FormCollection { get; set; }
        /// <summary>
        /// Page that owns the layout manager: its GrdData hosts the manager, _ContainerType holds
        /// it, and bFormName shows the current form title.
        /// </summary>
        MenuPage _Container = null;
        /// <summary>
        /// Holds the panel whose close prompt is showing. It is set when the prompt opens and
        /// cleared only after a confirmed close, so it stays set if the user declines.
        /// </summary>
        private DevExpress.Xpf.Docking.DocumentPanel _ClosingDocumentPanel = null;
        /// <summary>
        /// Initializes a new instance of the <see cref="MenuHelper"/> class.
        /// </summary>
        /// <param name="container">The container.</param>
        public MenuHelper(MenuPage container)
        {
            // For multi-instance forms the same UID can be added more than once, and List.Remove
            // drops only the first occurrence.
            _FormCollection = new List<string>();
            _Container = container;
        }
        /// <summary>
        /// Initializes the container.
        /// </summary>
        public void InitializeContainer()
        {
            // For any other container type nothing is built and _ContainerType keeps its current
            // value.
            if (AppControls.ApplicationSettings.Current.ContainerType == AppControls.ContainerType.DockingPanel)
                _Container._ContainerType = InitializeDocPanel();
        }

        /// <summary>
        /// Is the function open call ?
        /// </summary>
        /// <param name="baseControl"></param>
        /// <returns></returns>
        private bool IsBaseControlActive(AppControls.BaseControl baseControl)
        {
            // A true result means a new panel should be opened. Multi-instance forms always get
            // one, and so do forms with a blank UID, which cannot be tracked.
            if (baseControl.AllowMultipleInstance)
                return true;
            // Example: UID "A" is already in the collection and AllowMultipleInstance is false, so
            // this returns false and AddControl reselects the existing tab.
            return String.IsNullOrWhiteSpace(baseControl.UID) || !(_FormCollection.Contains(baseControl.UID));
        }
        /// <summary>
        /// Initialize The Management Suite
        /// </summary>
        /// <returns></returns>
        private DevExpress.Xpf.Docking.DockLayoutManager InitializeDocPanel()
        {
            // The negative margin extends the manager 5 units beyond its slot at the top and
            // bottom.
            DevExpress.Xpf.Docking.DockLayoutManager objDockLayOutManager = new DevExpress.Xpf.Docking.DockLayoutManager()
            {
                Margin = new System.Windows.Thickness(0, -5, 0, -5)
            };
            // Closing is intercepted for confirmation, Escape closes the active panel, and Closed
            // tears the manager down once no panels remain.
            objDockLayOutManager.DockItemClosing += new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockLayoutManager_DockItemClosing);
            objDockLayOutManager.KeyDown += new System.Windows.Input.KeyEventHandler(dockLayoutManager_KeyDown);
            objDockLayOutManager.DockItemClosed += new DevExpress.Xpf.Docking.Base.DockItemClosedEventHandler(dockLayoutManager_DockItemClosed);
            // The root holds exactly one DocumentGroup, at index 0, which is the position all
            // other methods cast from.
            objDockLayOutManager.LayoutRoot = new DevExpress.Xpf.Docking.LayoutGroup()
            {
                new DevExpress.Xpf.Docking.DocumentGroup()
                {
                    Name = "MDIContainer",
                    AllowDock = true,
                    ClosePageButtonShowMode = DevExpress.Xpf.Docking.ClosePageButtonShowMode.InActiveTabPageAndTabControlHeader,
                    MDIStyle = DevExpress.Xpf.Docking.MDIStyle.Tabbed,
                    AllowActivate = true,
                    AllowFloat = false,
                    AllowMaximize = true,
                    DestroyOnClosingChildren = false,
                    AllowMinimize = true,
                    AllowHide = true,
                    FloatOnDoubleClick = true,
                    ClosingBehavior = DevExpress.Xpf.Docking.ClosingBehavior.ImmediatelyRemove,
                    DestroyContentOnTabSwitching = true,
                    TabHeaderLayoutType = DevExpress.Xpf.Layout.Core.TabHeaderLayoutType.MultiLine,
                    SelectedTabIndex = 0
                }
            };
            // Adding the manager to the grid makes it visible. CloseAllForms, DisposeContainer and
            // the Closed handler remove it again.
            _Container.GrdData.Children.Add(objDockLayOutManager);
            return objDockLayOutManager;

        }

        /// <summary>
        /// Adds the control to the Document Panel
        /// </summary>
        /// <param name="DockLayoutManager"></param>
        /// <param name="vForm"></param>
        public void AddControl(DevExpress.Xpf.Docking.DockLayoutManager DockLayoutManager, AppControls.BaseControl vForm)
        {
            DevExpress.Xpf.Docking.DocumentGroup objDocGroup = DockLayoutManager.LayoutRoot.Items[0] as DevExpress.Xpf.Docking.DocumentGroup;
            if (!IsBaseControlActive(vForm))
            {
                // The single-instance form is already open, so its tab is brought to the front
                // instead of opening a duplicate.
                SelectForm(DockLayoutManager, vForm.UID);
            }
            else
            {
                DevExpress.Xpf.Docking.DocumentPanel objLayoutPanelX = new DevExpress.Xpf.Docking.DocumentPanel()
                {
                    CustomizationCaption = vForm.Title,
                    Caption = vForm.Title
                };

                // The page header shows the title of the most recently opened form.
                _Container.bFormName.Text = vForm.Title;
                objLayoutPanelX.Content = vForm;
                objLayoutPanelX.ClosingBehavior = DevExpress.Xpf.Docking.ClosingBehavior.ImmediatelyRemove;
                objLayoutPanelX.FloatOnDoubleClick = true;
                objLayoutPanelX.ShowPinButton = true;
                objLayoutPanelX.ShowRestoreButton = true;
                objLayoutPanelX.ShowMinimizeButton = true;
                objLayoutPanelX.ShowMaximizeButton = true;
                objLayoutPanelX.ShowRestoreButton = true;
                objLayoutPanelX.ShowBorder = true;
                try
                {
                    objDocGroup.Items.Add(objLayoutPanelX);
                    // The UID is recorded only after the panel is added. If Add throws, the form
                    // is not tracked and can be opened again.
                    _FormCollection.Add(vForm.UID); //Added Form Control Collection to find the available Form in the DocumentPanel
                }
                catch (Exception ex)
                {
                    // The fixed text goes in the message body and the full exception text goes in
                    // the caption argument.
                    System.Windows.MessageBox.Show("Error While Adding New Form", Convert.ToString(ex), System.Windows.MessageBoxButton.OK);
                    if (ex.InnerException != null)
                        System.Windows.MessageBox.Show(ex.InnerException.Message);
                }
                // Selects the last tab, which is the new panel when Add succeeded. For example,
                // with 3 items the index becomes 2. This also runs after a failed Add.
                objDocGroup.SelectedTabIndex = objDocGroup.Items.Count - 1;
            }

        }
        /// <summary>
        /// Is Contains Child Global Layout Manager
        /// </summary>
        /// <param name="DockLayoutManager"></param>
        /// <returns></returns>
        public bool IsContainesChild(DevExpress.Xpf.Docking.DockLayoutManager DockLayoutManager)
        {
            DevExpress.Xpf.Docking.DocumentGroup objDocGroup = DockLayoutManager.LayoutRoot.Items[0] as DevExpress.Xpf.Docking.DocumentGroup;
            // Counts items of any type in the group, not only document panels.
            if (objDocGroup.Items.Count > 0)
                return true;
            else
                return false;
        }
        /// <summary>
        /// Closes the all forms.
        /// </summary>
        /// <param name="DockLayoutManager">The dock layout manager.</param>
        public void CloseAllForms(DevExpress.Xpf.Docking.DockLayoutManager DockLayoutManager)
        {
            DevExpress.Xpf.Docking.DocumentGroup objDocGroup = DockLayoutManager.LayoutRoot.Items[0] as DevExpress.Xpf.Docking.DocumentGroup;
            // Panels are removed directly, without any confirmation prompt.
            objDocGroup.Items.Clear();
            _FormCollection = new System.Collections.Generic.List<string>();
            // With the manager detached and _ContainerType null, InitializeContainer must run
            // again before the next AddControl.
            _Container.GrdData.Children.Remove(DockLayoutManager);
            _Container._ContainerType = null;
        }
        /// <summary>
        /// Selects the form.
        /// </summary>
        /// <param name="DockLayoutManager">The dock layout manager.</param>
        /// <param name="vUID">The v UID.</param>
        public void SelectForm(DevExpress.Xpf.Docking.DockLayoutManager DockLayoutManager, string vUID)
        {
            try
            {
                DevExpress.Xpf.Docking.DocumentGroup objDocGroup = DockLayoutManager.LayoutRoot.Items[0] as DevExpress.Xpf.Docking.DocumentGroup;
                // Starts at -1 so that a match on the first panel gives index 0. Only
                // DocumentPanel items are counted; for example, a match on the third panel gives
                // 2.
                int vCount = -1;
                DevExpress.Xpf.Docking.BaseLayoutItem vBaseLayout = null;
                foreach (DevExpress.Xpf.Docking.DocumentPanel objItem in objDocGroup.Items.OfType<DevExpress.Xpf.Docking.DocumentPanel>())
                {
                    vCount++;
                    // If a panel's content is not a BaseControl, the member access throws
                    // NullReferenceException, which the catch below shows as a message.
                    string vID = Convert.ToString((objItem.Content as AppControls.BaseControl).UID);

                    // String.Equals on two strings compares ordinally and is case-sensitive.
                    if (String.Equals(vID, vUID))
                    {
                        vBaseLayout = objItem;
                        break;
                    }
                }
                // When no panel has the UID, a message is shown and the current selection is left
                // as it is.
                if (vBaseLayout == null)
                    System.Windows.MessageBox.Show("Error : Cannot find this form");
                else
                {
                    DockLayoutManager.ActiveMDIItem = vBaseLayout;
                    objDocGroup.SelectedTabIndex = vCount;
                }
            }
            catch (Exception ex)
            {
                System.Windows.MessageBox.Show(ex.Message);
            }
        }
        /// <summary>
        /// Disposes the container.
        /// </summary>
        /// <param name="DockLayoutManager">The dock layout manager.</param>
        public void DisposeContainer(DevExpress.Xpf.Docking.DockLayoutManager DockLayoutManager)
        {
            // Unlike CloseAllForms, this leaves the panels, _FormCollection and _ContainerType
            // unchanged.
            _Container.GrdData.Children.Remove(DockLayoutManager);
        }
        /// <summary>
        /// Closes the dock lay.
        /// </summary>
        /// <param name="sender">The sender.</param>
        public void CloseDockLay(DevExpress.Xpf.Docking.DockLayoutManager sender)
        {
            DevExpress.Xpf.Docking.DocumentGroup objDocGroup = sender.LayoutRoot.Items[0] as DevExpress.Xpf.Docking.DocumentGroup;
            // Acts only when the active dock item is a DocumentPanel; otherwise Escape does
            // nothing.
            DevExpress.Xpf.Docking.DocumentPanel objDocPanel = sender.ActiveDockItem as DevExpress.Xpf.Docking.DocumentPanel;
            if (objDocPanel != null)
            {
                _ClosingDocumentPanel = objDocPanel;
                ConfirmationWindow objConfirmationWindow = new ConfirmationWindow("Would you like to close the Window ?", "Confirmation Window");
                // The panel is closed only in this callback, after the user answers. A false
                // answer leaves the panel open and its UID tracked.
                objConfirmationWindow.WorkDone += (paraFlag) =>
                {
                    if (paraFlag)
                    {
                        AppControls.BaseControl vBaseControl = objDocPanel.Content as AppControls.BaseControl;
                        // The closing handler is detached while Closed is set, so this close does
                        // not route back into the confirmation prompt. It is reattached
                        // afterwards.
                        sender.DockItemClosing -= dockLayoutManager_DockItemClosing;
                        if (vBaseControl != null)
                        {
                            _FormCollection.Remove(vBaseControl.UID);
                        }
                        objDocPanel.Closed = true;
                        // Clearing Content releases the form from the panel once its UID has been
                        // dropped from the collection.
                        objDocPanel.Content = null;
                        _ClosingDocumentPanel = null;
                        sender.DockItemClosing += dockLayoutManager_DockItemClosing;
                    }
                };
                objConfirmationWindow.Show();
            }
        }
        /// <summary>
        /// Docks the layout manager_ key down.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="System.Windows.Input.KeyEventArgs"/> instance containing the event data.</param>
        private void dockLayoutManager_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Escape pressed anywhere inside the manager asks to close the active document panel.
            if (e.Key == System.Windows.Input.Key.Escape)
            {
                CloseDockLay((DevExpress.Xpf.Docking.DockLayoutManager)sender);
            }
        }
        /// <summary>
        /// Docks the layout manager_ dock item closing.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Docking.Base.ItemCancelEventArgs"/> instance containing the event data.</param>
        private void dockLayoutManager_DockItemClosing(object sender, DevExpress.Xpf.Docking.Base.ItemCancelEventArgs e)
        {
            DevExpress.Xpf.Docking.DockLayoutManager objDockLayOutManager = sender as DevExpress.Xpf.Docking.DockLayoutManager;
            DevExpress.Xpf.Docking.DocumentGroup objDocGroup = objDockLayOutManager.LayoutRoot.Items[0] as DevExpress.Xpf.Docking.DocumentGroup;
            DevExpress.Xpf.Docking.DocumentPanel objDocPanel = e.Item as DevExpress.Xpf.Docking.DocumentPanel;
            if (objDocPanel != null)
            {
                // Every document panel close is cancelled here and carried out only in the
                // confirmation callback, which repeats the steps of CloseDockLay. Items that are
                // not DocumentPanels close without a prompt.
                e.Cancel = true;

                _ClosingDocumentPanel = objDocPanel;
                ConfirmationWindow objConfirmationWindow = new ConfirmationWindow("Would you like to close the Window ?", "Confirmation Window");
                objConfirmationWindow.WorkDone += (paraFlag) =>
                {
                    if (paraFlag)
                    {
                        AppControls.BaseControl vBaseControl = objDocPanel.Content as AppControls.BaseControl;
                        objDockLayOutManager.DockItemClosing -= dockLayoutManager_DockItemClosing;
                        if (vBaseControl != null)
                        {
                            _FormCollection.Remove(vBaseControl.UID);
                        }
                        objDocPanel.Closed = true;
                        objDocPanel.Content = null;
                        _ClosingDocumentPanel = null;
                        objDockLayOutManager.DockItemClosing += dockLayoutManager_DockItemClosing;
                    }
                };
                objConfirmationWindow.Show();
            }
        }


        /// <summary>
        /// Docks the layout manager_ dock item closed.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Docking.Base.DockItemClosedEventArgs"/> instance containing the event data.</param>
        void dockLayoutManager_DockItemClosed(object sender, DevExpress.Xpf.Docking.Base.DockItemClosedEventArgs e)
        {
            DevExpress.Xpf.Docking.DockLayoutManager objDockLayoutManager = sender as DevExpress.Xpf.Docking.DockLayoutManager;
            DevExpress.Xpf.Docking.DocumentGroup objDocGroup = objDockLayoutManager.LayoutRoot.Items[0] as DevExpress.Xpf.Docking.DocumentGroup;
            // Once the group is empty, the manager is detached, _ContainerType is reset and the
            // header returns to its default title, so the next form needs InitializeContainer
            // first.
            if (objDocGroup.Items.Count == 0)
            {
                _Container.GrdData.Children.Remove(objDockLayoutManager);
                _Container._ContainerType = null;
                _Container.bFormName.Text = "LD - Keystone";
            }
        }
    }
}
