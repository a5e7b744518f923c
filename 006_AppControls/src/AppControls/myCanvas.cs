/*
 * A Canvas offset by a margin of -100 on the left and -500 on top.
 */
namespace AppControls
{
    using System.Windows;
    using System.Windows.Controls;

    public class myCanvas : Canvas
    {
        public myCanvas() : base()
        {
            Margin = new Thickness(-100, -500, 0, 0);
        }
    }
}
