/*
 * Adds a nested delegate type to the partial ClientInformation control, for handlers that receive
 * a sender object and event arguments; no other members appear in this part.
 */
#region Using Directives
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Resources;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using AppControls;
using FenraTo.MasterProxy;
using System.Windows.Ink;
using System.Windows.Controls.Primitives;

using System.ServiceModel;

using DevExpress.Xpf.Grid;


using Model;

using DevExpress.Printing.Core.Native;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using TalteTra;
#endregion

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientInformation.xaml
    /// </summary>
    public partial class ClientInformation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Has the same parameter shape as the standard EventHandler, so a method written for
        /// EventHandler can be bound to this type too.
        /// </summary>
        public delegate void PanNoVerifiedHandler(object sender, EventArgs e);
    }

}
