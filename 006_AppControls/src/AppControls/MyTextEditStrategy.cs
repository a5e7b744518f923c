namespace AppControls
{
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Editors.EditStrategy;
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Windows.Media;

    /// <summary>
    /// Text edit strategy whose Cut, Delete, Paste and Undo do nothing, while CanUndo always
    /// reports true.
    /// </summary>
    public class MyTextEditStrategy : TextEditStrategy
    {
        public MyTextEditStrategy(TextEdit editor) : base(editor)
        {
        }

        /// <summary>
        /// Updates the Null Text appearance.
        /// </summary>
        /// <param name="isVisible">Whether to show the Null Text.</param>
        public override void UpdateNullTextForeground(bool isVisible)
        {
            CustomUpdateNullTextForeground(isVisible);
        }

        private void CustomUpdateNullTextForeground(bool showNullTextForeground)
        {
            // The list stays empty, so the loop never runs and no null-text styling is applied.
            List<DependencyObject> list = new List<DependencyObject>();

            foreach (DependencyObject obj2 in list)
            {
                DependencyProperty foregroundDependencyProperty = GetForegroundDependencyProperty(obj2);
                DependencyProperty opacity = GetOpacityDependencyProperty(obj2);
                // Only TextBlock and Control expose both properties; other objects are skipped.
                if ((foregroundDependencyProperty != null) && (opacity != null))
                {
                    if (showNullTextForeground)
                    {
                        // Local values set here are removed by ClearValue when the null text
                        // hides, so styles apply again.
                        obj2.SetValue(opacity, 0.8);
                        obj2.SetValue(foregroundDependencyProperty, new SolidColorBrush(Colors.LightGray));
                    }
                    else
                    {
                        obj2.ClearValue(opacity);
                        obj2.ClearValue(foregroundDependencyProperty);
                    }
                }
            }
        }

        private DependencyProperty GetForegroundDependencyProperty(DependencyObject child)
        {
            // TextBlock is checked first because it is not a Control.
            return (child is TextBlock) ? TextBlock.ForegroundProperty : ((child is Control) ? Control.ForegroundProperty : null);
        }

        private DependencyProperty GetOpacityDependencyProperty(DependencyObject child)
        {
            return (child is TextBlock) ? TextBlock.OpacityProperty : ((child is Control) ? Control.OpacityProperty : null);
        }

        public override bool CanUndo()
        {
            return true;
        }

        public override void Cut()
        {
        }

        public override void Delete()
        {
        }

        /// <summary>
        /// Gets a value indicating whether a value spinner should call the EditStrategyBase.AcceptText method to update its View on the increment or decrement operation.
        /// </summary>
        protected override bool NeedsEnter
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Determines whether the key should be passed to the editor.
        /// </summary>
        /// <param name="key">A key.</param>
        /// <param name="modifiers">Keyboard modifiers.</param>
        /// <returns>Always true.</returns>
        public override bool NeedsKey(Key key, ModifierKeys modifiers)
        {
            // Every key is passed to the editor, including navigation keys.
            return true;
        }

        public override void Paste()
        {
        }

        public override void Undo()
        {
        }
    }
}
