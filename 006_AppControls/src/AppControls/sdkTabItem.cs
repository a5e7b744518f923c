/*
 * Tab item with its minimum height fixed at 30 units.
 */
using System.Windows.Controls;
namespace AppControls
{
    public class sdkTabItem:TabItem
    {
        public sdkTabItem()
        {
            MinHeight = 30;
        }
    }
}
