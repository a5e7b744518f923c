/*
 * Partial WPF control class, derived from BaseControl and implementing IBaseControl, that declares
 * state shared across its parts: two dialog results, an uploader, a select-all check box, nullable
 * amounts, grid row handles, string arrays and a stream reader.
 */
using System.IO;
using System.Windows;
using System.Windows.Controls;
using Microsoft.Win32;
using FenraTo.QuanevoData.DpPool_Details;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using Model;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    public partial class NBFCtoPOA : AppControls.BaseControl, AppControls.IBaseControl
    {
        AppControls.ErrorWindow.Result msg;
        AppControls.ErrorWindow.Result clearmsg;
        Uploader objUploader;
        private CheckEdit chkallSelctn;
        POAtoNBFCBeneficiary exporttab;
        /// <summary>
        /// These start as null instead of zero, so a value never assigned stays distinguishable
        /// from an actual zero amount.
        /// </summary>
        double? shortg = null;
        double? stockg = null;
        double? permissble = null;
        private int rowhandle;

        #region Basic
        private string[] _Exchanges;
        private string[] _Values;
        #endregion

        private string[] lcString;
        private StreamReader sw;
        private int rowhandleg;
    }
}
