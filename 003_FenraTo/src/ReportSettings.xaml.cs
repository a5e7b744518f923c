/*
 * Lets the user pick report colours and preview them on a DevExpress report that is rendered
 * through a report service. GetDefaultSettings asks the addon service for the stored settings. The
 * completed handler decompresses them, pushes each stored hex colour into its picker (SetColor),
 * reads the pickers back into objReportColor (GetColor), publishes that object as
 * CurrentCompany.gRptSetting and then attaches and builds the preview. The apply button repeats
 * the read-publish-rebuild step with Mode set to Save, and the add button, after a confirmation,
 * sends the same object as a named template to the reports service. Dispose detaches handlers,
 * aborts both proxies and drops the control references.
 */
using System;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Windows;
using FenraTo.AddonProxy;
using FenraTo.ReportDataProxy;
using Model;
using Model.Login;
using DevExpress.Xpf.Printing;
using System.Windows.Media;
using DevExpress.Xpf.Docking;
using AppControls;

namespace FenraTo
{
    public partial class ReportSettings : UserControl
    {
        /// <summary>
        /// Template name sent by SaveTemplate; add_Click replaces it with a new GUID string before
        /// each confirmation.
        /// </summary>
        string strImageName = string.Empty;
        /// <summary>
        /// Holds the colours gathered from the pickers. GetColor fills it, its ID comes from the
        /// first stored setting, and the same instance is shared through
        /// CurrentCompany.gRptSetting.
        /// </summary>
        ReportSetting objReportColor = null;
        /// <summary>
        /// Settings rows from the service, read by position: SetColor takes each colour pair from a
        /// fixed index from 0 to 9, so it expects at least ten rows.
        /// </summary>
        List<ReportSetting> lstReportSettings = null;
        AddonServiceClient oProxy = null;
        MyServiceClient ReportProxy = null;

        /// <summary>
        /// Preview model for the report service. It is attached to documentPreview1 only once
        /// stored settings have loaded, and CreateDocument rebuilds it after each colour change.
        /// </summary>
        ReportServicePreviewModel _PreviewModel = new ReportServicePreviewModel()
        {
            ReportName = "FenraTo.Web.Reports.DemoReport",
            ServiceClientFactory = ReportServiceFactory.Instance,
        };
        public ReportSettings()
        {
            this.InitializeComponent();
            objReportColor = new ReportSetting();
            oProxy = ServiceFactory.CreateAddonServiceClient();
            ReportProxy = ServiceFactory.CreateMyReportsClient();

        }
        public ReportServicePreviewModel PreviewModel
        {
            get { return _PreviewModel; }
            set
            {
                // Assignment only stores the new model; it reaches documentPreview1 only through
                // the settings-completed handler.
                if (value != _PreviewModel)
                {
                    _PreviewModel = value;
                }
            }
        }

        public void GetDefaultSettings()
        {
            // The null argument is the async call's user state; the result arrives in
            // oProxy_GetReportSettingsCompleted.
            oProxy.GetReportSettingsAsync(null);
            oProxy.GetReportSettingsCompleted += oProxy_GetReportSettingsCompleted;
        }

        void oProxy_GetReportSettingsCompleted(object sender, GetReportSettingsCompletedEventArgs e)
        {
            // Detaches itself first, so each subscription made by GetDefaultSettings runs once and
            // repeated loads do not stack handlers.
            oProxy.GetReportSettingsCompleted -= oProxy_GetReportSettingsCompleted;
            List<ListContainer> lstreportsettings = null;
            // Goes on only when ErrorHandle accepts e.Error and the result decompresses into a
            // container list; the settings themselves are the compressed ListItem of the first
            // container, decompressed again below.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                 && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lstreportsettings))
            {

                // A fresh object, so values from an earlier save do not carry over into the loaded
                // settings.
                objReportColor = new ReportSetting();
                lstReportSettings = DeCompressor.Execute<List<ReportSetting>>(lstreportsettings[0].ListItem, "");
                if (lstReportSettings != null && lstReportSettings.Count > 0)
                {
                    // SetColor then GetColor round-trips the stored strings through the pickers,
                    // so objReportColor ends up with each picker's Color.ToString text (for
                    // example #FFFF8000), and blank stored values become opaque white.
                    SetColor();
                    GetColor();
                    objReportColor.ID = lstReportSettings[0].ID;
                    CurrentCompany.gRptSetting = objReportColor;
                    // The settings are published before the model is attached and CreateDocument
                    // is called, so the first preview is built after CurrentCompany.gRptSetting
                    // holds the loaded colours; the parameters panel stays hidden.
                    _PreviewModel.AutoShowParametersPanel = false;
                    documentPreview1.Model = _PreviewModel;
                    _PreviewModel.CreateDocument();
                }
            }
        }
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            // Reads the current picker colours, marks the object with Mode Save, republishes it
            // and rebuilds the preview with those colours.
            GetColor();
            objReportColor.Mode = "Save";
            CurrentCompany.gRptSetting = objReportColor;
            _PreviewModel.CreateDocument();
        }
       
