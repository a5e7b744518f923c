using System.Windows;

namespace LoaderDemo
{
    public partial class App : Application
    {
    }
}
