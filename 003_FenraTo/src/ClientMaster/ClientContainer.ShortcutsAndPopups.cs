/*
 * Runs the client master screen's popups, shortcut help, role-based CRUD buttons and keyboard
 * shortcuts. ShortCutBind fills the shortcut help grid and disables Add, Edit and Delete. It then
 * creates a new master proxy and asks it for the role flags, which
 * _ClientProxy_getClientMaxCountCompleted uses to turn those buttons back on. The terminal code
 * lookup callback copies the PAN of the first returned client and passes that client's code on to
 * getClDetails. Form_Keydown shares the _CtrlPressed flag across key events: F6 and F7 move focus
 * into the details panel, and digits after Ctrl zoom the grids of the selected brokerage tab.
 */
using System;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using Microsoft.Win32;
using FenraTo.MasterProxy;
using System.Reflection;
using System.Linq.Expressions;
using AppControls;
using System.Linq;
using System.Diagnostics;
using System.Security.Cryptography;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Printing;
using Xceed;
using Model;
namespace FenraTo.ClientMaster
{
    // Summary:
    //     Interaction logic for ClientContainer.xaml
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        #region Methods

        #region Event
        #region Client Service
        private void _ClientProxy_getClientCodeTermcodeCompleted(object sender, FenraTo.MasterProxy.getClientCodeTermcodeCompletedEventArgs e)
        {
            List<Model.getClientDetailsSC> _getClientDetails = new List<Model.getClientDetailsSC>();
            // The loading state ends before the error check, so it clears even when the call
            // failed or returned no rows.
            IsLoading = false;
            // Nothing below runs unless ErrorHandle reports success and Execute then produces the
            // list.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, e.Error, out _getClientDetails))
                {
                    if (_getClientDetails != null && _getClientDetails.Count > 0)
                    {
                        // Only the first row is used and any further rows are ignored.
                        var _getDetailsClient = _getClientDetails[0];
                        ctxtpancardno.Text = _getDetailsClient.CPanCard;
                        // The client code is passed as a string to getClDetails, which carries the
                        // lookup on from the terminal code to the full client details.
                        getClDetails(_getDetailsClient.CClientCode.ToString());
                    }
                    else
                    {
                        // An unknown terminal code clears the box before the message, so the bad
                        // value cannot be reused.
                        seTerminalBOID.Text = string.Empty;
                        MessageHelper.Show("Terminal code does not exist", "Message", seTerminalBOID);
                    }
                }
            }
        }
        #endregion

        #region ComboBox PopupEvents

        #region Family And SubGroup
        private void cbcBranchCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {

            // The selection is checked for null before the explicit cast, so closing the popup
            // with nothing chosen leaves the branch name as it was.
            if (cbcBranchCode.SelectedItem == null) return;
            var _objBranchLoaded = (ClientBranchMasterSC)cbcBranchCode.SelectedItem;
            if (_objBranchLoaded != null)
                txtBranchName.Text = _objBranchLoaded.Branchname;
        }
        private void cbcFamily_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Same pattern as the branch popup: only a chosen ClientFamilyMasterSC fills the
            // family name.
            if (cbcFamily.SelectedItem == null) return;
            var _objFamilyLoaded = (ClientFamilyMasterSC)cbcFamily.SelectedItem;
            if (_objFamilyLoaded != null)
                txtFamilyName.Text = _objFamilyLoaded.Familyname;

        }
        private void Test_Click(object sender, RoutedEventArgs e)
        {
            SaveClick();
        }

        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            // Passes the sender and arguments on unchanged to the shared handler in _static.
            _static.PopupOpened(sender, e);
        }
        #endregion

        #endregion
        #endregion

        private void cnvsLgndBtn1_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            InfoClick();
        }

        private void InfoClick()
        {
            // Both the legend canvas mouse-down and the legend button click come here, so either
            // one shows the shortcut key panel.
            ShowShortcutKeyInfo = true;
        }
        private void cnvsLgndBtn_Click(object sender, RoutedEventArgs e)
        {
            InfoClick();
        }
        #region BindComboData

        private void ShortCutBind()
        {
            // Each row gives the action name, key combination and description. Only the Add, Edit
            // and Delete rows carry a fourth value.
            var _dt = new List<tbllds>();
            _dt.Add(new AppControls.tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add New Record", STr4 = "CLIENTADD" });
            _dt.Add(new AppControls.tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Update Record", STr4 = "CLIENTEDT" });
            _dt.Add(new AppControls.tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Record", STr4 = "CLIENTDEL" });
            _dt.Add(new AppControls.tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel" });
            _dt.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            _dt.Add(new AppControls.tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Record" });
            _dt.Add(new AppControls.tbllds { STr1 = "Zoom", STr2 = "Alt + 1", STr3 = "Normal Brokerage" });
            _dt.Add(new AppControls.tbllds { STr1 = "Zoom", STr2 = "Alt + 2", STr3 = "Delivery Brokerage" });
            _dt.Add(new AppControls.tbllds { STr1 = "Zoom", STr2 = "Alt + 3", STr3 = "Turnover Brokerage" });
            _dt.Add(new AppControls.tbllds { STr1 = "Zoom", STr2 = "Alt + 4", STr3 = "Carry Forward Brokerage" });
            _dt.Add(new AppControls.tbllds { STr1 = "Zoom", STr2 = "Alt + 5", STr3 = "Extra Levies Brokerage" });

            ShortcutKeyInfo.FillGrid(_dt, true);

            // The buttons start disabled and stay that way unless the role reply below enables
            // them.
            EnableCrud(false, false, false);
            // A new proxy replaces any earlier one in _ClientProxy, and the completion handler is
            // attached to this new instance before the call starts.
            _ClientProxy = ServiceFactory.CreateMasterClient();


            _ClientProxy.getClientMaxCountCompleted += new System.EventHandler<FenraTo.MasterProxy.getClientMaxCountCompletedEventArgs>(_ClientProxy_getClientMaxCountCompleted);
            _ClientProxy.getClientMaxCountAsync(null);
        }

        private void EnableCrud(bool Add, bool Edit, bool Delete)
        {
            CRUD.SetEnable(ButtonType.Add, Add);
            CRUD.SetEnable(ButtonType.Edit, Edit);
            CRUD.SetEnable(ButtonType.Delete, Delete);
        }

        private void _ClientProxy_getClientMaxCountCompleted(object sender, getClientMaxCountCompletedEventArgs e)
        {
            // Stays silent on error or when no role flags came back, which leaves all three
            // buttons disabled.
            if (e.Error == null && e.RoleButton != null)
            {
                // At least three flags are needed. Index 0 drives Add, 1 drives Edit and 2 drives
                // Delete, so flags converting to true, false, true enable Add and Delete and leave
                // Edit off.
                if (e.RoleButton.Count > 2)
                    EnableCrud(Convert.ToBoolean(e.RoleButton[0]), Convert.ToBoolean(e.RoleButton[1]), Convert.ToBoolean(e.RoleButton[2]));
            }
        }
        #endregion

        #region Shortcut Key
        private void Form_Keydown(object sender, KeyEventArgs e)
        {
            try
            {
                // Ctrl arms the zoom shortcuts here; each zoom case clears the flag once it fires,
                // so one arming gives one zoom.
                if (e.Key == Key.LeftCtrl || e.Key == Key.RightCtrl) _CtrlPressed = true;
                // F6 expands the details panel and then focuses the client box. BeginInvoke queues
                // the focus call so it runs after this key handler returns.
                if (e.Key == Key.F6)
                {
                    ClientMasterDetails.IsExpanded = true;
                    this.Dispatcher.BeginInvoke(() =>
                     {

                         seClientBOID.Focus();
                     });
                }

                // F7 does the same as F6 but focuses the terminal box.
                if (e.Key == Key.F7)
                {
                    ClientMasterDetails.IsExpanded = true;
                    this.Dispatcher.BeginInvoke(() =>
                     {

                         seTerminalBOID.Focus();
                     });
                }
                // Zooms need the flag armed by an earlier Ctrl press and a selected tab. The tab
                // caption must match one of the strings below exactly.
                if (_CtrlPressed && MDIContainer.SelectedItem != null)
                {
                    if (MDIContainer.SelectedItem.TabCaption == "Jobbing and Delivery Brokerage")
                    {
                        // A negative focused row handle means no data row is focused. Either the
                        // jobbing or the delivery grid having one is enough: D1 opens the first
                        // brokerage zoom and D2 the second.
                        if ((_BrokerageI.grVwJobbing.FocusedRowHandle >= 0 && _BrokerageI.grdJobbing != null) || (_BrokerageI.grVwDelivery.FocusedRowHandle >= 0 && _BrokerageI.grdDelivery != null))
                        {
                            switch (e.Key)
                            {
                                case Key.D1:
                                    _BrokerageI.ShortCutBrokIZoom();
                                    _CtrlPressed = false;
                                    break;
                                case Key.D2:
                                    _BrokerageI.ShortCutBrokIIZoom();
                                    _CtrlPressed = false;
                                    break;
                            }
                        }

                    }
                    else if (MDIContainer.SelectedItem.TabCaption == "Turnover and Carry Forward Brokerage")
                    {
                        // On this tab, D3 zooms the turnover grid and D4 zooms the carry forward
                        // grid. As above, either grid needs a focused data row.
                        if ((_BrokerageII.grvwCarryFwd.FocusedRowHandle >= 0 && _BrokerageII.grdCarryForward != null) || (_BrokerageII.grvwTurnover.FocusedRowHandle >= 0 && _BrokerageII.grdTurnover != null))
                        {
                            switch (e.Key)
                            {
                                case Key.D3:
                                    _BrokerageII.ShortCutTurnZoom();
                                    _CtrlPressed = false;
                                    break;
                                case Key.D4:
                                    _BrokerageII.ShortCutCarryZoom();
                                    _CtrlPressed = false;
                                    break;
                            }
                        }

                    }

                    else if (MDIContainer.SelectedItem.TabCaption == "Extra Brokerage")
                    {
                        // The extra levies grid must have a focused data row before D5 opens its
                        // zoom.
                        if (_BrokerageIII.grvwExtraLevies.FocusedRowHandle >= 0 && _BrokerageIII.grdExtraLevies != null)
                        {
                            switch (e.Key)
                            {
                                case Key.D5:
                                    _BrokerageIII.ShortCutExtraZoom();
                                    _CtrlPressed = false;
                                    break;
                            }
                        }
                    }
                    else
                    {
                        if ((_CtrlPressed && (!seClientBOID.Text.Contains("K") & !seTerminalBOID.Text.Contains("K"))))
                        {
                            switch (e.Key)
                            {
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are logged with their message, stack trace and this method's name and
                // are not rethrown, so a failing shortcut does not break the screen's key
                // handling.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion
    }
}
