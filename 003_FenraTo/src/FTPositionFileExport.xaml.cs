// The source of this screen is missing: the menu opens it with an export type (Menupage-Process.cs,
// brValteToFro2179, brOmnesys2176 and 13 more ids: 2 ValteTo, 3 AsianCITC, 5 FT, 6, 7 NOW, 8 exrupee, 9 Equate, 11 to
// 18 ...), and MISReports/ValtetoScheduler hosts it in a window for its "Dp Holding" job and reads cboVersionControl,
// spinage, txtBankPOAHrCut, cboExchange (a tblld row) and cboSelectionCriteria. How each export type is made, and
// what it fills those editors with, is nowhere in the repository (FTPositionExport, its sibling, takes a menu id and
// another service call). It is written as the plainest screen holding those elements; the menu items and the
// scheduler's "Dp Holding" parameters do not work.
using System.Windows.Controls;
using AppControls;

namespace FenraTo
{
    public partial class FTPositionFileExport : BaseControl, IBaseControl
    {
        /// <summary>A row of the exchange list: Str3 is what the scheduler sends for the chosen exchange.</summary>
        public class tblld
        {
            public string Str1 { get; set; }
            public string Str2 { get; set; }
            public string Str3 { get; set; }
        }

        // The export type the menu passes (see the menu case), and the window and scheduler screen
        // that host it when the scheduler opens it.
        private short tnExportType = 0;
        private BaseDXWindow loHostWindow = null;
        private BaseControl loScheduler = null;

        public FTPositionFileExport(short ExportType)
        {
            InitializeComponent();
            tnExportType = ExportType;
        }

        public FTPositionFileExport(BaseDXWindow HostWindow, BaseControl Scheduler)
        {
            InitializeComponent();
            loHostWindow = HostWindow;
            loScheduler = Scheduler;
        }

        public string GetTitle() { return "FT Position File Export"; }

        public Control DefaultFocusableControl { get { return null; } }

        public void Dispose()
        {
            loHostWindow = null;
            loScheduler = null;
        }
    }
}
