/*
 * A spin editor that, inside a grid column header, makes Tab move focus to the spin editor in the
 * next visible column's header, wrapping to the first column after the last. Outside a column
 * header, Tab focuses NextFocusElementSpin when one is set.
 */
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System.Windows;
using System.Windows.Input;

namespace AppControls
{
    public class MySpin : SpinEdit
    {
        public MySpin()
        {
            this.KeyDown += new KeyEventHandler(MySpin_KeyDown);
        }

        public static readonly DependencyProperty NextFocusElementSpinProperty = DependencyProperty.Register(
           "NextFocusElementSpin", typeof(System.Windows.Controls.Control), typeof(MySpin));
        public System.Windows.Controls.Control NextFocusElementSpin
        {
            get { return (System.Windows.Controls.Control)GetValue(NextFocusElementSpinProperty); }
            set { SetValue(NextFocusElementSpinProperty, value); }
        }

        private void MySpin_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
            {
                GridColumnHeader columnHeaderElement = DevExpress.Xpf.Core.Native.LayoutHelper.FindParentObject<GridColumnHeader>(this);
                if (columnHeaderElement != null)
                {
                    GridColumn vGridColumn = (GridColumn)columnHeaderElement.DataContext;
                    TableView pTableView = (TableView)vGridColumn.View;
                    // Wraps with modulo: with 4 visible columns, the column at index 3 moves to (3
                    // + 1) % 4 = 0.
                    GridColumn newColumn = pTableView.VisibleColumns[(vGridColumn.VisibleIndex + 1) % pTableView.VisibleColumns.Count];

                    var columnHeader = DevExpress.Xpf.Core.Native.LayoutHelper.FindElement(pTableView,
                                                    x => (x is GridColumnHeader)
                                                        && x.DataContext == newColumn) as GridColumnHeader;

                    // If the next header or its spin editor is not found, the key is left
                    // unhandled so normal Tab navigation runs.
                    if (columnHeader == null)
                        return;

                    var columnSumEdits = DevExpress.Xpf.Core.Native.LayoutHelper.FindElement(columnHeader,
                                                            x => x is SpinEdit) as SpinEdit;

                    if (columnSumEdits != null)
                    {
                        columnSumEdits.Focus();
                        // Marks the key handled so default Tab navigation does not move focus away
                        // from the editor just focused.
                        e.Handled = true;
                    }
                }
                else if (NextFocusElementSpin != null)
                {
                    var vFocused = NextFocusElementSpin.Focus();

                }
            }
        }
    }
}
