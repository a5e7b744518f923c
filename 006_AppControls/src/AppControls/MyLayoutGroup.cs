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
            
            // The frame holds this group as its content only during setup, so the group can still
            // be added to a layout.
            g.Content = this;
            g.Header = this.Header;
            g.Background = new SolidColorBrush(Colors.Red);
            g.Content = null;
        }
        #endregion
        
    }
}
