/*
 * Subclasses the Xceed toolkit busy indicator without adding or changing any behavior.
 */
using Xceed.Wpf.Toolkit;

namespace AppControls
{
    public class MyBusyIndicator : BusyIndicator
    {
    }
}
