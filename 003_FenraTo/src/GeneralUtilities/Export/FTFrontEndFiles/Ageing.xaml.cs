/*
 * Shows ageing records in a grid that callers fill or replace by setting ItemSource, and Dispose
 * empties the grid by setting it to null.
 */
using AppControls;
using Model;
using System.Collections.Generic;
using System.Security.Permissions;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Interaction logic for Ageing.xaml
    /// </summary>
    public partial class Ageing : BaseControl, IBaseControl
    {
        public List<Model.Ageing> ItemSource
        {
            get { return grAgeing.ItemsSource as List<Model.Ageing>; }
            set
            {
                // Clearing first makes the grid rebind even when the same list instance is
                // assigned again, since a plain List raises no change notifications.
                grAgeing.ItemsSource = null;
                grAgeing.ItemsSource = value;
            }
        }

        public Ageing()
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
