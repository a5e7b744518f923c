using System;
using System.Windows.Data;

namespace AppControls {
    public class MyLogOut : System.Windows.Controls.StackPanel, System.Windows.Markup.IComponentConnector {
        private bool _contentLoaded;

        public MyLogOut() {
            InitializeComponent();
            BindVisibility();
        }

        private void BindVisibility() {
            Binding binding = new Binding("ShowLogOut");
            binding.Source = ApplicationSettings.Current;
            binding.Mode = BindingMode.TwoWay;
            binding.Converter = new LoginStyleDefaultConverter();
            System.Windows.Data.BindingExpressionBase expression = this.SetBinding(System.Windows.UIElement.VisibilityProperty, (System.Windows.Data.BindingBase)binding);
        }

        [System.Diagnostics.DebuggerNonUserCode]
        [System.CodeDom.Compiler.GeneratedCode("PresentationBuildTasks", "4.0.0.0")]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            } else {
                _contentLoaded = true;
                Uri resourceLocator = new Uri("/AppControls;component/controls/mylogout.xaml", System.UriKind.Relative);
                System.Windows.Application.LoadComponent(this, resourceLocator);
            }
        }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        [System.CodeDom.Compiler.GeneratedCode("PresentationBuildTasks", "4.0.0.0")]
        [System.Diagnostics.DebuggerNonUserCode]
        void System.Windows.Markup.IComponentConnector.Connect(int connectionId, object target) {
            _contentLoaded = true;
        }
    }
}
