/*
 * Shows a report preview inside a user control, either from a report object built in the program
 * or from a report name loaded through a report service. The first constructor wraps the given
 * report in a local preview model, builds its document at once and places the control in a tab of
 * the supplied base control. The second constructor only prepares a service-backed preview model.
 * CreateDocument must then be called to bind the control, start document creation and show a modal
 * window whose progress display follows the model's progress notifications.
 */
#region using directives

using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Data;
using DevExpress.Data.Filtering;
using DevExpress.Mvvm;
using DevExpress.Mvvm.Native;
using DevExpress.Mvvm.UI;
using DevExpress.Mvvm.Xpf;
using DevExpress.Data.Filtering.Exceptions;
using System.ComponentModel;
using DevExpress.Xpf.Reporting;
using DevExpress.Xpf.Printing;
using DevExpress.DocumentServices.ServiceModel.DataContracts;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Docking;
using AppControls;

#endregion

namespace FenraTo
{
    public partial class ReportModel : UserControl
    {
        /// <summary>
        /// Window that hosts ProgressBar while CreateDocument runs; it is sized and shown there,
        /// and the progress handler hides it once loading ends.
        /// </summary>
        DXWindow mTnkrWnd = new DXWindow();
        /// <summary>
        /// When false, CreateDocument hides the window instead of showing it, and the progress
        /// handler forces IsLoading to false.
        /// </summary>
        public bool ShowProgressbar = true;
        MainPage ProgressBar = new MainPage();
        /// <summary>
        /// Previews a report built in the program; showTruck and IsShare (which some screens pass)
        /// have no effect here and no progress window is used.
        /// </summary>
        public ReportModel(DevExpress.XtraReports.IReport mIReport, AppControls.BaseControl objbase, object vHeader = null,bool showTruck=true, bool IsShare=false)
        {
            
            InitializeComponent();
           
            // The local preview model is used only by this constructor, and PreviewModel stays
            // unset on this path.
            vXtraReportPreviewModel = new XtraReportPreviewModel();
            vXtraReportPreviewModel.Report = mIReport;
            reportDocumentPreview.Model = vXtraReportPreviewModel;
            mIReport.CreateDocument(true);
            // Either branch hands the control itself to the base control as a new tab, with the
            // given header when one is passed.
            if (vHeader == null)
                objbase.AddTabItem(this, null);
            else
                objbase.AddTabItem(this, vHeader);
           
        }
        public ReportModel(string reportTypeName,string service,bool SHowProgressbar=true)
        {
            InitializeComponent();
            
            reportName = reportTypeName;

            PreviewModel = CreateReportPreviewModel(reportName, service);
            // ShowProgressbar already defaults to true, so only a false value needs storing.
            if(SHowProgressbar==false)
            {
                this.ShowProgressbar = SHowProgressbar;
            }
        }
        /// <summary>
        /// Parameters and DocumentPreviewModel read straight through PreviewModel.
        /// </summary>
        public DevExpress.DocumentServices.ServiceModel.IParameterContainer Parameters { get { return PreviewModel.Parameters; } }
        public IDocumentPreviewModel DocumentPreviewModel { get { return PreviewModel; } }
        public ReportPreviewModel PreviewModel { get { return (ReportPreviewModel)GetValue(PreviewModelProperty); } set { SetValue(PreviewModelProperty, value); } }
                public ReportModelContentTabs ActiveTab { get { return (ReportModelContentTabs)GetValue(ActiveTabProperty); } set { SetValue(ActiveTabProperty, value); } }
        public static readonly DependencyProperty PreviewModelProperty = DependencyProperty.Register("PreviewModel", typeof(IDocumentPreviewModel), typeof(ReportModel), new PropertyMetadata(null));
        public static readonly DependencyProperty DesignerViewModelProperty;
        public enum ReportModelContentTabs { Preview, Designer }
        bool isDesignerTabActivated;
        public object QueryParameters { get { return GetValue(QueryParametersProperty); } set { SetValue(QueryParametersProperty, value); } }
        public static readonly DependencyProperty QueryParametersProperty = DependencyProperty.Register("QueryParameters", typeof(object), typeof(ReportModel), new PropertyMetadata(null));
        /// <summary>
        /// The change callback passes the old and new tab values to OnActiveTabChanged on the
        /// instance whose ActiveTab changed.
        /// </summary>
        public static readonly DependencyProperty ActiveTabProperty = DependencyProperty.Register("ActiveTab", typeof(ReportModelContentTabs), typeof(ReportModel), new PropertyMetadata(ReportModelContentTabs.Preview, (DependencyObject d, DependencyPropertyChangedEventArgs e) => ((ReportModel)d).OnActiveTabChanged((ReportModelContentTabs)e.OldValue, (ReportModelContentTabs)e.NewValue)));

