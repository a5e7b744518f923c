/*
 * A tile that gives itself a fixed height of 60, a style looked up in the application resources,
 * and a random background from an 11-colour palette. A static Count remembers the last colour
 * index chosen, so two tiles created one after another never get the same colour.
 */
using System;
using System.Windows.Media;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.LayoutControl;

namespace AppControls
{
    public class MyMenuStyleTile : Tile
    {
        /// <summary>
        /// This holds the palette index chosen most recently by any tile; -1 means no tile has
        /// picked a colour yet.
        /// </summary>
        public static int Count = -1;
        /// <summary>
        /// The palette has eleven entries at indexes 0 to 10, which matches the exclusive upper
        /// bound of 11 in rd.Next.
        /// </summary>
        private Color[] colors = new Color[]{
                                                   System.Windows.Media.Color.FromArgb(255,220, 79, 173)
                                                ,System.Windows.Media.Color.FromArgb(255,172, 25, 61)
                                                ,System.Windows.Media.Color.FromArgb(255,210, 71, 38)
                                                ,System.Windows.Media.Color.FromArgb(255,255, 143, 50)
                                                ,System.Windows.Media.Color.FromArgb(255,130, 186, 0)
                                                ,System.Windows.Media.Color.FromArgb(255,0, 138, 23)
                                                ,System.Windows.Media.Color.FromArgb(255,3, 179, 178)
                                                ,System.Windows.Media.Color.FromArgb(255,0, 130, 153)
                                                ,System.Windows.Media.Color.FromArgb(255,0, 114, 198)
                                                ,System.Windows.Media.Color.FromArgb(255,70,  23, 180)
                                                ,System.Windows.Media.Color.FromArgb(255,140,0,149)
                                            };
        public MyMenuStyleTile()
            : base()
        {
            this.Height = 60;
            // The `as` cast leaves Style null if the key is missing or the resource is not a
            // Style.
            this.Style = Application.Current.Resources["MyMenuStyleTileStyle"] as Style;
            // This TimeSpan constructor takes days, hours, minutes, seconds and milliseconds, so
            // the interval is 4 ms.
            this.ContentChangeInterval = new TimeSpan(0, 0, 0, 0, 4);
            this.Background = color;
        }


        /// <summary>
        /// Each read returns a new brush and advances the shared Count, so a read made just to
        /// inspect the value still changes the colour the next tile gets.
        /// </summary>
        public SolidColorBrush color
        {
            get
            {
                Random rd = new Random();
                int colorIndex = 0;
                while (true)
                {
                    // If Count is 3 and the draw gives 3, the loop draws again; a draw of 7 sets
                    // Count to 7 and picks colors[7].
                    colorIndex = rd.Next(0, 11);
                    if (Count == -1)
                    {
                        Count = colorIndex;
                        break;
                    }
                    else
                    {
                        if (colorIndex != Count)
                        {
                            Count = colorIndex;
                            break;
                        }
                    }
                }

                return new SolidColorBrush(colors[colorIndex]);
            }
        }
    }
}
