/*
 * Shows client report delivery rows in a DevExpress grid, whose ItemsSource list is the only store
 * for those rows. Callers reset with MakeCountZero, append rows per report with AddReportsData,
 * then patch status and file name through UpdateData, matching by client and report code. Dispose
 * detaches and nulls the grid, its columns and the layout, after which the list property yields
 * null. BooktypeComparer gives Booktype value equality by its BookType field.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Both arguments must be non-null; two Booktype objects with the same BookType value count as
    /// equal, and GetHashCode hashes that same field so equal items share a hash, as hash-based
    /// LINQ operators such as Distinct require.
    /// </summary>
    public class BooktypeComparer : IEqualityComparer<Model.Booktype>
    {
        public bool Equals(Booktype x, Booktype y)
        {
            if (x.BookType == y.BookType)
                return true;
            else
                return false;
        }

        public int GetHashCode(Booktype obj)
        {
            return obj.BookType.GetHashCode();
        }
    }
    /// <summary>
    /// Interaction logic for DigitallySignedReportsGrid.xaml
    /// </summary>
    public partial class DigitallySignedReportsGrid : BaseControl, IBaseControl, System.Windows.Markup.IComponentConnector
    {
        #region Properties
        /// <summary>
        /// Reads and writes the grid's ItemsSource directly, so no separate field holds the rows;
        /// if the grid is gone or its source is another type, get returns null and set does
        /// nothing.
        /// </summary>
        private List<ComnDigitallyClntsRptsGridData> listcommondata
        {
            get
            {
                if (gridclscripdet != null)
                    return gridclscripdet.ItemsSource as List<ComnDigitallyClntsRptsGridData>;
                return null;
            }
            set
            {
                if (gridclscripdet != null)
                    gridclscripdet.ItemsSource = value;
            }
        }

        #endregion

        #region Constructor
        public DigitallySignedReportsGrid()
        {
            this.InitializeComponent();
            listcommondata = new List<Model.ComnDigitallyClntsRptsGridData>();
            
        }

        
        #endregion

        #region Methods
        /// <summary>
        /// Makes sure a list exists and empties it, so later AddReportsData calls start from zero
        /// rows.
        /// </summary>
        public void MakeCountZero()
        {
            if (listcommondata == null)
                listcommondata = new List<ComnDigitallyClntsRptsGridData>();
            listcommondata.Clear();
        }

        public void AddReportsData(List<Model.EmailLogGrid> _listalldata, string _ReportCode, string _ReportName)
        {
            // Each log row becomes one grid row tagged with the given report code and name; rows
            // are only appended, never merged, so passing the same data twice duplicates them.
            _listalldata.ForEach(X =>
            {
                listcommondata.Add(new ComnDigitallyClntsRptsGridData()
                {
                    ClientCode = X.CCLIENTCODE,
                    ClientName = X.CCLIENTNAME,
                    ReportCode = _ReportCode,
                    ReportName = _ReportName,
                    Exchange = X.EXCHCODE,
                    BookType = X.BOOKTYPE,
                    Vallan = X.Settlement,
                    FileName = X.FILENAME,
                    Status = X.CSENDSTATUS
                });
            });

        }

        public void UpdateData(List<Model.ReportStatus> _listdata, string _ReportCode)
        {
            foreach (var item in _listdata)
            {
                // Client codes match after trimming both sides, so "C01 " matches "C01", while the
                // report code must match exactly; every matching row is updated, and a later
                // status item for the same client overwrites an earlier one.
                listcommondata.Where(X => X.ClientCode.Trim() == item.ClientID.Trim() && X.ReportCode == _ReportCode).ToList().ForEach(Z =>
                {
                    Z.Status = item.Status;
                    Z.FileName = item.FileName;
                });
            }
        }

        public string GetTitle()
        {
            return "Digitally Signed Reports Screen";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.gridclscripdet;
            }
        }
        public void Dispose()
        {
            // Headers and field names are cleared before the column references are nulled, because
            // after that the columns can no longer be reached.
            this.colClientCode.Header = this.colClientName.Header = this.colReportCode.Header = this.colReportName.Header = this.colExchange.Header = this.colBookType.Header = this.colVallan.Header = this.colFileName.Header = this.colStatus.Header = null;
            this.colClientCode.FieldName = this.colClientName.FieldName = this.colReportCode.FieldName = this.colReportName.FieldName = this.colExchange.FieldName = this.colBookType.FieldName = this.colVallan.FieldName = this.colFileName.FieldName = this.colStatus.FieldName = null;
            this.colClientCode = this.colClientName = this.colReportCode = this.colReportName = this.colExchange = this.colBookType = this.colVallan = this.colFileName = this.colStatus = null;
            if (gridclscripdet != null)
            {
                gridclscripdet.DataContext = null;
                gridclscripdet.TotalSummary.Clear();
                gridclscripdet.GroupSummary.Clear();
                gridclscripdet.ItemsSource = null;
                gridclscripdet.Columns.Clear();
            }
            vwClScripDet = null;
            gridclscripdet = null;
            if (listcommondata != null)
                listcommondata.Clear();
            listcommondata = null;
            this.lytGrp.Children.Clear();
            this.lytGrp.Header = null;
            this.lytGrp = null;
            this.LayoutRoot.DataContext = null;
            this.LayoutRoot.Children.Clear();
            this.LayoutRoot = null;
            this.Content = null;
        }
        #endregion
    }



}
