/*
 * Displays margin client detail rows in a grid; callers set ItemSource to fill it and read it back
 * as the same list, and Dispose empties it by setting null.
 */
using AppControls;
using Model;
using System.Collections.Generic;
using System.Security.Permissions;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Interaction logic for EquateMargin.xaml
    /// </summary>
    public partial class EquateMargin : BaseControl, IBaseControl
    {
        public List<OdinMarginClientDetails> ItemSource
        {
            // Yields null when the grid has no source or holds one that is not a List of this
            // type, because the as cast fails without throwing.
            get { return grEquateClientDetails.ItemsSource as List<OdinMarginClientDetails>; }
            set
            {
                grEquateClientDetails.ItemsSource = null;
                grEquateClientDetails.ItemsSource = value;
            }
        }

        public EquateMargin()
        {
            InitializeComponent();
        }

        public System.Windows.Controls.Control DefaultFocusableControl { get; }

        public string GetTitle()
        {
            return string.Empty;
        }

        public void Dispose()
        {
            ItemSource = null;
        }
    }
}
