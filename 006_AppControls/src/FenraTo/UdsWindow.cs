/*
 * An Xceed ChildWindow dialog whose OK and Cancel handlers set DialogResult to true or false,
 * which tells the caller how it was closed.
 */
using Xceed.Wpf.Toolkit;
using System.Windows;
using DevExpress.Data.Filtering;
using DevExpress.Data.Helpers;
using DevExpress.Data.ChartDataSources;
using DevExpress.Mvvm.UI;

namespace FenraTo
{
    public partial class UdsWindow : ChildWindow
    {
        public UdsWindow()
        {
            this.InitializeComponent();
        }

        private void OKButton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        private void CancelButton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }
    }
}
