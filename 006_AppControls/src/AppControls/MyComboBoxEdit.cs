/*
 * A DevExpress combo box editor, 24 units high, whose selection changes with the mouse wheel only
 * while it has focus.
 */
using DevExpress.Xpf.Editors;
using System.Windows;

namespace AppControls {
    public class MyComboBoxEdit : ComboBoxEdit {
        public MyComboBoxEdit() {
            // Starts off so that wheel scrolling over an unfocused editor does not change its
            // value.
            AllowSpinOnMouseWheel = false;
            Height = 24;
            // The focus handlers switch wheel spinning on and off.
            GotFocus += (s, e) => {
                AllowSpinOnMouseWheel = true;
            };

            LostFocus += (s, e) => {
                AllowSpinOnMouseWheel = false;
            };
        }
    }
}
