using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using Model;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Timers;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using FenraTo.CustomControl;

using System.Security.Cryptography.X509Certificates;



namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegCumulative : AppControls.BaseControl, IBaseControl
    {
        /// <summary>
        /// Static, so one handler is shared by every instance of this control. It stays null until
        /// something assigns it, so callers must check for null before invoking it.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        #region Declaration

        /// <summary>
        /// The menu option this report runs for; SelectionCriteria, GridColumGenerator and the
        /// print paths branch on it. The dashboard sets it after construction.
        /// </summary>
        public string OptionType = string.Empty;
        private bool IsDashBoard = false;



        /// <summary>
        /// Null until it is loaded, so code must not enumerate it before then.
        /// </summary>
        List<Booktype> _BookType = null;

        Uploader objUploader = null;

        private string[] _Exchanges = null;
        private string[] _Values = null;

        #endregion

        #region writing Progressbar

        public delegate void WritingProgressHandler();
        /// <summary>
        /// Null while nothing is subscribed, so raise it only after a null check.
        /// </summary>
        public event WritingProgressHandler WritingProgress;

        internal FenraTo.CustomControl.PrintLoader _PrintTruckLoader;


        /// <summary>
        /// An auto-property that starts at zero for each new instance.
        /// </summary>
        private int _Counter
        {
            get;
            set;
        }

        #endregion writing Progressbar

        public CashSegCumulative(bool tlDashBoard) : this(string.Empty, tlDashBoard)
        {
        }

        public CashSegCumulative(string tcOptionType, bool tlDashBoard)
        {
            InitializeComponent();
            IsDashBoard = tlDashBoard;
            OptionType = tcOptionType;
            if (!string.IsNullOrEmpty(OptionType))
                GridColumGenerator();
        }

        public string GetTitle()
        {
            return "Global Report";
        }

        public Control DefaultFocusableControl
        {
            get { return txtAccCode; }
        }
    }
}
