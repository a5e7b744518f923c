/*
 * Shows error messages in a DevExpress grid, with a button column whose click passes the clicked
 * row's CTABNAME to the owning ClientContainer's ErrorGenForm. The constructor builds the columns
 * over an empty list. GridColumnGenerator can be called again with another list to rebuild the
 * columns and rebind the rows.
 */
using System;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using System.Collections.Generic;

// ReSharper disable once CheckNamespace

namespace FenraTo.ClientMaster
{ 

    public partial class ClErrorMessage : IBaseControl
    {
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        

        /// <summary>
        /// The grid starts bound to this empty list, so it shows no rows until GridColumnGenerator
        /// receives another list.
        /// </summary>
        private List<ClErrorMessageSC> ClErrorMessage1 = new List<ClErrorMessageSC>();

        private ClientContainer _cl;

        public ClErrorMessage(ClientContainer cl)
        {
            InitializeComponent();
            GridColumnGenerator(ClErrorMessage1);
            _cl = cl;
        }

        public void GridColumnGenerator(List<ClErrorMessageSC> ClErrorMessage)
        {
            SearchBox loDevCon = new SearchBox();
            GridColumn loColumn;

            // Clearing first stops repeated calls from stacking duplicate columns, including the
            // button column added below.
            loErrorGrid.Columns.Clear();

            // Each pipe-separated string holds one entry per column, matched by position across
            // all six strings. CCONTROLNAME appears twice, hidden once ("N") and shown once ("Y").
            lcFieldHeader = "Tab Name|Control Name|Control Name|Message";
            lcFieldName = "CTABNAME|CCONTROLNAME|CCONTROLNAME|CMESSAGE";
            lnColumnWidth = "90|220|220|300";
            lcDataType = "C|C|C|C";
            lcColumnVisible = "Y|N|Y|Y";
            lcColumnSummary = "N|N|N|N";

            loDevCon.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loErrorGrid, "", false, "", "");
            loErrorGrid.ItemsSource = ClErrorMessage;

            loColumn = new GridColumn();
            // FindResource throws if no resource keyed "button" is found, so the control's
            // resources must define it.
            loColumn.DisplayTemplate = (System.Windows.Controls.ControlTemplate)FindResource("button");
            loErrorGrid.Columns.Add(loColumn);
        }

       


        public void AddClick(string UserAction)
        {
         
        }

        public string GetTitle()
        {
            return "Error Messages";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        public void Dispose()
        {
        }

        private void btnClick_Click(object sender, EventArgs e)
        {
            // The clicked row is taken from the button's cell data; SelectedItem is used only when
            // no cell data is available.
            var loElement = sender as System.Windows.FrameworkElement;
            var loCellData = loElement != null ? loElement.DataContext as GridCellData : null;
            var loItem = (loCellData != null && loCellData.RowData != null ? loCellData.RowData.Row : loErrorGrid.SelectedItem) as ClErrorMessageSC;
            // A click that resolves to no ClErrorMessageSC row does nothing.
            if (loItem == null)
                return;
            _cl.ErrorGenForm(loItem.CTABNAME);
        }

    }

}
