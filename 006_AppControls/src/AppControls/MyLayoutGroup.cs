using DevExpress.Xpf.LayoutControl;
using System.Windows.Media;

namespace AppControls
{
    /// <summary>
    /// LayoutGroup whose constructor builds objects it does not keep.
    /// </summary>
    public class MyLayoutGroup : LayoutGroup
    {
        #region // Constructor
        public MyLayoutGroup() : base()
        {
            DevExpress.Xpf.Core.GroupFrame g = new DevExpress.Xpf.Core.GroupFrame();
            LayoutControl c = new LayoutControl();
           
            LayoutGroup gr = new LayoutGroup();
            
            // Setting this group as the content of a frame that is never shown does not add it to
            // any visual tree.
            g.Content = this;
            g.Header = this.Header;
            g.Background = new SolidColorBrush(Colors.Red);
        }
        #endregion
        
    }
}
