/*
 * Code-behind for a control whose constructor builds its XAML-defined content. GetTitle returns a
 * fixed title, DefaultFocusableControl yields null, and the remaining methods have empty bodies,
 * so calling them changes no state.
 */
#region Using Directives
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.MasterProxy;
using Model;
using System.Drawing.Printing;
using DevExpress.Xpf.Grid;
using Microsoft.Win32;
using System.Resources;
using String = System.String;
using TalteTra;
using System.Net.Mail;
using System.Timers;
#endregion
namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for Debarredentities.xaml
    /// </summary>
    public partial class Derivatives : BaseControl, IBaseControl
    {
        /// <summary>
        /// Initializes a new instance of the Derivatives class.
        /// </summary>
        public Derivatives()
        {
            // Creates the elements declared in the markup, so it has to run before any named
            // element is touched.
            InitializeComponent();
        }

        /// <summary>
        /// Both arguments are ignored, so no record is loaded.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
           
        }


        private void _MasterProxy_getKRADetailsICompleted(object sender, FenraTo.MasterProxy.getKRADetailsICompletedEventArgs e)
        {
        }
        public string GetTitle()
        {
            // The title is constant and does not depend on any loaded record.
            return "Derivatives";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                // Null means no control is named to receive initial focus.
                return null;
            }
        }

        public void Dispose()
        {
        }
        public void IntializeCRUD()
        {
        }
    }

}
