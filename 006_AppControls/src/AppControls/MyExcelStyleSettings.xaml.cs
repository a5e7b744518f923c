/*
 * Shows a print preview of a sample grid styled from the app-wide ExcelSettings resource,
 * re-rendering it whenever that settings object changes. The constructor fetches the shared
 * settings from application resources and passes them to MySettings.InitializeExcelSettings when
 * that callback is set. Initialize must run before SetExcelPreview: it creates the
 * DocumentPreview, binds the settings as DataContext, adds three sample rows and subscribes to
 * PropertyChanged. The apply button re-renders the preview and raises ApplyExcelSettings with the
 * same settings object. Dispose unsubscribes, clears bindings and releases the named controls and
 * resources.
 */
using DevExpress.Xpf.Printing;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// MyExcelStyleSettings.xaml에 대한 상호 작용 논리
    /// </summary>
    public partial class MyExcelStyleSettings : UserControl, IDisposable
    {
        /// <summary>
        /// The shared settings instance from application resources, not a copy, so edits made
        /// through the bound editors change the app-wide object; stays null in design mode.
        /// </summary>
        private ExcelSettings excel = null;
        public static readonly DependencyProperty ExportServiceUriProperty = DependencyProperty.Register("ExportServiceUri", typeof(String), typeof(MyExcelStyleSettings), new PropertyMetadata(String.Empty));
        /// <summary>
        /// Raised only from the apply button; the args wrap the shared settings instance.
        /// </summary>
        public event EventHandler<ExcelSettingArgs> ApplyExcelSettings;
        /// <summary>
        /// Fixed sample rows that feed the preview grid; filled once by Initialize.
        /// </summary>
        List<Data> data = new List<Data>();

        public MyExcelStyleSettings()
        {
            this.InitializeComponent();

            // Returns before touching application resources, so in the designer only the XAML
            // renders and the settings field stays null.
            if (DesignerProperties.GetIsInDesignMode(this) == true)
                return;

            excel = Application.Current.Resources["ExcelSetting"] as ExcelSettings;
            // Lets a host populate or adjust the shared settings before the panel shows them.
            if (MySettings.InitializeExcelSettings != null)
                MySettings.InitializeExcelSettings(new ExcelSettingArgs(excel));
        }

        public string ExportServiceUri
        {
            get { return (string)GetValue(ExportServiceUriProperty); }
            set { SetValue(ExportServiceUriProperty, value); }
        }

        DocumentPreview docPreview = null;
        public void Initialize()
        {
            // This guard makes repeat calls harmless: a second call adds no second preview, no
            // duplicate sample rows and no second PropertyChanged subscription.
            if (docPreview == null)
            {
                docPreview = new DocumentPreview();
                this.Content_Control.Children.Add(docPreview);

                this.DataContext = excel;
                data.Add(new Data { Data1 = "Data1", Data2 = "Data2" });
                data.Add(new Data { Data1 = "Data1", Data2 = "Data2" });
                data.Add(new Data { Data1 = "Data1", Data2 = "Data2" });
                // From here on, every property change on the settings rebuilds the preview.
                excel.PropertyChanged += Excel_PropertyChanged;
            }
        }

        private void Excel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            SetExcelPreview();
        }

        /// <summary>
        /// Re-reads the DataStyle and HeaderStyle resources, binds the sample rows, wraps TableView
        /// in a PrintableControlLink titled "Excel Style Preview", hands it to the preview through
        /// a LinkPreviewModel and builds the document. Called before Initialize, docPreview is
        /// null, so the assignment to its Model throws and the catch shows the error.
        /// </summary>
        public void SetExcelPreview()
        {
            try {
                TableView.PrintCellStyle = Application.Current.Resources["DataStyle"] as Style;
                TableView.PrintColumnHeaderStyle = null;
                TableView.PrintColumnHeaderStyle = Application.Current.Resources["HeaderStyle"] as Style; ;

                this.gridControl.ItemsSource = data;
                PrintableControlLink link = new PrintableControlLink(TableView);
                link.ReportHeaderData = "Excel Style Preview";
                link.ReportHeaderTemplate = Application.Current.Resources["DefaultReportHeader"] as DataTemplate;
                LinkPreviewModel model = new LinkPreviewModel(link);
                docPreview.Model = model;
                link.CreateDocument(true);
                // Hides the drag widget on the "File" bar once the preview has created its bars.
                if (docPreview.BarManager.Bars.Count > 0)
                    docPreview.BarManager.Bars["File"].ShowDragWidget = false;
            }
            catch (Exception ex)
            {
                // Errors are shown rather than rethrown, because this runs from the
                // PropertyChanged and button click handlers.
                MessageHelper.Show(ex);
            }
        }

        /// <summary>
        /// Unsubscribes first: the settings object lives on in application resources, and without
        /// this its later changes would call SetExcelPreview on a torn-down control.
        /// </summary>
        public void Dispose()
        {
            if (excel != null)
                excel.PropertyChanged -= Excel_PropertyChanged;
            excel = null;
            if (data != null)
                data.Clear();

            data = null;

            if (docPreview != null)
            {
                if (docPreview.BarManager.Bars != null && docPreview.BarManager.Bars.Count > 0)
                    docPreview.BarManager.Bars.Clear();

                if (docPreview.Model != null)
                {
                    LinkPreviewModel mod = docPreview.Model as LinkPreviewModel;
                    if (mod != null)
                        mod = null;
                }
                docPreview.Model = null;
            }
            docPreview = null;

            ApplyExcelSettings = null;
            ExportServiceUri = null;
            this.DataContext = null;

            HeaderColor_ContentControl.Style = null;
            HeaderColor_ContentControl.Content = null;
            HeaderColor_ContentControl = null;
            DataColor_ContentControl.Style = null;
            DataColor_ContentControl.Content = null;
            DataColor_ContentControl = null;
            // The binding is cleared before EditValue is set to null, so the null cannot flow back
            // through the binding into the shared settings.
            System.Windows.Data.BindingOperations.ClearBinding(HeaderColor_PopupColorEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            HeaderColor_PopupColorEdit.EditValue = null;
            HeaderColor_PopupColorEdit = null;
            System.Windows.Data.BindingOperations.ClearBinding(HeaderFontSize_SpinEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            HeaderFontSize_SpinEdit.EditValue = null;
            HeaderFontSize_SpinEdit = null;
            HeaderFont_ContentControl.Style = null;
            HeaderFont_ContentControl.Content = null;
            HeaderFont_ContentControl = null;
            System.Windows.Data.BindingOperations.ClearBinding(HeaderFontColor_PopupColorEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            HeaderFontColor_PopupColorEdit.EditValue = null;
            HeaderFontColor_PopupColorEdit = null;
            System.Windows.Data.BindingOperations.ClearBinding(DataFontColor_PopupColorEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            DataFontColor_PopupColorEdit.EditValue = null;
            DataFontColor_PopupColorEdit = null;
            System.Windows.Data.BindingOperations.ClearBinding(DataFontSize_SpinEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            DataFontSize_SpinEdit.EditValue = null;
            DataFontSize_SpinEdit = null;
            Title_ContentControl.Style = null;
            Title_ContentControl.Content = null;
            Title_ContentControl = null;
            System.Windows.Data.BindingOperations.ClearBinding(TitleColor_PopupColorEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            TitleColor_PopupColorEdit.EditValue = null;
            TitleColor_PopupColorEdit = null;
            System.Windows.Data.BindingOperations.ClearBinding(TitleFontColor_PopupColorEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            TitleFontColor_PopupColorEdit.EditValue = null;
            TitleFontColor_PopupColorEdit = null;
            System.Windows.Data.BindingOperations.ClearBinding(TitleFontSize_SpinEdit, DevExpress.Xpf.Editors.BaseEdit.EditValueProperty);
            TitleFontSize_SpinEdit.EditValue = null;
            TitleFontSize_SpinEdit = null;
            btnApply = null;
            NoticeText_TextBlock.Text = null;
            NoticeText_TextBlock = null;

            // Detaches the sample rows and print styles from the grid before the grid and view
            // references are dropped.
            if (gridControl != null)
            {
                this.gridControl.Columns.Clear();
                this.gridControl.ItemsSource = null;
                this.gridControl.DataContext = null;
                TableView.PrintCellStyle = null;
                TableView.PrintColumnHeaderStyle = null;
                TableView.PrintColumnHeaderStyle = null;
                TableView = null;
            }
            gridControl = null;

            // Removes the DocumentPreview that Initialize added to this panel.
            Content_Control.Children.Clear();
            Content_Control = null;
            DataFontColor_Content.Content = null;
            DataFontColor_Content = null;
            HeaderFontColor_Content.Content = null;
            HeaderFontColor_Content = null;
            HeaderColor_Content.Content = null;
            HeaderColor_Content = null;
            this.Resources["Excel_SettingButtonTemplate"] = null;
            this.Resources["Transparent"] = null;
            TopMenu_Control.DataContext = null;
            TopMenu_Control.Children.Clear();
            TopMenu_Control = null;
        }

        /// <summary>
        /// Rebuilds the preview first, then notifies listeners with the current shared settings.
        /// </summary>
        private void btnApply_Click(object sender, RoutedEventArgs e)
        {
            SetExcelPreview();

            if (ApplyExcelSettings != null)
                ApplyExcelSettings(this, new ExcelSettingArgs(excel));
        }
    }

    /// <summary>
    /// Two-column row type for the preview's sample data.
    /// </summary>
    public class Data
    {
        public string Data1 { get; set; }
        public string Data2 { get; set; }
    }
}
