/*
 * Up and Down key releases skip the base ListBoxEdit's PreviewKeyUp handling; other keys go to the
 * base class as usual.
 */
using DevExpress.Xpf.Editors;
using System.Windows.Input;

namespace AppControls
{
    public class MyListBoxEdit : ListBoxEdit
    {
        protected override void OnPreviewKeyUp(KeyEventArgs e)
        {
            if (e.Key == Key.Down)
            {
            }
            else if (e.Key == Key.Up)
            {
            }
            else
            {
                base.OnPreviewKeyUp(e);
            }
        }
    }

}
