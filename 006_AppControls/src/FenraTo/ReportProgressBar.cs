/*
 * Builds a report document from a preview model and shows it in a new tab of the given
 * BaseControl. It also closes a progress window that all callers share.
 */
using AppControls;
using DevExpress.Xpf.Printing;
using System.Windows;
using DevExpress.Xpf.Core;

namespace FenraTo
{
    public class ReportProgressBar
    {
        public ReportProgressBar()
        {

        }

        /// <summary>
        /// A single window instance serves the whole process and is created when the class is first
        /// used. CloseReportProgress acts on it.
        /// </summary>
        private static DXWindow oReportProgress = new DXWindow() { HorizontalAlignment = HorizontalAlignment.Left, VerticalAlignment = VerticalAlignment.Top, Width = 350, Height = 350, ShowInTaskbar = false, Title = "리포트 생성" };

        public static void ShowReport(ReportServicePreviewModel model, BaseControl objbase, object vHeader = null, bool showTruck = true)
        {
            DocumentPreview dp = new DocumentPreview();
            dp.Model = model;
            // The model is attached to the preview before its document is created.
            model.CreateDocument();

            if (vHeader == null)
            {
                DXTabItem oItem = objbase.AddTabItem(dp, null);
            }
            else
            {
                DXTabItem oItem = objbase.AddTabItem(dp, vHeader);
            }
        }

        public static void CloseReportProgress()
        {
            // Close is skipped when the window is not showing.
            if (oReportProgress.IsVisible)
                oReportProgress.Close();
        }
    }
}
