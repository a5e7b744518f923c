/*
 * A date-and-time editor fixed to day/month/year hours:minutes for both input and display;
 * mouse-wheel spinning is switched on only while it holds focus, so scrolling past it does not
 * alter the value.
 */
using DevExpress.Xpf.Editors;
using System.Windows;

namespace AppControls
{
    public class MyDateEdit : DateEdit
    {
        public MyDateEdit()
        {
            AllowSpinOnMouseWheel = false;
            Height = 24;
            Mask = "dd/MM/yyyy HH:mm";
            MaskType = MaskType.DateTimeAdvancingCaret;
            CausesValidation = false;
            ShowClearButton = false;
            MaskUseAsDisplayFormat = true;
            DisplayFormatString = "dd/MM/yyyy HH:mm";

            this.GotFocus += (s, e) =>
            {
                AllowSpinOnMouseWheel = true;
            };
            this.LostFocus += (s, e) =>
            {
                AllowSpinOnMouseWheel = false;
            };
        }
    }
}
