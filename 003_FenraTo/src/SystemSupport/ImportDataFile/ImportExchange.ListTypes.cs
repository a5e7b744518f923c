/*
 * Declares nested helper types for the import control: a record whose fields are all strings,
 * holding an exchange's order and trade numbers and times plus an error text, and an equality
 * comparer for ExchSpanMarginSC. The comparer equates entries by EXCHCODE alone, so hash-based
 * operations such as Distinct treat entries sharing a code as one.
 */
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System.Windows.Documents;
using System.Windows.Controls.Primitives;
using System.Xml.Serialization;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using AppControls;
using Model;
using System.Linq.Expressions;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Helpers;
using System.Security.Cryptography;
using ICSharpCode.SharpZipLib.Zip;
using System.Management;
using System.ServiceModel;
using System.Windows.Interactivity;
using System.Data.SqlClient;
using System.Windows.Threading;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Data;

namespace FenraTo.SystemSupport.ImportDataFile
{
    /// <summary>
    /// Interaction logic for ImportExchange.xaml
    /// </summary>
    public partial class ImportExchange : BaseControl, IBaseControl
    {

        #region "List Declaration "


        /// <summary>
        /// Order and trade times are kept as raw text rather than parsed values.
        /// </summary>
        public class OrdertimeSC
        {
            public string Exchange { get; set; }

            public string NORDERNO { get; set; }

            public string NTRADENO { get; set; }

            public string DORDERTM { get; set; }

            public string DTRADETM { get; set; }

            public string Error { get; set; }
        }

        public class ListComparer : IEqualityComparer<ExchSpanMarginSC>
        {

            /// <summary>
            /// Only EXCHCODE is compared, so entries with the same code but other differing fields
            /// count as equal.
            /// </summary>
            public bool Equals(ExchSpanMarginSC obj1, ExchSpanMarginSC obj2)
            {
                if (obj1.EXCHCODE == obj2.EXCHCODE)
                {
                    return true;
                }
                else
                    return false;
            }
            /// <summary>
            /// Hashing EXCHCODE keeps this consistent with Equals, so equal entries land in the
            /// same hash bucket.
            /// </summary>
            public int GetHashCode(ExchSpanMarginSC obj1)
            {
                return obj1.EXCHCODE.GetHashCode();
            }

        }


        #endregion
    }
}
