/*
 * A TabControl subclass that adds nothing to the base behavior.
 */
using System.Windows.Controls;

namespace AppControls
{
    public class MyTabControl : TabControl
    {
        public MyTabControl()
        {

        }
    }
}
