using System.Windows;

namespace FenraTo
{
    /// <summary>
    /// Window of the "TelriTra" login style (App.config LoginStyle): the login view in a window of
    /// its own; App asks before closing it.
    /// </summary>
    public partial class TelriTraLogin : Window
    {
        LoginWindow LoginBoxControl = null;

        public TelriTraLogin()
        {
            InitializeComponent();
            LoginBoxControl = new LoginWindow();
            LayoutRoot.Children.Add(LoginBoxControl);
        }
    }
}
