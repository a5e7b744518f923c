/*
 * Button editor that shows only one glyph button and exposes a single Click event. Clicking the
 * glyph, or pressing Return or Space while the editor has focus, raises Click, and the
 * ButtonInfoGlyphKind dependency property changes which glyph the button draws.
 */
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using System;
using System.Windows;

namespace AppControls
{
    public class MyButtonEdit : DevExpress.Xpf.Editors.ButtonEdit
    {
        public event System.Windows.Input.MouseButtonEventHandler Click;

        private ButtonInfo buttonInfo = null;

        public static readonly DependencyProperty ButtonInfoGlyphKindProperty =
        DependencyProperty.RegisterAttached("ButtonInfoGlyphKind", typeof(GlyphKind),
        typeof(MyButtonEdit), new PropertyMetadata(GlyphKind.Search, new PropertyChangedCallback(ButtonInfoGlyphKindPropertyChanged)));

        public MyButtonEdit()
            : base()
        {
            // The built-in default button and the text are turned off, so the added search button
            // is the only visible part.
            AllowDefaultButton = false;
            ShowText = false;
            this.Cursor = System.Windows.Input.Cursors.Hand;

            buttonInfo = new ButtonInfo() { GlyphKind = GlyphKind.Search };
            Buttons.Add(buttonInfo);

            buttonInfo.Click += new RoutedEventHandler(mButtonInfo_Click);
            this.KeyDown += MyButtonEdit_KeyDown;
        }

        private void MyButtonEdit_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Return || e.Key == System.Windows.Input.Key.Space)
            {
                OnClick();
            }
        }

        private void mButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            OnClick();
        }

        private void OnClick()
        {
            if (Click != null)
            {
                // Handlers receive this editor as sender and null event args, whether Click came
                // from the mouse or the keyboard.
                Click(this, null);
            }
        }

        #region "Properties"

        public GlyphKind ButtonInfoGlyphKind
        {
            get { return (GlyphKind)GetValue(ButtonInfoGlyphKindProperty); }
            set { SetValue(ButtonInfoGlyphKindProperty, value); }
        }

        private static void ButtonInfoGlyphKindPropertyChanged(DependencyObject src, DependencyPropertyChangedEventArgs e)
        {
            if (src != null)
            {
                MyButtonEdit button = src as MyButtonEdit;
                GlyphKind glyph;
                // The new GlyphKind goes through its name with Enum.TryParse (Search gives
                // "Search" and back Search). It is then assigned to the button built in the
                // constructor, which exists before any property change can arrive.
                bool isValid = System.Enum.TryParse<GlyphKind>(e.NewValue.ToString(), out glyph);

                button.buttonInfo.GlyphKind = glyph;
            }
        }

        #endregion
    }
}
