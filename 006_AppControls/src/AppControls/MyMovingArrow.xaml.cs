/*
 * Starts the storyboard found under the TestimonialStoryboard resource key and ties the control's
 * visibility to ApplicationSettings.Current.LoginStyle.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

namespace AppControls
{
    using System.Windows.Media.Animation;

    /// <summary>
    /// MyMovingArrow.xaml 的互動邏輯
    /// </summary>
    public partial class MyMovingArrow : UserControl
    {
        public MyMovingArrow()
        {
            InitializeComponent();
            InitializeComponent();
            ((Storyboard) this.TryFindResource("TestimonialStoryboard")).Begin();
            SetBind();
        }

        private void SetBind()
        {
            Binding bind = new Binding("LoginStyle");
            bind.Source = ApplicationSettings.Current;
            bind.Mode = BindingMode.TwoWay;
            bind.Converter = new LoginStyleHangingConverter();
            // The binding is two-way, so a Visibility change is passed back through the converter
            // toward LoginStyle.
            var bv = SetBinding(VisibilityProperty, bind);
        }
    }
}
