/*
 * Sets up the WPF application class, with an empty constructor.
 */
using System.Windows;

namespace AppControls
{
    public partial class App : Application
    {
        public App()
        {

        }
    }
}
