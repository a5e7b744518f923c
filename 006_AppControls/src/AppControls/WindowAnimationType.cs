using System.Windows;
using System.Windows.Media.Animation;

namespace AppControls
{ 
    /// <summary>
    /// None is zero, so an unset animation type means no animation.
    /// </summary>
    public enum WindowAnimationType
    {
        None,
        Fade, Width, Height, Fly,
        Rotate, Rotate3DHorizontal, Rotate3DVertical,
        Custom
    }

}
