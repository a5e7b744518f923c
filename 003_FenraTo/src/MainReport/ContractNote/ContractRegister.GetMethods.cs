/*
 * Nests inside ContractRegister a small holder type with one read-write string property, Method,
 * stored in a private field without validation or change notification.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using Model;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Printing;
using System.Windows.Threading;

namespace FenraTo.MainReport.ContractNote
{
    public partial class ContractRegister : BaseControl
    {
        public class getMethods
        {
            private string pbd;

            /// <summary>
            /// Returns the last value assigned, null included, and null before any assignment.
            /// </summary>
            public string Method
            {
                get
                {
                    return pbd;
                }
                set
                {
                    pbd = value;
                }
            }
        }
    }
}
