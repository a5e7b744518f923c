/*
 * Names animation kinds with None as zero and the default; values follow declaration order, so
 * inserting a name renumbers every later one.
 */
using System.Windows;
using System.Windows.Media.Animation;

namespace AppControls
{ 
    public enum WindowAnimationType
    {
        None,
        Fade, Width, Height, Fly,
        Rotate, Rotate3DHorizontal, Rotate3DVertical,
        /// <summary>
        /// Custom ends the first group; the names below it are alphabetical.
        /// </summary>
        Custom,
        // names the screens give that no animation here plays
        Both, Bottom, Bounce, Centre, DropUp, ExpandDown, FadeIn, FadeInOut, Flight, Flip,
        FromBottom, FromTop, FromTopLeft, Scale, ScaleDown, ScaleToEllipse, Slide, SlideAndFade,
        SlideDown, SlideFromTop, SlideInFromTop, SlideUp, ZoomFromTop, ZoomIn, ZoomInOut,
        ZoomIntoScreenCenter
    }

}
