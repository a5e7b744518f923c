/*
 * A test window whose button fills the grid with three fixed rows, then adds an unbound integer
 * column and opens the expression editor for it. Two other button handlers are empty.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Data;
using System.Windows.Interop;
using System.ServiceModel.Channels;
using FenraTo.ReportProgressDuplexProxy;

namespace SolvoRa
{
    /// <summary>
    /// Interaction logic for UserControl1.xaml
    /// </summary>
    public partial class UserControl1 : Window
    {
        public UserControl1()
        {
            InitializeComponent();
        }

        private void Button_Click(object sender, RoutedEventArgs e)
        {
            // Three rows with t1 set to 1, 2 and 3 and the same t2, bound by property name.
            List<test> te = new List<test>();
            te.Add(new test() { t1 = 1, t2 = "AA" });
            te.Add(new test() { t1 = 2, t2 = "AA" });
            te.Add(new test() { t1 = 3, t2 = "AA" });

            grdData.ItemsSource = te;
            // Runs on every click, so each click adds another column with the same field name.
            AddUnbound();
        }



        private void AddUnbound()
        {
            try
            {
                GridColumn col = new GridColumn();
                // col1 is not a property of test, so together with UnboundType the grid fills it
                // from an expression, not from the rows.
                col.FieldName = "col1";
                col.Header = "Test";
                col.EditSettings = new TextEditSettings();
                col.EditSettings.DisplayFormat = "0.;-0.; ";
                col.UnboundType = UnboundColumnType.Integer;
                col.Width = 100;
                col.AllowUnboundExpressionEditor = true;
                col.EditSettings = new TextEditSettings();

                this.grdData.Columns.Add(col);

                // Opens the editor at once so the user can type the expression that fills the new
                // column.
                this.grdData.View.ShowUnboundExpressionEditor(col);
            }
            catch (Exception e)
            {
                // Any failure while building the column or opening the editor is shown as a
                // message instead of being thrown.
                MessageBox.Show(e.Message);
            }
        }

        private void Button_Click_1(object sender, RoutedEventArgs e)
        {

        }
        private void Button_Click_2(object sender, RoutedEventArgs e)
        {
           
        }
    }

    /// <summary>
    /// Row type for the grid; its two properties become the bound columns t1 and t2.
    /// </summary>
    public class test
    {
        private int _t1;

        public int t1
        {
            get { return _t1; }
            set { _t1 = value; }
        }
        private string _t2;

        public string t2
        {
            get { return _t2; }
            set { _t2 = value; }
        }
    }
}
