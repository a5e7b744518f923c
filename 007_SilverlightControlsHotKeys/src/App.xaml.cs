using System.Windows;

namespace Silverlight.Controls.HotKeys
{
    public partial class App : Application
    {
    }
}
