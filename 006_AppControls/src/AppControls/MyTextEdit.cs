/*
 * A multiline DevExpress text editor with a visible vertical scroll bar, drawn with the
 * MyPasswordBoxEdit application template and edited through MyTextEditStrategy.
 */
namespace AppControls
{
    using DevExpress.Xpf.Editors;
    using System.Windows;
    using System.Windows.Controls;

    public class MyTextEdit : TextEdit
    {
        public MyTextEdit() : base()
        {
            AcceptsReturn = true;
            VerticalScrollBarVisibility = ScrollBarVisibility.Visible;

            // A missing resource, or one that is not a ControlTemplate, leaves Template null.
            this.Template = Application.Current.Resources["MyPasswordBoxEdit"] as ControlTemplate;
        }

        protected MyTextEditStrategy EditStrategy { get { return base.EditStrategy as MyTextEditStrategy; } }


        protected override EditStrategyBase CreateEditStrategy()
        {
            return new MyTextEditStrategy(this);
        }
    }
}
