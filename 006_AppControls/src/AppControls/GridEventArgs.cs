/*
 * Event argument classes raised around grids and search panels: row search results, panel open and
 * close, row state changes, deletions, report generation, header check boxes and previewed key
 * presses. Each one stores its constructor values in settable properties and has no logic of its
 * own. Some add Cancel or Handled flags that handlers write and that any code holding the same
 * instance can read after the handlers return.
 */
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using System.Collections.Generic;
using System.Windows.Input;

namespace AppControls
{
    /// <summary>
    /// Bundles the selected row, the whole item source and an identity object, all untyped, so
    /// handlers can tell which search produced the result.
    /// </summary>
    public class RowSearchedArgs : System.EventArgs
    {
        public RowSearchedArgs(object GridSelectedItem, object ItemSource, object Identity)
        {
            this.GridSelectedItem = GridSelectedItem;
            this.Identity = Identity;
            this.ItemSource = ItemSource;
        }

        private object _gridSelectedItem;
        public object GridSelectedItem
        {
            get { return _gridSelectedItem; }
            set { _gridSelectedItem = value; }
        }

        private object _itemSource;
        public object ItemSource
        {
            get { return _itemSource; }
            set { _itemSource = value; }
        }

        private object _identity;
        public object Identity
        {
            get { return _identity; }
            set { _identity = value; }
        }
    }

    /// <summary>
    /// Adds nothing to RowSearchedArgs; the close event carries the same three values as a search
    /// result.
    /// </summary>
    public class SearchPanelClosedArgs : RowSearchedArgs
    {
        public SearchPanelClosedArgs(object GridSelectedItem, object ItemSource, object Identity) : base(GridSelectedItem, ItemSource, Identity)
        {
        }
    }

    public class SearchPanelOpenedArgs : System.EventArgs
    {
        public SearchPanelOpenedArgs(object Identity)
        {
            this.Identity = Identity;
        }
        

        private object _identity;
        public object Identity
        {
            get { return _identity; }
            set { _identity = value; }
        }
    }

    public class MyMenuSearchPanelOpenedArgs : System.EventArgs
    {
        private object _object;

        public MyMenuSearchPanelOpenedArgs(object vObject)
        {
            Object = vObject;
        }

        public object Object
        {
            get { return _object; }
            set { _object = value; }
        }
    }

    public class GridRowStateChangedArgs : System.EventArgs
    {
        /// <summary>
        /// OldRowState is not set by this overload, so it stays null; use the four-argument
        /// overload when the previous state is known.
        /// </summary>
        public GridRowStateChangedArgs(object NewItem, bool HasErrors, RowState vRowState)
        {
            this.NewItem = NewItem;
            this.HasErrors = HasErrors;
            this.RowState = vRowState;
        }

        public GridRowStateChangedArgs(object NewItem, bool HasErrors, RowState vRowState, RowState? OldRowState)
        {
            this.NewItem = NewItem;
            this.HasErrors = HasErrors;
            this.RowState = vRowState;
            this.OldRowState = OldRowState;
        }

        private object _newItem;
        public object NewItem
        {
            get { return _newItem; }
            set { _newItem = value; }
        }

        private bool _hasErrors;
        public bool HasErrors { get => _hasErrors; set => _hasErrors = value; }

        private RowState _rowState;
        public RowState RowState { get => _rowState; set => _rowState = value; }

        private RowState? _oldRowState;
        public RowState? OldRowState { get => _oldRowState; set => _oldRowState = value; }

        /// <summary>
        /// Cancel and Handled start false and are set only by handlers, never by a constructor.
        /// </summary>
        private bool _cancel;
        public bool Cancel { get => _cancel; set => _cancel = value; }

        private bool _handled;
        public bool Handled { get => _handled; set => _handled = value; }
    }

    public class GridRowDeletedArgs : System.EventArgs
    {
        /// <summary>
        /// A public field rather than a property, so it can't be bound through WPF property
        /// binding.
        /// </summary>
        public object DeletedRow = null;

        public GridRowDeletedArgs(object vRow)
        {
            DeletedRow = vRow;
        }
    }

    public class GridReportGenerationArgs : System.EventArgs
    {
        public GridReportGenerationArgs(string vCustomHeader, PrintableControlLink vPrintableControlLink)
        {
            CustomHeader = vCustomHeader;
            PrintableControlLink = vPrintableControlLink;
            // Starts as an empty list so handlers can add column settings without a null check.
            ExcelColumnSettings = new List<ExcelColumnSettings>();
        }

        private object _customHeader;
        /// <summary>
        /// Typed object even though the constructor takes a string, so a handler can replace the
        /// header with another kind of value.
        /// </summary>
        public object CustomHeader { get => _customHeader; set => _customHeader = value; }
        public List<ExcelColumnSettings> ExcelColumnSettings { get => _excelcolumnsettings; set => _excelcolumnsettings = value; }

        private List<ExcelColumnSettings> _excelcolumnsettings;
        private PrintableControlLink _printableControlLink;

        public PrintableControlLink PrintableControlLink { get => _printableControlLink; set => _printableControlLink = value; }
    }

    public class GridSelectCheckBoxArgs : System.EventArgs
    {
        /// <summary>
        /// The column parameter is a GridColumn object, not a name, despite vColumnName.
        /// </summary>
        public GridSelectCheckBoxArgs(bool vIsChecked, GridColumn vColumnName)
        {
            IsChecked = vIsChecked;
            Column = vColumnName;
        }

        private bool _handled;
        public bool Handled { get => _handled; set => _handled = value; }

        private bool _isChecked;
        public bool IsChecked
        {
            get { return _isChecked; }
            set { _isChecked = value; }
        }

        private GridColumn _gridColumn;
        public GridColumn Column
        {
            get { return _gridColumn; }
            set { _gridColumn = value; }
        }
    }

    public class PreviewKeyPressedArgs : System.EventArgs
    {
        public PreviewKeyPressedArgs(KeyEventArgs vKeyEventArgs)
        {
            // Holds the same KeyEventArgs instance, so a handler that sets its Handled flag
            // changes the original key event.
            KeyEventArgs = vKeyEventArgs;
        }
        private KeyEventArgs _keyEventArgs;

        public KeyEventArgs KeyEventArgs { get => _keyEventArgs; set => _keyEventArgs = value; }
    }
}
