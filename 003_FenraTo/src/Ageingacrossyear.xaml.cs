/*
 * Partial control class built on BaseControl that holds a private list of EmailLogGrid rows, which
 * starts out empty.
 */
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
        /// The initializer makes the list empty rather than null, so it can be read before anything
        /// assigns it.
        /// </summary>
        private List<EmailLogGrid> mlist { get; set; } = new List<EmailLogGrid>();
    }
}
