/*
 * A multiline DevExpress text editor drawn with the MyPasswordBoxEdit application template that
 * keeps Up and Down key releases from the base handler.
 */
namespace AppControls
{
    using DevExpress.Xpf.Editors;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;

    public class MyTextEdit2 : TextEdit
    {
        public MyTextEdit2() : base()
        {
            AcceptsReturn = true;

            this.Template = Application.Current.Resources["MyPasswordBoxEdit"] as ControlTemplate;
        }

        protected override void OnPreviewKeyUp(KeyEventArgs e)
        {
            // Releases of any other key go to the base handler unchanged.
            if (e.Key == Key.Down || e.Key == Key.Up)
            {
            }
            else
            {
                base.OnPreviewKeyUp(e);
            }
        }
    }
}
