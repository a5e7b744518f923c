/*
 * A DevExpress Tile that carries a ParentMenuName string as a dependency property, null by
 * default.
 */
namespace AppControls
{
    using DevExpress.Xpf.LayoutControl;
    using System.Windows;
    using System.Windows.Controls;

    public class MyTileControl : Tile
    {
        public MyTileControl() : base()
        {

        }
        



        /// <summary>
        /// As a dependency property the name can be bound or styled, and the wrapper below reads
        /// and writes it only through GetValue and SetValue.
        /// </summary>
        public static readonly DependencyProperty ParentMenuNameProperty = DependencyProperty.Register("ParentMenuName",
typeof(string), typeof(MyTileControl), new PropertyMetadata(null, (src, d) =>
{
    MyTileControl ctrl = (MyTileControl)src;
}));

        public string ParentMenuName
        {
            get { return (string)GetValue(ParentMenuNameProperty); }
            set { SetValue(ParentMenuNameProperty, value); }
        }
    }
}
