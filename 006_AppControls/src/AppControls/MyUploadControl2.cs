/*
 * Upload control that only sets package size and total-progress defaults; GetUploadItem returns
 * null for any item.
 */
using FenraTo;
using DevExpress.Xpf.Controls;
using System.Windows;

namespace AppControls
{
    public class MyUploadControl2 : UploadControl
    {
        public MyUploadControl2()
        {
            PackageSize = 222222;
            ShowTotalUploadProgress = true;
        }

        public object GetUploadItem(ItemInfo info)
        {
            return null;
        }
    }
}