        /// <summary>
        /// Copies each picker's colour as its ToString text into objReportColor; the TableHeader1
        /// pickers feed TableHeaderFooterBC and TableHeaderFooterFC.
        /// </summary>
        private void GetColor()
        {
            objReportColor.PageTitleFC = pagetitle.Color.ToString();
            objReportColor.PageHeaderLableBC = PageHeaderLableBC.Color.ToString();
            objReportColor.PageHeaderLableFC = PageHeaderLableFC.Color.ToString();
            objReportColor.PageHeaderDataBC = PageHeaderDataBC.Color.ToString();
            objReportColor.PageHeaderDataFC = PageHeaderDataFC.Color.ToString();
            objReportColor.GroupHeaderDataBC = GroupHeaderDataBC.Color.ToString();
            objReportColor.GroupHeaderDataFC = GroupHeaderDataFC.Color.ToString();
            objReportColor.GroupHeaderLableBC = GroupHeaderLableBC.Color.ToString();
            objReportColor.GroupHeaderLableFC = GroupHeaderLableFC.Color.ToString();
            objReportColor.TableHeaderFooterBC = TableHeader1BackColor.Color.ToString();
            objReportColor.TableHeaderFooterFC = TableHeader1ForeColor.Color.ToString();
            objReportColor.TableHeader2BC = TableHeader2BackColor.Color.ToString();
            objReportColor.TableHeader2FC = TableHeader2ForeColor.Color.ToString();
            objReportColor.TableRowEvenBC = TableRowEvenBC.Color.ToString();
            objReportColor.TableRowEvenFC = TableRowEvenFC.Color.ToString();
            objReportColor.TableRowOddBC = TableRowOddBC.Color.ToString();
            objReportColor.TableRowOddFC = TableRowOddFC.Color.ToString();
            objReportColor.ReportFooterBC = ReportFooterBC.Color.ToString();
            objReportColor.ReportFooterFC = ReportFooterFC.Color.ToString();
        }
        /// <summary>
        /// Each stored row supplies one colour pair: index 0 group header data, 1 group header
        /// label, 2 page header data, 3 page header label, 4 page title, 5 report footer, 6 table
        /// header 2, 7 table header/footer, 8 even rows, 9 odd rows.
        /// </summary>
        private void SetColor()
        {
            pagetitle.Color = FromName(lstReportSettings[4].PageTitleFC);
            PageHeaderLableBC.Color = FromName(lstReportSettings[3].PageHeaderLableBC);
            PageHeaderLableFC.Color = FromName(lstReportSettings[3].PageHeaderLableFC);
            PageHeaderDataBC.Color = FromName(lstReportSettings[2].PageHeaderDataBC);
            PageHeaderDataFC.Color = FromName(lstReportSettings[2].PageHeaderDataFC);
            GroupHeaderDataBC.Color = FromName(lstReportSettings[0].GroupHeaderDataBC);
            GroupHeaderDataFC.Color = FromName(lstReportSettings[0].GroupHeaderDataFC);
            GroupHeaderLableBC.Color = FromName(lstReportSettings[1].GroupHeaderLableBC);
            GroupHeaderLableFC.Color = FromName(lstReportSettings[1].GroupHeaderLableFC);
            TableHeader1BackColor.Color = FromName(lstReportSettings[7].TableHeaderFooterBC);
            TableHeader1ForeColor.Color = FromName(lstReportSettings[7].TableHeaderFooterFC);
            TableRowEvenBC.Color = FromName(lstReportSettings[8].TableRowEvenBC);
            TableRowEvenFC.Color = FromName(lstReportSettings[8].TableRowEvenFC);
            TableRowOddBC.Color = FromName(lstReportSettings[9].TableRowOddBC);
            TableRowOddFC.Color = FromName(lstReportSettings[9].TableRowOddFC);
            ReportFooterBC.Color = FromName(lstReportSettings[5].ReportFooterBC);
            ReportFooterFC.Color = FromName(lstReportSettings[5].ReportFooterFC);
            TableHeader2BackColor.Color = FromName(lstReportSettings[6].TableHeader2BC);
            TableHeader2ForeColor.Color = FromName(lstReportSettings[6].TableHeader2FC);
        }
        /// <summary>
        /// Turns a hex colour string into an opaque Color, keeping only the low 24 bits as red,
        /// green and blue.
        /// </summary>
        private Color FromName(string s)
        {
            if (!string.IsNullOrWhiteSpace(s))
            {
                // Replacing # with 0x lets Convert.ToInt32 parse it in base 16; for #FF8000, rgb
                // is 0xFF8000, giving r 255, g 128 and b 0. An eight-digit #AARRGGBB value such as
                // #FFFF8000 parses to a negative int, but the masks still give 255, 128 and 0, so
                // the stored alpha is dropped. More than eight hex digits makes the conversion
                // throw OverflowException.
                int rgb = System.Convert.ToInt32(s.Replace("#", "0x"), 16);
                byte r = (byte)((rgb & 0xFF0000) >> 16);
                byte g = (byte)((rgb & 0xFF00) >> 8);
                byte b = (byte)(rgb & 0xFF);
                return System.Windows.Media.Color.FromArgb(255, r, g, b);
            }
            else
            { 
                // Null, empty or whitespace input yields opaque white.
                return  System.Windows.Media.Color.FromArgb(255, 255, 255, 255);
            }
        }
        private void add_Click(object sender, RoutedEventArgs e)
        {
            // A new GUID per click gives each saved template its own name, even if the
            // confirmation is then declined.
            strImageName = Guid.NewGuid().ToString();
            MyMessageHelper.Closed+= (src, res) =>
                {
                    // SaveTemplate runs only when the confirmation dialog returns true.
                    if (MyMessageHelper.DialogResult.Value)
                        SaveTemplate();
                };
                MyMessageHelper.ShowConfirmation("Do you want to add as template?");
        }
        void SaveTemplate() 
        {
            // The picker colours are read again here, so the template reflects what is on screen
            // at confirmation time rather than the last applied state.
            GetColor();
            ReportProxy.SaveReportTemplateAsync(objReportColor, strImageName);
            ReportProxy.SaveReportTemplateCompleted += oProxy_SaveReportTemplateCompleted;
        }

