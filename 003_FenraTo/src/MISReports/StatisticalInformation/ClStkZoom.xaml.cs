/*
 * A WPF control that shows nine statistical lists, each in its own grid and each supplied through
 * a write-only property. Setting a property rebinds its grid at once; nothing can be read back,
 * and the setters need no fixed order.
 */
using AppControls;
using Model;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for ClStkZoom.xaml
    /// </summary>
    public partial class ClStkZoom : BaseControl, IBaseControl
    {

        /// <summary>
        /// Like the eight setters below, this only writes: the list goes straight to one grid and
        /// no copy is kept in the control.
        /// </summary>
        public List<Turnover> turnOverSource
        {
            set
            {
                // Clearing first makes the grid drop its old items and read the list again, even
                // when the same list instance is passed twice. Passing null leaves the grid empty.
                grdOne.ItemsSource = null;
                grdOne.ItemsSource = value;
            }
        }

        public List<Interest> interestSource
        {
            set
            {
                grdTwo.ItemsSource = null;
                grdTwo.ItemsSource = value;
            }
        }

        public List<Netstock> netStockSource
        {
            set
            {
                grdThree.ItemsSource = null;
                grdThree.ItemsSource = value;
            }
        }

        public List<Ledgerbal> ledgerBalSource
        {
            set
            {
                grdFour.ItemsSource = null;
                grdFour.ItemsSource = value;
            }
        }

        public List<OtherthanShares> otherThanSharesSource
        {
            set
            {
                grdFive.ItemsSource = null;
                grdFive.ItemsSource = value;
            }
        }

        public List<Collshares> collateralSharesSource
        {
            set
            {
                grdSix.ItemsSource = null;
                grdSix.ItemsSource = value;
            }
        }

        public List<Chargemargin> chargeMarginSource
        {
            set
            {
                grdSeven.ItemsSource = null;
                grdSeven.ItemsSource = value;
            }
        }

        public List<Spanbreak> spanBreakSource
        {
            set
            {
                grdEight.ItemsSource = null;
                grdEight.ItemsSource = value;
            }
        }

        public List<Reldate> RelDateSource
        {
            set
            {
                grdNine.ItemsSource = null;
                grdNine.ItemsSource = value;
            }
        }

        public ClStkZoom()
        {
            // Creates the grids from the XAML, so the setters only work after construction.
            InitializeComponent();
        }

        public string GetTitle()
        {
            // The control gives no title.
            return string.Empty;
        }

        /// <summary>
        /// No control is offered for default focus.
        /// </summary>
        public Control DefaultFocusableControl { get { return null; } }
    }
}
