/*
 * Look-up editor fixed at 24 units high whose mouse-wheel spinning is off by default and turned on
 * only while the editor has focus.
 */
using DevExpress.Xpf.Grid.LookUp;

namespace AppControls
{
    public class MyLookUpEdit : LookUpEdit
    {
        public MyLookUpEdit()
            :base()
        {
            this.AllowSpinOnMouseWheel = false;
            this.Height = 24;
            this.GotFocus += (s, e) =>
            {
                this.AllowSpinOnMouseWheel = true;
            };
            this.LostFocus += (s, e) =>
            {
                this.AllowSpinOnMouseWheel = false;
            };
        }
    }
}
