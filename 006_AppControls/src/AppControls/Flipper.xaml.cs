/*
 * Displays a flip counter made of a previous and a next value, with its size, font and offset
 * driven by dependency properties. Each property's change callback copies the new value into named
 * XAML elements, so bindings and styles can drive the control. Flip turns two integers into
 * strings and sets TextNext and TextPrev, which in turn update the text blocks. It starts no
 * animation itself.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for Flipper.xaml
    /// </summary>
    public partial class Flipper : UserControl
    {
        #region Dependency Properties

        /// <summary>
        /// Change callbacks run only when a value differs from the old one, so the default 70 is
        /// never pushed into grdTimer. The XAML size stays until FlipperHeight is set to another
        /// value, and the same holds for the other properties and their defaults.
        /// </summary>
        public static readonly DependencyProperty FlipperHeightProperty = DependencyProperty.Register("FlipperHeight", typeof(int), typeof(Flipper),
            new PropertyMetadata(70,
            (src, d) =>
            {
                var ctrl = src as Flipper;
                ctrl.grdTimer.Height = Convert.ToInt32(d.NewValue);
            }
        ));

        public static readonly DependencyProperty FlipperWidthProperty = DependencyProperty.Register("FlipperWidth", typeof(int), typeof(Flipper),
                    new PropertyMetadata(82,
                    (src, d) =>
                    {
                        var ctrl = src as Flipper;
                        ctrl.grdTimer.Width = Convert.ToInt32(d.NewValue);
                    }
                ));
        public static readonly DependencyProperty FlipperFontSizeProperty = DependencyProperty.Register("FlipperFontSize", typeof(int), typeof(Flipper),
                    new PropertyMetadata(45,
                    (src, d) =>
                    {
                        var ctrl = src as Flipper;
                        // One value sets the font size of all four text blocks, so both halves of
                        // each value match.
                        ctrl.txtNext.FontSize = ctrl.txtPrev.FontSize = ctrl.txtActualNext.FontSize = ctrl.txtActualPrev.FontSize = Convert.ToInt32(d.NewValue);
                    }
                ));
        public static readonly DependencyProperty FlipperTranslateProperty = DependencyProperty.Register("FlipperTranslate", typeof(int), typeof(Flipper),
                    new PropertyMetadata(35,
                    (src, d) =>
                    {
                        var ctrl = src as Flipper;
                        // Only the Y offset of the TranslateValue transform is set; X stays as the
                        // XAML gives it.
                        ctrl.TranslateValue.Y = Convert.ToInt32(d.NewValue);
                    }
                ));
        public static readonly DependencyProperty TextPrevProperty = DependencyProperty.Register("TextPrev", typeof(string), typeof(Flipper),
                    new PropertyMetadata("0",
                    (src, d) =>
                    {
                        var ctrl = src as Flipper;
                        // txtPrev and txtActualPrev always get the same text, as do txtNext and
                        // txtActualNext below.
                        ctrl.txtPrev.Text = ctrl.txtActualPrev.Text = Convert.ToString(d.NewValue);
                    }
                ));
        public static readonly DependencyProperty TextNextProperty = DependencyProperty.Register("TextNext", typeof(string), typeof(Flipper),
                    new PropertyMetadata("0",
                    (src, d) =>
                    {
                        var ctrl = src as Flipper;
                        ctrl.txtNext.Text = ctrl.txtActualNext.Text = Convert.ToString(d.NewValue);
                    }
                ));

        public Flipper()
        {
            InitializeComponent();
        }

        public int FlipperHeight
        {
            get { return (int)GetValue(FlipperHeightProperty); }
            set { SetValue(FlipperHeightProperty, value); }
        }
        public int FlipperWidth
        {
            get { return (int)GetValue(FlipperWidthProperty); }
            set { SetValue(FlipperWidthProperty, value); }
        }
        public int FlipperFontSize
        {
            get { return (int)GetValue(FlipperFontSizeProperty); }
            set { SetValue(FlipperFontSizeProperty, value); }
        }
        public int FlipperTranslate
        {
            get { return (int)GetValue(FlipperTranslateProperty); }
            set { SetValue(FlipperTranslateProperty, value); }
        }
        public object TextPrev
        {
            get { return GetValue(TextPrevProperty); }
            set { SetValue(TextPrevProperty, value); }
        }
        public object TextNext
        {
            get { return GetValue(TextNextProperty); }
            set { SetValue(TextNextProperty, value); }
        }
        #endregion

        /// <summary>
        /// Example: Flip(9, 10) sets TextNext to "10" and TextPrev to "9". If either string equals
        /// the current value, its callback does not run and its text blocks keep their text.
        /// </summary>
        public void Flip(int FromValue, int ToValue)
        {
            // Strings are stored rather than the ints because both text properties are registered
            // with type string.
            TextNext = string.Format("{0}", ToValue);
            TextPrev = string.Format("{0}", FromValue);
        }
    }
}
