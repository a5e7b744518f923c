/*
 * Lists export error records in a grid, bound through ItemSource with the same clear-then-assign
 * step as the other export views, and GetTitle supplies no title text.
 */
using AppControls;
using Model;
using System.Collections.Generic;
using System.Security.Permissions;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Interaction logic for ErrorStatus.xaml
    /// </summary>
    public partial class ErrorStatus : BaseControl, IBaseControl
    {
        public List<OdinExportError> ItemSource
        {
            get { return grErrorStatus.ItemsSource as List<OdinExportError>; }
            set
            {
                grErrorStatus.ItemsSource = null;
                grErrorStatus.ItemsSource = value;
            }
        }

        public ErrorStatus()
        {
            InitializeComponent();
        }

        public System.Windows.Controls.Control DefaultFocusableControl { get; }

        public string GetTitle()
        {
            return string.Empty;
        }

        /// <summary>
        /// Unbinding on dispose makes the grid drop its reference to the caller's error list.
        /// </summary>
        public void Dispose()
        {
            ItemSource = null;
        }
    }
}
