/*
 * Attaches handlers to the container's controls: ribbon items, the legend canvas and button, the
 * client, terminal and dummy-client search editors, the branch, family and sub-group combo popups,
 * and the MDI container's tab selection. Form key releases are also routed here. All three combo
 * editors share one popup-opened handler.
 */
using System.Windows;
using AppControls;
using Model;
using System.Windows.Controls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Printing;
using System.Resources;
using DevExpress.Xpf.Controls;
using FenraTo.CustomControl;
using DevExpress.Xpf.Editors;
using System.Windows.Threading;
using System.Windows.Interactivity;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.NavBar;
using FenraTo.ClientMasterInst;
using System.Runtime.CompilerServices;
using DevExpress.Mvvm.Native;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Interaction logic for ClientMasterEntry.xaml
    /// </summary>
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        #region Layout Events

        /// <summary>
        /// Each line uses +=, so a second call would make every handler run twice per event; call
        /// this once per container.
        /// </summary>
        private void ConnectLayoutEvents()
        {
            // The handler is attached to KeyUp, so it runs when a key is released, not when it is
            // pressed.
            this.KeyUp += Form_Keydown;

            biFileNew.ItemClick += biFileNew_ItemClick;
            bbInstitutional.ItemClick += bbInstitutional_ItemClick;
            bbKRAII.ItemClick += bbKRAII_ItemClick;
            bbBrokerageI.ItemClick += bbBrokerageI_ItemClick;
            bbSegmentDetails.ItemClick += bbSegmentDetails_ItemClick;

            cnvsLgndBtn1.MouseLeftButtonDown += cnvsLgndBtn1_MouseLeftButtonDown;
            cnvsLgndBtn.Click += cnvsLgndBtn_Click;

            seClientBOID.SearchClicked += seClientBOID_SearchClicked;
            seClientBOID.LostFocus += seClientBOID_LostFocus;
            seClientBOID.KeyDown += seClientBOID_KeyDown;

            seTerminalBOID.SearchClicked += seTerminalBOID_SearchClicked;
            seTerminalBOID.LostFocus += seTerminalBOID_LostFocus;

            cbcBranchCode.PopupClosed += cbcBranchCode_PopupClosed;
            cbcBranchCode.PopupOpened += PopupOpenedEvent;

            cbcFamily.PopupClosed += cbcFamily_PopupClosed;
            cbcFamily.PopupOpened += PopupOpenedEvent;

            // Closing the sub-group popup goes to the family combo's handler, so a change to that
            // handler affects both editors.
            cbcSubGroup.PopupClosed += cbcFamily_PopupClosed;
            cbcSubGroup.PopupOpened += PopupOpenedEvent;

            seDummyClient.SearchClicked += seDummyClient_SearchClicked;
            seDummyClient.LostFocus += seDummyClient_LostFocus;

            MDIContainer.SelectedItemChanged += MDIContainer_SelectedItemChanged;
        }

        #endregion
    }
}
