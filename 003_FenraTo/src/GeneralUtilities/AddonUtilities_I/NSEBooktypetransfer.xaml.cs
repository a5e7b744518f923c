using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using System;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    public partial class NSEBooktypetransfer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Raised so listeners learn an upload has finished; carries the uploaded item in
        /// UploadItemEventArgs.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        /// <summary>
        /// Starts at zero until a settlement is chosen.
        /// </summary>
        int lnsettlement = 0;
    }
}
