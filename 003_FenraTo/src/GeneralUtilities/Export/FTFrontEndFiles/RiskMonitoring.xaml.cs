/*
 * Shows one of two grids, risk facts or market risk monitor rows. Each setter hides the other grid
 * before binding its own, so the list assigned last decides which grid is visible.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using System.Collections.Generic;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// RiskMonitoring.xaml에 대한 상호 작용 논리
    /// </summary>
    public partial class RiskMonitoring : BaseControl, IBaseControl
    {
        #region properties
        public List<ModelRelRiskFact> RiskFactItemSource
        {
            // Yields null when nothing is bound or the bound source is not a List of this row
            // type.
            get { return this.grdRelRiskFact.ItemsSource as List<ModelRelRiskFact>; }
            set
            {
                this.grdMarRiskMonitor.Visibility = System.Windows.Visibility.Hidden;
                this.grdRelRiskFact.Visibility = System.Windows.Visibility.Visible;

                // Clearing first makes reassigning the same list instance still count as a change,
                // so the grid reloads its rows.
                this.grdRelRiskFact.ItemsSource = null;
                this.grdRelRiskFact.ItemsSource = value;
            }
        }
        public List<ModelMarRiskMonitor> RiskMonitorItemSource
        {
            get { return this.grdMarRiskMonitor.ItemsSource as List<ModelMarRiskMonitor>; }
            set
            {
                this.grdRelRiskFact.Visibility = System.Windows.Visibility.Hidden;
                this.grdMarRiskMonitor.Visibility = System.Windows.Visibility.Visible;

                this.grdMarRiskMonitor.ItemsSource = null;
                this.grdMarRiskMonitor.ItemsSource = value;
            }
        }
        #endregion properties

        #region constructor
        public RiskMonitoring()
        {
            this.InitializeComponent();
            // Runs after InitializeComponent, which creates the grid; only the risk-fact grid gets
            // this column chooser state.
            this.grdRelRiskFact.View.ColumnChooserState = new DevExpress.Xpf.Core.DefaultColumnChooserState();
        }
        #endregion constructor

        #region ibasecontrol method
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        public string GetTitle()
        {
            return string.Empty;
        }

        public void Dispose()
        {
            this.RiskFactItemSource = null;
            // Runs second, so after disposal the market grid is the visible one, bound to null.
            this.RiskMonitorItemSource = null;
        }

        #endregion ibasecontrol method
    }

}
