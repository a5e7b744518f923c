/*
 * Shows a dialog that collects a header, width, data type and summary choice, then adds a new
 * unbound column to the supplied DevExpress grid. On OK, the input is validated, a GridColumn is
 * built with a generated field name and added to the grid, and the grid's expression editor is
 * opened for it. Optionally, a Sum total summary is attached to that column. The Yes and No
 * summary checkboxes are kept mutually exclusive, and the data type combo sets their defaults. The
 * dialog hides instead of closing, so the created column and the Summary flag can still be read
 * afterwards.
 */
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for UnboundColumn.xaml
    /// </summary>
    public partial class UnboundColumn : DevExpress.Xpf.Core.DXWindow
    {
        // storage of unbound column in gridControl
        public GridColumn unboundColumn { get; set; }
        /// <summary>
        /// Grid that receives the new column and summary; only the one-argument constructor sets
        /// it.
        /// </summary>
        public GridControl grControl { get; set; }
        /// <summary>
        /// Records whether a total summary was added on the last successful OK.
        /// </summary>
        public bool Summary { get; set; }

        /// <summary>
        /// Focus is deferred to Loaded so the header box gets it once the window is actually shown.
        /// </summary>
        public UnboundColumn(GridControl grControl)
        {
            InitializeComponent();
            this.grControl = grControl;
            Loaded += UnboundColumn_Loaded;
        }

        /// <summary>
        /// Leaves grControl unset, and the Loaded handler is not attached.
        /// </summary>
        public UnboundColumn()
        {
            InitializeComponent();
            Text_colHeader.Focus();
        }

        private void UnboundColumn_Loaded(object sender, RoutedEventArgs e)
        {
            Text_colHeader.Focus();
        }
        /// <summary>
        /// Btn Ok Click = Create unboundcolumn in gridControl
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnUnBndOk_Click(object sender, RoutedEventArgs e)
        {
            // Each failed check shows a message and returns before anything touches the grid.
            if (String.IsNullOrEmpty(Text_colHeader.Text))
            {
                ErrorWindow.Result result = AppControls.MessageHelper.Show("Missing Unbound Column Header"); return;
            }
            double width = 0;
            // TryParse rejects empty or non-numeric text, for example "abc".
            if (!double.TryParse(Text_width.Text, out width))
            {
                ErrorWindow.Result result = AppControls.MessageHelper.Show("Invalid Width Field, must be a number >= 80"); return;
            }
            // A value that parses but is too small is still rejected; "75" fails here, while "120"
            // passes.
            if (width < 80)
            {
                ErrorWindow.Result result = AppControls.MessageHelper.Show("Invalid Width Field, must be a number >= 80");
                return;
            }
            Random rand = new Random();
            // Next(0, 1000) gives 0 to 999, so the field name ranges from "B0" to "B999".
            int rndNumber = rand.Next(0, 1000);

            // create column in grdTable
            GridColumn gridCol = new GridColumn();
            // For example, rndNumber 42 gives FieldName "B42", and the summary below must use the
            // same name to attach to this column.
            gridCol.FieldName = "B" + rndNumber.ToString();
            gridCol.Header = Text_colHeader.Text;
            gridCol.EditSettings = new TextEditSettings();
            // Indexes follow the combo order: 0 Integer, 1 Decimal, 2 DateTime, 3 String; any
            // other index leaves UnboundType and DisplayFormat unset.
            switch (cbcDataType.SelectedIndex)
            {
                case 0:
                    gridCol.EditSettings.DisplayFormat = "n";
                    gridCol.UnboundType = UnboundColumnType.Integer;
                    break;
                case 1:
                    gridCol.EditSettings.DisplayFormat = "c";
                    gridCol.UnboundType = UnboundColumnType.Decimal;
                    break;
                case 2:
                    gridCol.UnboundType = UnboundColumnType.DateTime;
                    gridCol.EditSettings.DisplayFormat = "p";
                    break;
                case 3:
                    gridCol.UnboundType = UnboundColumnType.String;
                    break;
                default:
                    break;
            }

            gridCol.Width = width;
            // Allow and force Unbound Column Expression to come up
            gridCol.AllowUnboundExpressionEditor = true;
            // Add this column to Grid 
            grControl.Columns.Add(gridCol);
            // Force Pop up Expression Editor
            try
            {
                // The column must already be in Columns before the editor is opened for it.
                grControl.View.ShowUnboundExpressionEditor(gridCol);
            }
            catch (Exception grE)
            {
                // Errors from the editor are only reported, and column setup continues afterwards.
                MessageBoxResult result = MessageBox.Show(grE.Message + " StackTrace = " + grE.StackTrace);
            }

            gridCol.HorizontalHeaderContentAlignment = HorizontalAlignment.Center;
            gridCol.FilterPopupMode = FilterPopupMode.CheckedList;
            gridCol.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            // Store column in Parent UnboundColumn object
            this.unboundColumn = gridCol;

            // IsChecked is a nullable bool, so an indeterminate state counts as no summary.
            Summary = (chkSummaryYes.IsChecked == true);
            if (Summary)
            {
                // Turning on the footer is needed for the total summary to be visible.
                grControl.View.ShowTotalSummary = true;
                var gridSummaryItem = new GridSummaryItem();
                gridSummaryItem.FieldName = "B" + rndNumber.ToString();
                gridSummaryItem.SummaryType = SummaryItemType.Sum;
                gridSummaryItem.ShowInColumn = "B" + rndNumber.ToString();
                gridSummaryItem.DisplayFormat = "c";
                grControl.TotalSummary.Add(gridSummaryItem);
            }
            // Hide keeps the window instance alive so unboundColumn and Summary remain available
            // to the caller.
            this.Hide();
        }
        /// <summary>
        /// Set summary options according to ComboBox selected type
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cbcDataType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Numeric types (0, 1) default to a summary and let the user change it; DateTime and
            // String (2, 3) force no summary and lock both boxes. Setting IsChecked here also
            // triggers the checkbox handlers below.
            switch (cbcDataType.SelectedIndex)
            {
                case 0:
                    chkSummaryYes.IsChecked = true;
                    chkSummaryNo.IsChecked = false;
                    chkSummaryNo.IsEnabled = true;
                    chkSummaryYes.IsEnabled = true;
                    break;
                case 1:
                    chkSummaryYes.IsChecked = true;
                    chkSummaryNo.IsChecked = false;
                    chkSummaryNo.IsEnabled = true;
                    chkSummaryYes.IsEnabled = true;
                    break;
                case 2:
                    chkSummaryYes.IsChecked = false;
                    chkSummaryNo.IsChecked = true;
                    chkSummaryNo.IsEnabled = false;
                    chkSummaryYes.IsEnabled = false;
                    break;
                case 3:
                    chkSummaryYes.IsChecked = false;
                    chkSummaryNo.IsChecked = true;
                    chkSummaryNo.IsEnabled = false;
                    chkSummaryYes.IsEnabled = false;
                    break;
                default:
                    break;
            }
        }
        /// <summary>
        /// Btn unbound column cancel selected
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnUnBndCancel_Click(object sender, RoutedEventArgs e)
        {
            // Cancel leaves the grid untouched, and unboundColumn keeps whatever value it already
            // had.
            this.Hide();
        }
        /// <summary>
        /// summary in column selected
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkSummaryYes_Checked(object sender, RoutedEventArgs e)
        {
            // Checking one box clears the other, which fires the other's Unchecked handler; that
            // handler sets this box checked again, which it already is, so the chain stops.
            if (chkSummaryYes.IsChecked == true)
            {
                chkSummaryNo.IsChecked = false;
            }
        }
        /// <summary>
        /// don't show summary selected
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkSummaryNo_Checked(object sender, RoutedEventArgs e)
        {
            if (chkSummaryNo.IsChecked == true)
            {
                chkSummaryYes.IsChecked = false;
            }
        }
        /// <summary>
        /// summary in column unselected
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkSummaryYes_Unchecked(object sender, RoutedEventArgs e)
        {
            // Unchecking either box checks the other, so after any change exactly one of the two
            // stays checked.
            chkSummaryNo.IsChecked = true;
        }
        /// <summary>
        /// don't show summary unselected
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkSummaryNo_Unchecked(object sender, RoutedEventArgs e)
        {
            chkSummaryYes.IsChecked = true;
        }
        /// <summary>
        /// key down on data type combo: space opens the popup
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void cboDataType_KeyDown(object sender, KeyEventArgs e)
        {
            // Lets keyboard users open the data type list with Space.
            if (e.Key == Key.Space) cbcDataType.ShowPopup();
        }
    }
}
