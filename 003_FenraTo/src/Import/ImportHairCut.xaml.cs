/*
 * Declares a partial WPF control class deriving from BaseControl that holds an upload-success
 * event, two search boxes, an uploader, a settlement list and a date as per-instance state.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using Model;
using FenraTo.Common;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;


namespace FenraTo.Import
{
    /// <summary>
    /// Interaction logic for ImportHairCut.xaml
    /// </summary>
    public partial class ImportHairCut : BaseControl, AppControls.IBaseControl
    {
        public event EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs> UploadedSuccessfully;
        /// <summary>
        /// Only objConfolder is created with the control; objUploader and generateCol stay null
        /// until assigned.
        /// </summary>
        SearchBox objConfolder = new SearchBox(); Uploader objUploader; SearchBox generateCol;
        /// <summary>
        /// Null until assigned.
        /// </summary>
        List<getSettlementMaster> _listFiltered;
        /// <summary>
        /// Until set, this DateTime holds its default, DateTime.MinValue.
        /// </summary>
        DateTime tdTransactiondate;
    }
}