        void oProxy_SaveReportTemplateCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Unsubscribes before reporting, so each save shows exactly one error or success
            // message.
            ReportProxy.SaveReportTemplateCompleted -= oProxy_SaveReportTemplateCompleted;
            if(e.Error!=null)
            MyMessageHelper.ShowError(e.Error);
            else
            MyMessageHelper.ShowMessage("Added successfully");
        }

        public void Dispose()
        {
            // Handlers are removed before Abort, so a completion raised during or after the abort
            // does not reach this control.
            if (oProxy != null)
            {
                oProxy.GetReportSettingsCompleted -= oProxy_GetReportSettingsCompleted;
                oProxy.Abort();
                oProxy = null;
            }
            if (ReportProxy != null)
            {
                ReportProxy.SaveReportTemplateCompleted -= oProxy_SaveReportTemplateCompleted;
                ReportProxy.Abort();
                ReportProxy = null;
            }
            if (_PreviewModel != null)
            {
                _PreviewModel.Clear();
                _PreviewModel = null;
            }
            // The picker controls are cleared, and then the field references, DataContext and
            // Content are all set to null, so the control keeps no settings or UI after disposal.
            this.add.Click -= add_Click;
            this.add = null;
            this.documentPreview1 = null;
            GroupHeaderDataBC.Clear();
            GroupHeaderDataFC.Clear();
            GroupHeaderLableBC.Clear();
            GroupHeaderLableFC.Clear();
            PageHeaderDataBC.Clear();
            PageHeaderDataFC.Clear();
            PageHeaderLableBC.Clear();
            PageHeaderLableFC.Clear();
            pagetitle.Clear();
            ReportFooterBC.Clear();
            ReportFooterFC.Clear();
            TableHeader1BackColor.Clear();
            TableHeader1ForeColor.Clear();
            TableHeader2BackColor.Clear();
            TableHeader2ForeColor.Clear();
            TableRowEvenBC.Clear();
            TableRowEvenFC.Clear();
            TableRowOddBC.Clear();
            TableRowOddFC.Clear();
            GroupHeaderDataBC = GroupHeaderDataFC =
           GroupHeaderLableBC = GroupHeaderLableFC =
           PageHeaderDataBC = PageHeaderDataFC =
           PageHeaderLableBC = PageHeaderLableFC =
           pagetitle = ReportFooterBC = ReportFooterFC =
           TableHeader1BackColor = TableHeader1ForeColor =
           TableHeader2BackColor = TableHeader2ForeColor =
           TableRowEvenBC = TableRowEvenFC = TableRowOddBC =
           TableRowOddFC = null;
            textEdit1 = textEdit1234 = null;
            strImageName = null;
            layoutItem1 =layoutItem1234=null;
            if (lstReportSettings != null)
            {
                lstReportSettings.Clear();
                lstReportSettings = null;
            }
            lygpButtons = lyReportPreview = null;
            objReportColor = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
