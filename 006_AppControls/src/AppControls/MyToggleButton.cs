/*
 * A ToggleButton subclass whose constructor only calls the base constructor.
 */
using System.Windows;
using System.Windows.Media.Animation;
using System.Windows.Controls.Primitives;

namespace AppControls
{
    public class MyToggleButton : ToggleButton
    {

        public MyToggleButton() : base()
        {

        }
    }
}
