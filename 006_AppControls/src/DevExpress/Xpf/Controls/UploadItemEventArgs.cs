/*
 * Event data that keeps the ItemInfo passed to its constructor, with no null check, and exposes it
 * through a get-only property.
 */
using System;

namespace DevExpress.Xpf.Controls
{
    public class UploadItemEventArgs : EventArgs
    {
        public UploadItemEventArgs(ItemInfo itemInfo)
        {
            this.itemInfo = itemInfo;
        }

        public ItemInfo ItemInfo
        {
            get
            {
                return this.itemInfo;
            }
        }

        ItemInfo itemInfo;
    }
}
