/*
 * Sets up the column layouts of four brokerage grids on this control. Each Generate method fills
 * six parallel pipe-delimited strings (headers, widths, data types, field names, visibility and
 * summary flags) and passes them, with its target grid, to one shared SearchBox instance. The
 * overloaded constructor calls the four methods in a fixed order unless given "SebiFundsRelease";
 * the parameterless constructor configures no grids.
 */
using AppControls;
using System.Windows;
using System.Windows.Controls;
using TalteTra;
using DevExpress.Xpf.Grid;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransaBrokMultiGrid.xaml
    /// </summary>
    public partial class TransaBrokMultiGrid : BaseControl, IBaseControl
    {
        SearchBox mGridGenrater = new SearchBox();
        /// <summary>
        /// These fields act as scratch space: each Generate method overwrites all six, so after
        /// construction they hold the client grid's layout.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcOptionCalled = string.Empty;
        public TransaBrokMultiGrid()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The option string is only tested here and is not stored.
        /// </summary>
        public TransaBrokMultiGrid(string Optioncalled)
        {
            InitializeComponent();
            // String inequality is ordinal and case-sensitive, so any other spelling, or null,
            // still builds all four grids.
            if (Optioncalled != "SebiFundsRelease")
            {
                this.GenerateBrowseBrok();
                this.GenerateBrowseTerminal();
                this.GenerateBrowseSecurity();
                this.GenerateBrowseClient();
            }
        }

        private void GenerateBrowseBrok()
        {
            // Position i in every string describes column i; all six strings list four entries in
            // the same order.
            lcFieldHeader = "Exch|Booktype|Settlement|Brokerage";
            lnColumnWidth = "40|80|77|90";
            lcDataType = "C|C|N|N2";
            lcFieldName = "ExchCode|BookType|NVallan|Brokerage";
            lcColumnVisible = "Y|Y|Y|Y";
            // Only the Brokerage column is flagged for a summary here, unlike the other three
            // grids.
            lcColumnSummary = "N|N|N|Y";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTrnBokerage, "", false, "", "");
       }

        private void GenerateBrowseTerminal()
        {
            // Same layout as the brokerage grid, with a Terminal column inserted fourth.
            lcFieldHeader = "Exch|Booktype|Settlement|Terminal|Brokerage";
            lnColumnWidth = "40|80|77|70|90";
            lcDataType = "C|C|N|C|N2";
            lcFieldName = "ExchCode|BookType|NVallan|STerminal|Brokerage";
            lcColumnVisible = "Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTrnBokMultiTerminal, "", false, "", "");
        }

        private void GenerateBrowseSecurity()
        {
            lcFieldHeader = "Exch|Booktype|Settlement|Security Name|Brokerage";
            lnColumnWidth = "40|80|77|150|90";
            lcDataType = "C|C|N|C|N2";
            lcFieldName = "ExchCode|BookType|NVallan|AccountName|Brokerage";
            lcColumnVisible = "Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTrnBokMultiSecurity, "", false, "", "");
        }
        private void GenerateBrowseClient()
        {
            lcFieldHeader = "Exch|Booktype|Settlement|Client Name|Brokerage";
            lnColumnWidth = "40|80|77|150|90";
            lcDataType = "C|C|N|C|N2";
            // Binds the same AccountName field as the security grid; only the header text differs.
            lcFieldName = "ExchCode|BookType|NVallan|AccountName|Brokerage";
            lcColumnVisible = "Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTrnBokMultiClient, "", false, "", "");

        }       
        /// <summary>
        /// Returns an empty title; the focus control below is null and Dispose does nothing.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        { }
    }
}
