/*
 * Supplies DevExpress expression editor event arguments whose ExpressionEditorControl property
 * builds a custom editor for the event's column: ExpressionEditorCreatedEventArgs builds a
 * MyExpressionEditor from any column info, and MyExpressionEditorCreatedEventArgs builds an
 * EvraNex.MyExpressionEditorControl from a grid column.
 */
using DevExpress.Xpf.Grid;

namespace AppControls
{
    internal class MyExpressionEditor : DevExpress.Xpf.Editors.ExpressionEditor.ExpressionEditorControl
    {
        public MyExpressionEditor(DevExpress.Data.IDataColumnInfo column) : base(column) { }
        public DevExpress.Xpf.Grid.ColumnBase UnBoundColumn { get; set; }

    }

    internal class ExpressionEditorCreatedEventArgs : DevExpress.Xpf.Editors.ExpressionEditor.ExpressionEditorCreatedEventArgsBase
    {

        internal ExpressionEditorCreatedEventArgs(System.Windows.RoutedEvent id, DevExpress.Data.IDataColumnInfo column, DevExpress.Data.Controls.ExpressionEditor.ExpressionEditorContext context = null)
            : base(id, column, context)
        {
        }
        public override DevExpress.Xpf.Editors.ExpressionEditor.ExpressionEditorControl ExpressionEditorControl
        {
            // Builds a new editor on each read, so callers that need the same instance must keep
            // the first one.
            get { return new MyExpressionEditor(Column); }
        }
    }

    /// <summary>
    /// The event arguments EvraNex.ShowUnboundExpressionEditor raises; written from that caller,
    /// which casts ExpressionEditorControl to EvraNex.MyExpressionEditorControl.
    /// </summary>
    internal class MyExpressionEditorCreatedEventArgs : DevExpress.Xpf.Editors.ExpressionEditor.ExpressionEditorCreatedEventArgsBase
    {
        internal MyExpressionEditorCreatedEventArgs(System.Windows.RoutedEvent id, DevExpress.Xpf.Grid.ColumnBase column, DevExpress.Data.Controls.ExpressionEditor.ExpressionEditorContext context = null)
            : base(id, column, context)
        {
        }

        public override DevExpress.Xpf.Editors.ExpressionEditor.ExpressionEditorControl ExpressionEditorControl
        {
            // The cast holds because the constructor only accepts a ColumnBase; a new control is
            // built on each read.
            get { return new EvraNex.MyExpressionEditorControl((DevExpress.Xpf.Grid.ColumnBase)Column); }
        }
    }

}
