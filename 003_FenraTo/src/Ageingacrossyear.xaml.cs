using System;
using AppControls;
using System.Collections.Generic;
using System.Windows;
using Model;
using DevExpress.XtraReports.UI;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for Ageingacrossyear.xaml
    /// </summary>
    public partial class Ageingacrossyear : BaseControl, IBaseControl
    {
        /// <summary>
        /// Starts as an empty list, so code reading it before any load finds no entries, not null.
        /// </summary>
        private List<EmailLogGrid> mlist { get; set; } = new List<EmailLogGrid>();

        // The start and end dates the screen shows (used by .2 and .7); the class is declared as in
        // Ageingacrossyear.9, a piece of another version that stays out of the build.
        public class modDates
        {
            DateTime _Sdate;
            DateTime _Edate;

            public DateTime Sdate
            {
                get { return _Sdate; }
                set { _Sdate = value; }
            }

            public DateTime Edate
            {
                get { return _Edate; }
                set { _Edate = value; }
            }
        }
    }
}
