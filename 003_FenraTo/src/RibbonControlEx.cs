/*
 * Ribbon control that answers false to INavigationOwner.CanEnterMenuMode through an explicit
 * implementation.
 */
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Ribbon;
using System.Windows;

namespace FenraTo
{
    public class RibbonControlEx : RibbonControl, INavigationOwner, IBarsNavigationSupport
    {
        bool INavigationOwner.CanEnterMenuMode
        {
            get { return false; }
        }
    }
}
