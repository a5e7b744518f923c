/*
 * A tile that takes its background from a fixed palette of eleven colours when it is constructed,
 * avoiding the palette index used by the previously created tile.
 */
using DevExpress.Xpf.LayoutControl;
using System;
using System.Windows.Media;

namespace AppControls
{
    public class MyCrocine : Tile
    {
        private Color[] colors = new Color[] {
Color.FromArgb(255, 220, 79, 173) ,
Color.FromArgb(255, 172, 25, 61)  ,
Color.FromArgb(255, 210, 71, 38)  ,
Color.FromArgb(255, 255, 143, 50) ,
Color.FromArgb(255, 130, 186, 0)  ,
Color.FromArgb(255, 0, 138, 23)   ,
Color.FromArgb(255, 3, 179, 178)  ,
Color.FromArgb(255, 0, 130, 153)  ,
Color.FromArgb(255, 0, 114, 198)  ,
Color.FromArgb(255, 70, 23, 180)  ,
Color.FromArgb(255, 140, 0, 149)
};
        /// <summary>
        /// Static and shared by every instance, it holds the last palette index drawn, with -1
        /// meaning none yet.
        /// </summary>
        public static int Count = -1;//统计变量
        /// <summary>
        /// Each read draws a new index and returns a new brush, retrying until the index differs
        /// from the last one and then storing it in Count.
        /// </summary>
        public SolidColorBrush color
        {
            get
            {
                int random = 0;
                while (true)
                {
                    random = new Random().Next(0, 11);
                    if (Count == -1)
                    {
                        Count = random;
                        break;
                    }
                    else if (random != Count)
                    {
                        Count = random;
                        break;
                    }

                }
                return new SolidColorBrush(colors[random]);
            }
        }
        public MyCrocine()
        {
            Height = 60;//设置高度
            Style = System.Windows.Application.Current.Resources["tileStyle"] as System.Windows.Style;//设置使用的样式
            // Four milliseconds between content changes.
            ContentChangeInterval = new TimeSpan(0, 0, 0, 0, 4);
            Background = color;
        }
    }
}
