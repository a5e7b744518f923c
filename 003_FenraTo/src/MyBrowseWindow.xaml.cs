/*
 * Shows a popup that lists rows in a DevExpress grid and hands the user's choice back to the
 * caller through events. A double-click or Enter on a valid focused row raises
 * GridRowDoubleClicked or GridEnterClicked, and Escape closes the popup. Column metadata is built
 * as pipe-joined strings by the Set methods, and GenerateGridColumns then passes them with the
 * grid to SearchBox.Generate, so the Set calls must come first. Dispose unhooks the grid handlers
 * and then nulls the grid fields.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core.Native;
using AppControls;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for MyBrowseWindow.xaml
    /// </summary>
    public partial class MyBrowseWindow : BaseControl, IBaseControl
    {
        #region event handlers
        public delegate void BasicButtonHandler();
        public delegate void RowDoubleClickEventHandler(object sender, RowDoubleClickEventArgs e);
        public delegate void GridEnterClickHandler(object sender, KeyEventArgs e);
        public event BasicButtonHandler BrowseRefreshClick;
        public event BasicButtonHandler BrowseExcelClick;
        /// <summary>
        /// Raised by the grid view handlers below, and only while the focused row handle is valid.
        /// </summary>
        public event RowDoubleClickEventHandler GridRowDoubleClicked;
        public event GridEnterClickHandler GridEnterClicked;
        #endregion

        #region properties
        public string SearchTitle {
            get { return GetTitle(); }
            // Null or whitespace values are ignored. The getter returns GetTitle's fixed text,
            // while the setter writes TitleHint.
            set { if (!string.IsNullOrWhiteSpace(Convert.ToString(value))) SetTitle(Convert.ToString(value)); }
        }
        public GridControl GridControl { get { return gridBrowse; } set { gridBrowse = value; } }
        public EvraNex GridView { get { return dgvBrowse; } }
        public GridColumnCollection Columns { get { return gridBrowse.Columns; } }
        public Object ItemsSource { get { return gridBrowse.ItemsSource; } set { gridBrowse.ItemsSource = value; } }
        public string FieldHeader { get; set; }
        public string FieldName { get; set; }
        public string ColumnVisible { get; set; }
        public string ColumnWidth { get; set; }
        public string DataType { get; set; }
        public string ColumnSummary { get; set; }
        public bool KeepPosition { get; set; }
        #endregion

        /// <summary>
        /// Set only through ShowColumnChooser.
        /// </summary>
        public Boolean? showColumn = true;
        public MyBrowseWindow()
        {
            InitializeComponent();
            // Starts the hint from the window's Title until SetTitle replaces it.
            TitleHint = Title;
        }

        private void dgvBrowse_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (gridBrowse.IsValidRowHandle(dgvBrowse.FocusedRowHandle))
            {
                // Returns quietly when nobody has subscribed, so the event is optional.
                if (GridRowDoubleClicked == null) return;
                GridRowDoubleClicked(sender, e);
            }
        }

        private void dgvBrowse_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Return) if (gridBrowse.IsValidRowHandle(dgvBrowse.FocusedRowHandle))
                {
                    if (GridEnterClicked == null) return;
                    // Passes null instead of the key event args, so subscribers must not read e.
                    GridEnterClicked(sender, null);
                }
            // Escape closes the popup whether or not a row is focused.
            if (e.Key == Key.Escape) Close();
        }

        private void MyBrowseWindow_Loaded(object sender, RoutedEventArgs e)
        {
            // Searches from the sender for an element named "ElementCloseButton". When none is
            // found, or it is not a Button, nothing is hidden.
            Button parentelement = LayoutHelper.FindElement(sender as FrameworkElement, frameworkElement => (frameworkElement != null && frameworkElement.Name == "ElementCloseButton")) as Button;

            if (parentelement != null)
            {
                // Collapsed, not Hidden, so the button also gives up its layout space.
                parentelement.Visibility = Visibility.Collapsed;
            }
        }

        #region Function
        public string GetTitle()
        {
            return "Browse Popup";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return gridBrowse;
            }
        }
        /// <summary>
        /// These interface members have nothing to offer here, so they return null or do nothing.
        /// </summary>
        public MyBackStage GetBackStageControl()
        {
            return null;
        }

        public Operations GetCRUDControl()
        {
            return null;
        }

        public void IntializeCRUD()
        {
        }

        public Object GetExcelParameters()
        {
            return null;
        }

        public void Dispose()
        {
            // Handlers are removed before the fields are nulled, because dgvBrowse can no longer
            // be reached afterwards. Any later use of Columns, GridView or the Set methods that
            // touch the grid will throw.
            dgvBrowse.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.dgvBrowse_RowDoubleClick);
            dgvBrowse.KeyDown -= new System.Windows.Input.KeyEventHandler(this.dgvBrowse_KeyDown);
            // Clears the data through the property before the property itself is set to null.
            GridControl.ItemsSource = null;
            GridControl = null;
            this.Loaded -= new System.Windows.RoutedEventHandler(this.MyBrowseWindow_Loaded);
            LayoutRoot = null;
            layoutGroup1 = null;
            gridBrowse = null;
            dgvBrowse = null;
        }

        public void SetReportCode(string _ReportCode)
        {
            dgvBrowse.ReportCode = _ReportCode;
        }
        public void SetFieldHeader(params string[] vFieldHeader)
        {
            // Each call replaces the previous list. For example, SetFieldHeader("Code","Name")
            // stores "Code|Name", and a call with no arguments stores an empty string. The other
            // Set methods join their arguments the same way.
            FieldHeader = String.Join("|", vFieldHeader);
        }

        public void SetFieldName(params string[] vFieldName)
        {
            FieldName = String.Join("|", vFieldName);
        }

        public void SetColumnVisible(params string[] vColumnVisible)
        {
            ColumnVisible = String.Join("|", vColumnVisible);
        }

        public void SetColumnWidth(params string[] vColumnWidth)
        {
            ColumnWidth = String.Join("|", vColumnWidth);
        }
        public void SetDataType(params string[] vDataType)
        {
            DataType = String.Join("|", vDataType);
        }
        public void SetColumnSummary(params string[] vColumnSummary)
        {
            ColumnSummary = String.Join("|", vColumnSummary);
        }
        public void SetTitle(string vTitle)
        {
            TitleHint = vTitle;
        }

        public void ShowColumnChooser(Boolean show)
        {
            showColumn = show;
        }

        public void GenerateGridColumns()
        {
            // Any Set method that was never called leaves its string null when it reaches
            // Generate. The trailing arguments are fixed empty strings and false.
            AppControls.SearchBox sb = new AppControls.SearchBox();
            sb.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary,
                        gridBrowse, "", false, "", "");
            sb = null;
        }
        #endregion
    }
}
