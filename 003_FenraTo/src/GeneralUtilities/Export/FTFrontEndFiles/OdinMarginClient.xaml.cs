/*
 * Shows a list of OdinMarginClientDetails rows in the grClientDetails grid; assigning ItemSource
 * rebinds the grid, and Dispose clears it.
 */
using System.Collections.Generic;
using System.Windows.Controls;
using Model;
using AppControls;
using System.Windows;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Interaction logic for OdinMarginClient.xaml
    /// </summary>
    public partial class OdinMarginClient : BaseControl, IBaseControl
    {
        /// <summary>
        /// The setter clears ItemsSource before assigning, so setting the same list instance again
        /// still reloads the grid; the getter returns null when the grid holds any other collection
        /// type.
        /// </summary>
        public List<OdinMarginClientDetails> ItemSource { get { return ((DataControlBase)grClientDetails).ItemsSource as List<OdinMarginClientDetails>; } set { ((DataControlBase)grClientDetails).ItemsSource = null; ((DataControlBase)grClientDetails).ItemsSource = value; } }

        public OdinMarginClient()
        {
            InitializeComponent();
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public string GetTitle() { return string.Empty; }

        /// <summary>
        /// Goes through the ItemSource setter, leaving the grid unbound.
        /// </summary>
        public void Dispose() { ItemSource = null; }
    }
}
