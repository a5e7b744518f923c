/*
 * Shows a child window from the Xceed toolkit that hosts a DevExpress grid. Callers set
 * ItemsSource and configure columns and the table view through the exposed properties. They then
 * read the outcome from DialogResult or the WorkDone event: OK gives true and Cancel gives false.
 */
using System.Windows;
using System.Windows.Controls;
using Xceed.Wpf.Toolkit;

namespace AppControls
{
    public partial class SearchWindow : ChildWindow
    {

        #region Declarations
        public delegate void WorkDoneEventHandler(bool completedWork);

        public event WorkDoneEventHandler WorkDone;
        #endregion
        #region --Constructor--
        public SearchWindow()
        {
            InitializeComponent();
        }

        #endregion
        #region --public Properties--
        /// <summary>
        /// Read-only access to the grid instance itself, so callers change it in place rather than
        /// replacing it.
        /// </summary>
        public DevExpress.Xpf.Grid.GridControl GridControl
        {
            get { return this.grdControl; }

        }
        public DevExpress.Xpf.Grid.GridColumnCollection Columns
        {
            get { return this.grdControl.Columns; }
        }

        public DevExpress.Xpf.Grid.TableView TableView
        {
            get { return this.tableView; }
        }

        public object ItemsSource
        {
            get { return this.grdControl.ItemsSource; }
            set { this.grdControl.ItemsSource = value; }
        }
        #endregion
        #region --private Events--
        private void OKButton_Click(object sender, RoutedEventArgs e)
        {
            // DialogResult is set before WorkDone is raised, so handlers already see the result.
            // The null check lets the window close with no subscribers.
            this.DialogResult = true;
            if (WorkDone != null)
                WorkDone(true);
        }

        private void CancelButton_Click(object sender, RoutedEventArgs e)
        {
            // Mirrors OKButton_Click with false, so subscribers can tell the two buttons apart by
            // the bool alone.
            this.DialogResult = false;
            if (WorkDone != null)
                WorkDone(false);
        }
        #endregion
    }
}
