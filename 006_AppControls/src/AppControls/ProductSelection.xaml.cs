/*
 * Lets a host configure a product selection control through plain properties: layout orientation,
 * the selection item's visibility, width and label, the category label and the category combo box
 * width, plus the check box state. Each property reads and writes straight through to a named
 * element from the markup, so the control keeps no state of its own. Only the visibility setter
 * does more than pass the value on.
 */
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for ProductSelection.xaml
    /// </summary>
    public partial class ProductSelection : UserControl
    {
        #region --Constructor--
        public ProductSelection()
        {
            InitializeComponent();
        }
        #endregion

        #region --Properties--

        public Orientation OrientationProductSelection
        {
            get { return this.lytGrpPrdSelect.Orientation; }
            set { this.lytGrpPrdSelect.Orientation = value; }
        }

        public Visibility VisibilityProductSelection
        {
            get { return this.lytItmPrdSelect.Visibility; }
            set
            {
                // Collapsing the selection item also checks the box, so IsCheckProductSelect reads
                // true once the user can no longer see it. Hidden or Visible leave the check state
                // as it was.
                if (value == Visibility.Collapsed)
                {
                    this.chkPrdSlct.IsChecked = true;
                }
                this.lytItmPrdSelect.Visibility = value;
            }
        }

        public double WidthProductSelection
        {
            get { return this.lytItmPrdSelect.Width; }
            set { this.lytItmPrdSelect.Width = value; }
        }

        public bool IsCheckProductSelect
        {
            get { return (bool)this.chkPrdSlct.IsChecked; }
            set { this.chkPrdSlct.IsChecked = value; }
        }

        public string LabelProductSelect
        {
            // The getter returns the label's string form, so a non-string label set in markup
            // comes back as its ToString text.
            get { return this.lytItmPrdSelect.Label.ToString(); }
            set { this.lytItmPrdSelect.Label = value; }
        }

        public string LabelProductCategory
        {
            get { return this.lytItmPrdCat.Label.ToString(); }
            set { this.lytItmPrdCat.Label = value; }
        }

        public double WidthProductCategory
        {
            // This width sizes the combo box itself, whereas WidthProductSelection sizes the whole
            // selection layout item.
            get { return this.cboPrdCat.Width; }
            set { this.cboPrdCat.Width = value; }
        }

        #endregion
    }
}