        static void IsPanelClosedPropertyChanged(DependencyObject sender, DependencyPropertyChangedEventArgs e)
        {
            MessageHelper.Show("Document panel " + ((DocumentPanel)sender).Caption + " is closing.");
        }


        #region CreateRepotr
        private ReportPreviewModel CreateReportPreviewModel(string reportName,string service)
        {
            // The model fetches the named report from the service address, fits pages to the view
            // width and keeps the parameters panel closed until the user opens it.
            return new ReportPreviewModel
            {
                ReportName = reportName,
                ZoomMode = new ZoomFitModeItem(ZoomFitMode.PageWidth),
                ServiceUri=service,
                AutoShowParametersPanel = false,
            };
        }
        public void CreateDocument()
        {
            // Making the control its own data context lets the XAML bind to PreviewModel and the
            // other properties declared here.
            DataContext = this;
            // The handler is attached before PreviewModel.CreateDocument so that progress
            // notifications raised during document creation reach the progress display.
            PreviewModel.PropertyChanged += new PropertyChangedEventHandler(
            delegate(object src, PropertyChangedEventArgs res)
            {
                if (res.PropertyName == "ProgressValue")
                {
                    // The display counts down from Maximum: with Maximum at 100 and a
                    // ProgressValue of 30, ProgressPercentage becomes 70.
                    this.ProgressBar.ProgressPercentage =this.ProgressBar.Maximum-PreviewModel.ProgressValue;
                }
                else if (res.PropertyName == "ProgressVisibility")
                {
                    // Maximum is reset to 100 on every visibility change, so later ProgressValue
                    // updates subtract from 100.
                    this.ProgressBar.Maximum = 100;
                    if (this.ShowProgressbar)
                    {
                        this.ProgressBar.IsLoading = PreviewModel.ProgressVisibility;
                    }
                    else
                        this.ProgressBar.IsLoading = false;
                    // Once loading ends, the progress display's exit runs and the hosting window
                    // is hidden; with ShowProgressbar false this happens on every visibility
                    // change.
                    if (this.ProgressBar.IsLoading == false)
                    {
                       
                        this.ProgressBar.TruckExit();

                        mTnkrWnd.Hide();
                    }
                }
            });
            PreviewModel.CreateDocument();
            mTnkrWnd.Content = this.ProgressBar;
            mTnkrWnd.HorizontalAlignment = HorizontalAlignment.Left;
            mTnkrWnd.VerticalAlignment = VerticalAlignment.Top;
            mTnkrWnd.Width = 350;
            mTnkrWnd.Height =350;
            mTnkrWnd.Title = "Report Progress Bar";
            // ShowDialog blocks the caller until the window closes, so when the progress display
            // is turned off the window is only hidden and CreateDocument returns straight away.
            if (this.ShowProgressbar == false)
            {
                mTnkrWnd.Hide();
            }
            else { mTnkrWnd.ShowDialog(); }
        }
        #endregion

        #region methods
        public string GetTitle() { return "Report"; }

        void OnActiveTabChanged(ReportModelContentTabs previousTab, ReportModelContentTabs activeTab)
        {
        }
        public void IntializeCRUD()
        {
        }
        
        #endregion

        #region props
        XtraReportPreviewModel vXtraReportPreviewModel;
        string reportName;

        public string service { get; set; }
        

        #endregion


        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
    }

}
