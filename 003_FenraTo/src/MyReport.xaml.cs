/*
 * Hosts two report views, ReportTemplate and CustomizeReport, and switches between them with the
 * ChkStyle check editor. When it is checked, the template list is shown and templates are loaded;
 * when it is unchecked, the customization view is shown with its default settings. Dispose unhooks
 * the editor handler and disposes both child views.
 */
namespace FenraTo
{
    using System.CodeDom.Compiler;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Markup;
    using DevExpress.Xpf.Editors;

    public partial class MyReport : UserControl
    {
        public MyReport()
        {
            InitializeComponent();
            // Starts out on the customization view, through ChkStyle_EditValueChanged when this
            // assignment raises the change event.
            ChkStyle.IsChecked = false;
        }

        private void ChkStyle_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // A null value leaves both views as they are; any other value is cast to bool.
            if (e.NewValue != null)
            {
                if (!(bool)e.NewValue)
                {
                    ReportTemplate.Visibility = Visibility.Collapsed;
                    CustomizeReport.Visibility = Visibility.Visible;
                    // Each switch reloads data for the view being shown, so toggling back and
                    // forth fetches again every time.
                    CustomizeReport.GetDefaultSettings();
                 
                }
                else
                {
                    CustomizeReport.Visibility = Visibility.Collapsed;
                    ReportTemplate.Visibility = Visibility.Visible;
                    ReportTemplate.GetReportTemplates();

                   
                }
            }
           
        }

        public void Dispose()
        {
            // The handler is detached before ChkStyle is released. Each child view has its
            // DataContext cleared and is disposed before its field is dropped, and Content is
            // cleared last.
            ChkStyle.EditValueChanged -= ChkStyle_EditValueChanged;
            ChkStyle.Style = null;
            ChkStyle = null;
           
            layoutGroup = layoutGroup1 = null;
            ReportTemplate.DataContext = null;
            CustomizeReport.DataContext = null;

            CustomizeReport.Dispose();
            CustomizeReport = null;

            ReportTemplate.Dispose();
         ReportTemplate = null;
            
            DataContext = this.Content = null;
        }
    }
}
