/*
 * Shows a caller-supplied list of scrip valuation rows in a grid that takes default focus, keeping
 * the list only as the grid's ItemsSource.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Core;
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using TalteTra;

namespace FenraTo.Master.ClientMaster
{
    public partial class ScripSpecificValuationBrowse : BaseControl, IBaseControl
    {
        private List<ScripValuationGridBrowse> listScripwindow
        {
            // Uses an as-cast, so this yields null when the grid's source is not this list type.
            get { return gridScripvaluatnwin.ItemsSource as List<ScripValuationGridBrowse>; }
            set { gridScripvaluatnwin.ItemsSource = value; }
        }
        public ScripSpecificValuationBrowse(List<ScripValuationGridBrowse> listScripbrowse)
        {
            InitializeComponent();
            this.listScripwindow = listScripbrowse;

        }

        public string GetTitle()
        {
            return "Browse Window";
        }
        public Control DefaultFocusableControl
        {
            get { return gridScripvaluatnwin; }
        }
        public void Dispose()
        {
            // Swaps in an empty list so the grid stops showing the rows passed in.
            listScripwindow = new List<ScripValuationGridBrowse>();
        }
    }
}
