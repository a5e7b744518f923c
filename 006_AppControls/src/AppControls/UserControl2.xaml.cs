using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors.Settings;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for UserControl2.xaml
    /// </summary>
    public partial class UserControl2 : UserControl
    {
        public UserControl2()
        {
            InitializeComponent();
        }

        private void btnTest_Click(object sender, RoutedEventArgs e)
        {
            GridExtensions();
        }

        /// <summary>
        /// Every click adds another column, and each one uses the same FieldName, "UnboundColumn1".
        /// </summary>
        private void GridExtensions()
        {
            try
            {
                var column = new DevExpress.Xpf.Grid.GridColumn();
                column.FieldName = "UnboundColumn1";
                column.Header = "Тестовый";
                column.EditSettings = new TextEditSettings() { DisplayFormat = "c2" };

                // Specifies the type of unbound data for the column.
                column.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
                column.Width = 100;

                // Specifies whether to allow the end user to modify the expression used
                // to calculate unbound column values.
                column.AllowUnboundExpressionEditor = true;
                column.EditSettings = new TextEditSettings();

                // The column is already in the grid when the editor opens. If the editor throws,
                // the column stays in the grid.
                grdCheque.Columns.Add(column);
                try
                {
                    // The inner handler keeps an editor failure separate from a failure while
                    // building the column. It also shows the stack trace, while the outer handler
                    // shows only the message.
                    grdCheque.View.ShowUnboundExpressionEditor(column);

                }

                catch (Exception ex)
                {
                    MessageBoxResult result = MessageBox.Show(ex.Message + ex.StackTrace);
                }

            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }
    }
}
