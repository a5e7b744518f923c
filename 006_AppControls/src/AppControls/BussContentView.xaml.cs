/*
 * A DevExpress window that collects a title, a type choice and a width for a new unbound grid
 * column, checks them, and adds the column to the grid in CurrGridControl before opening that
 * grid's unbound expression editor on it. The caller must set CurrGridControl before OK is
 * clicked. Each accepted column gets a field name from a counter kept on the window, and both
 * buttons hide the window rather than close it, so one instance can be reused and the counter
 * carries over. A Yes/No radio pair, kept mutually exclusive by its handlers, decides whether a
 * Sum total summary is attached.
 */
using System;
using System.Windows;
using DevExpress.Xpf.Core;

namespace AppControls
{

    public partial class wndUnbndClmn : DXWindow
    {
        public delegate void MyEventHandler(string Color);

        /// <summary>
        /// Raised only through RaiseMyHandler, which passes its string straight to subscribers.
        /// </summary>
        public event MyEventHandler MyHandler;

        public DevExpress.Xpf.Grid.GridControl CurrGridControl { get; set; }

        /// <summary>
        /// Counter behind the generated field names; it starts at 0 and grows only when a column is
        /// actually added, so the first column is "Column1".
        /// </summary>
        int i;

        public wndUnbndClmn()
        {
            InitializeComponent();
        }

        private void btnUnBndOk_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            bool _IsValide = true;
            // Starts null; string concatenation treats null as empty, so messages pile up. For
            // example, an empty title and width "50" give "Please Input Column Title.\n Please
            // Input Column Width".
            string lErrMsg = null;
            if (txtColTitle.Text == "")
            {
                lErrMsg = "Please Input Column Title.";
                _IsValide = false;
            }
            if (cbUnbndClmnType.SelectedIndex < 0 | cbUnbndClmnType.SelectedIndex > 4)
            {
                lErrMsg = lErrMsg + "\n Please select column Type" ;
                _IsValide = false;
            }
            double lWidth;
            // A width must parse as a number and be at least 80, so "79.5" or "abc" both fail.
            if (!double.TryParse(sldwidth.Text, out lWidth) || lWidth < 80)
            {
                lErrMsg = lErrMsg + "\n Please Input Column Width";
                _IsValide = false;
            }

            if (_IsValide)
            {
                
                i = i + 1;


                DevExpress.Xpf.Grid.GridColumn item1 = new DevExpress.Xpf.Grid.GridColumn();
                // The same name is reused below for the summary item, which links the summary to
                // this column.
                item1.FieldName = "Column" + i;

                item1.Header = txtColTitle.Text;
                // The text already parsed above, so this conversion gives the same value as
                // lWidth.
                item1.Width = Convert.ToDouble(sldwidth.Text);
                // Created before the switch because every case except the string one sets
                // DisplayFormat on it.
                item1.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();

                switch (cbUnbndClmnType.SelectedIndex)
                {
                    case 0:
                        {

                            item1.EditSettings.DisplayFormat = "dd/MM/yyyy";
                            item1.UnboundType = DevExpress.Data.UnboundColumnType.Integer;
                            break;
                        }
                    case 1:
                        {

                            item1.EditSettings.DisplayFormat = "HH:mm";
                            item1.UnboundType = DevExpress.Data.UnboundColumnType.Decimal;
                            break;
                        }
                    case 2:
                        {
                            item1.UnboundType = DevExpress.Data.UnboundColumnType.DateTime;
                            item1.EditSettings.DisplayFormat = "n0";
                            break;
                        }
                    case 3:
                        {

                            item1.UnboundType = DevExpress.Data.UnboundColumnType.String;

                            break;
                        }
                }

                item1.AllowUnboundExpressionEditor = true;

                // The column is added to the grid first, and the editor is then opened on that
                // column.
                CurrGridControl.Columns.Add(item1);
                CurrGridControl.View.ShowUnboundExpressionEditor(item1);

                item1.HorizontalHeaderContentAlignment = HorizontalAlignment.Center;
                item1.FilterPopupMode = DevExpress.Xpf.Grid.FilterPopupMode.CheckedList ;
                item1.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                // IsChecked is nullable, so an indeterminate state counts as "no".
                if (rdoSummaryYes.IsChecked == true)
                {
                    CurrGridControl.View.ShowTotalSummary = true;

                    var grdm = new DevExpress.Xpf.Grid.GridSummaryItem();

                    grdm.FieldName = "Column" + i;

                    grdm.SummaryType = DevExpress.Data.SummaryItemType.Sum;

                    // Shows the sum in the footer of the column it totals.
                    grdm.ShowInColumn = "Column" + i;

                    grdm.DisplayFormat = "n0";

                    CurrGridControl.TotalSummary.Add(grdm);

                }
                // Hiding keeps the instance, its counter and its grid reference alive for the next
                // use.
                this.Hide();
            }

            else
            {
                
                // The window stays open so the user can correct the inputs.
                ErrorWindow.Result _ErrorResult = MessageHelper.Show(lErrMsg);
            }
        }

        private void btnUnBndCancel_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            this.Hide();
        }

        private void RaiseMyHandler(string color)
        {
            MyHandler?.Invoke(color);
        }

        private void rdoSummaryYes_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            // Checking one radio clears the other, and clearing one checks the other, so after
            // each change exactly one of the pair is selected.
            rdoSummaryNo.IsChecked = false;
        }

        private void rdoSummaryYes_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            rdoSummaryNo.IsChecked = true;
        }

        private void rdoSummaryNo_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            rdoSummaryYes.IsChecked = false;
        }

        private void rdoSummaryNo_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            rdoSummaryYes.IsChecked = true;
        }
    }

}
