/*
 * Adds an unbound, expression-driven column to the grid held in CurrGridControl. On OK, the
 * caption, data type and width are checked in order, and the first failure shows one message. A
 * passing entry gets a numeric suffix not yet used by any column's Name or FieldName. It is then
 * given a display format and unbound type, added to the grid, and opened in the expression editor,
 * with an optional Sum total summary. Four radio handlers keep the summary yes and no options
 * opposite, and theme changes re-apply colors to LayoutRoot.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.Common;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for wndUnBndClmn.xaml
    /// </summary>
    public partial class wndUnbndClmn : DXWindow
    {
        #region Event Handler

        public delegate void MyEventHandler(string Color);
        /// <summary>
        /// Raised only through CallMyFunc, and stays null while nothing subscribes.
        /// </summary>
        public event MyEventHandler MyHandler;

        #endregion

        #region WinKey

        /// <summary>
        /// Must be assigned before OK is clicked, because btnUnBndOk_Click and ColumnExists read
        /// its Columns, View and TotalSummary.
        /// </summary>
        public GridControl CurrGridControl { get; set; }

        #endregion

        #region Local Variables

        /// <summary>
        /// Suffix for the column being generated; btnUnBndOk_Click advances it while ColumnExists
        /// reports it taken.
        /// </summary>
        private Int32 lo_ColCntr = 0;

        #endregion

        public wndUnbndClmn()
        {
            this.InitializeComponent();
            this.ChangeColor();

            // Whenever the application theme changes, the handler re-applies theme colors to
            // LayoutRoot.
            ThemeManager.ApplicationThemeChanged += ThemeManager_ApplicationThemeChanged;
        }

        void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            this.ChangeColor();
        }

        private void ChangeColor()
        {
            ThemeHandler.ChangeColor(LayoutRoot);
        }

        #region Button Events

        private void btnUnBndOk_Click(object sender, RoutedEventArgs e)
        {
            //==================== Validation
            Boolean bValidSapres = true;
            Double lo_Width;

            if (String.IsNullOrWhiteSpace(txtCaption.Text))
            {
                MessageHelper.Show("Column Caption should not be empty "
                                         );
                bValidSapres = false;
            }
            else if (cboDataType.SelectedIndex < 0 | cboDataType.SelectedIndex > 4)
            {
                MessageHelper.Show("Please select proper Data Type. "
                                        );
                bValidSapres = false;
            }
            else if (!Double.TryParse(txtWidth.Text, out lo_Width) || lo_Width < 80)
            {
                MessageHelper.Show("Minimum Column width should be 80. ");
                bValidSapres = false;
            }
            //==================== Validation end
            else if (bValidSapres)
            {
                //================== Generate Random Number
                Random lo_rndclmn = new Random();
                // Next(1, 99) yields 1 to 98; if col37 exists, the loop tries col38 and so on, so
                // the suffix can go past 98.
                lo_ColCntr = lo_rndclmn.Next(1, 99);
                while (ColumnExists(lo_ColCntr))
                    lo_ColCntr++;
                //==================== Add Grid Column
                GridColumn lo_UnBndclmn = new GridColumn();
                lo_UnBndclmn.Name = "colNm" + lo_ColCntr.ToString();
                lo_UnBndclmn.FieldName = "col" + lo_ColCntr.ToString();
                lo_UnBndclmn.Header = txtCaption.Text;
                lo_UnBndclmn.Width = lo_Width;
                lo_UnBndclmn.EditSettings = new TextEditSettings();
                switch (cboDataType.SelectedIndex)
                {
                    case 0:
                        // Three-section format: positive and negative values with no decimals, and
                        // zero shown as a blank.
                        lo_UnBndclmn.EditSettings.DisplayFormat = "0.;-0.; ";
                        lo_UnBndclmn.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
                        break;
                    case 1:
                        // Same three sections as the integer case, with six decimal places.
                        lo_UnBndclmn.EditSettings.DisplayFormat = "0.000000;-0.000000; ";
                        lo_UnBndclmn.UnboundType = DevExpress.Data.UnboundColumnType.Decimal;
                        break;
                    case 2:
                        lo_UnBndclmn.UnboundType = DevExpress.Data.UnboundColumnType.DateTime;
                        lo_UnBndclmn.EditSettings.DisplayFormat = "dd/MM/yyyy";
                        break;
                    case 3:
                        lo_UnBndclmn.UnboundType = DevExpress.Data.UnboundColumnType.String;
                        break;
                    default:
                        break;
                }
                lo_UnBndclmn.AllowUnboundExpressionEditor = true;
                CurrGridControl.Columns.Add(lo_UnBndclmn);

                // The column is added to the grid before the editor opens, so the editor works on
                // a column the view already holds.
                CurrGridControl.View.ShowUnboundExpressionEditor(lo_UnBndclmn);
                
                lo_UnBndclmn.HorizontalHeaderContentAlignment = HorizontalAlignment.Center;
                lo_UnBndclmn.FilterPopupMode = FilterPopupMode.CheckedList;
                lo_UnBndclmn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                // Turns on the footer for the whole view and adds a Sum of the new field, shown
                // under that column.
                if (rdoSummaryYes.IsChecked.GetValueOrDefault() == true)
                {
                    CurrGridControl.View.ShowTotalSummary = true;
                    GridSummaryItem lo_GridSummaryItem = new GridSummaryItem();
                    lo_GridSummaryItem.FieldName = lo_UnBndclmn.FieldName;
                    lo_GridSummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum;
                    lo_GridSummaryItem.ShowInColumn = lo_UnBndclmn.FieldName;
                    lo_GridSummaryItem.DisplayFormat = " {0:f}";
                    CurrGridControl.TotalSummary.Add(lo_GridSummaryItem);
                }

                wndAddUnBndCol.Hide();
            }
        }

        private void btnUnBndCancel_Click(object sender, RoutedEventArgs e)
        {
            wndAddUnBndCol.Hide();
        }

        #endregion

        #region Functions

        private void CallMyFunc(String Color)
        {
            if (MyHandler != null)
                MyHandler(Color);
        }

        /// <summary>
        /// Either a matching FieldName or a matching Name marks a suffix as taken, so neither
        /// generated name is ever reused.
        /// </summary>
        private Boolean ColumnExists(Int32 ai_Cntr)
        {
            foreach (GridColumn lo_Col in CurrGridControl.Columns)
            {
                if (lo_Col.FieldName == "col" + ai_Cntr.ToString() || lo_Col.Name == "colNm" + ai_Cntr.ToString())
                    return true;
            }
            return false;
        }

        #endregion

        /// <summary>
        /// Checking one option unchecks the other, and unchecking one checks the other, so exactly
        /// one stays selected.
        /// </summary>
        private void rdoSummaryYes_Checked(object sender, RoutedEventArgs e)
        {
            rdoSummaryNo.IsChecked = false;
        }

        private void rdoSummaryYes_Unchecked(object sender, RoutedEventArgs e)
        {
            rdoSummaryNo.IsChecked = true;
        }

        private void rdoSummaryNo_Checked(object sender, RoutedEventArgs e)
        {
            rdoSummaryYes.IsChecked = false;
        }

        private void rdoSummaryNo_Unchecked(object sender, RoutedEventArgs e)
        {
            rdoSummaryYes.IsChecked = true;
        }

    }
}
