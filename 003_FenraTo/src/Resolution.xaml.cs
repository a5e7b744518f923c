/*
 * Lets the user scale the main window's content panel horizontally and vertically with two
 * sliders, and stores the chosen factors as WIDTH= and HEIGHT= lines in AppSetting.ini in the
 * application's base directory. The constructor creates that file if it is missing, loads the
 * stored factors into the sliders, hooks the slider handlers and then shows the window modally, so
 * constructing it blocks until it closes. Slider changes apply a ScaleTransform to the panel at
 * once. Apply writes the factors back, while Cancel and closing reread the file so unsaved changes
 * are undone. Dispose detaches handlers and drops references, so it must run after Cancel, which
 * still needs the sliders and the path.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

using DevExpress.Xpf.Core;
using System.IO;
using System.Windows;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for Resolution.xaml
    /// </summary>
    public partial class Resolution : DXWindow
    {
        #region Members

        /// <summary>
        /// The main window's content as a Panel; null when that content is not a Panel, in which
        /// case the slider handlers throw and their exceptions are swallowed.
        /// </summary>
        System.Windows.Controls.Panel WindowContent = null;
        string _FilePath;
        #endregion

        #region Constructor

        public Resolution()
        {
            InitializeComponent();

            Owner = Application.Current.MainWindow;
            WindowContent = Application.Current.MainWindow.Content as System.Windows.Controls.Panel;
            // Settings file path shared by the constructor, Cancel and Apply.
            _FilePath = string.Format("{0}AppSetting.ini", AppDomain.CurrentDomain.BaseDirectory);

            string[] _fileData = null;

            // A new file gets a leading line break, then WIDTH and HEIGHT lines holding the
            // sliders' current values; the split below drops the resulting empty line.
            if (!File.Exists(_FilePath))
                File.WriteAllText(_FilePath, string.Format("{1}WIDTH={0}{1}HEIGHT={2}", SliderWidth.Value, Environment.NewLine, SliderHeight.Value));

            // Splitting on both newline characters with RemoveEmptyEntries yields one entry per
            // non-empty line, e.g. "\r\nWIDTH=1\r\nHEIGHT=1" becomes ["WIDTH=1", "HEIGHT=1"].
            using (StreamReader stamReader = new StreamReader(new FileStream(_FilePath, FileMode.Open, FileAccess.Read)))
                _fileData = stamReader.ReadToEnd().Split(Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries);


            // With Comparer, Contains matches by prefix, so a line such as "WIDTH=1.5" counts as
            // containing "WIDTH=".
            if (_fileData.Contains("WIDTH=", new Comparer()) && _fileData.Contains("HEIGHT=", new Comparer()))
            {
                // SingleOrDefault throws if two lines start with the same key; the text after the
                // first '=' is parsed using the current culture.
                string _data = _fileData.SingleOrDefault(x => x.StartsWith("WIDTH="));
                double _width = Convert.ToDouble(_data.Substring(_data.IndexOf("=") + 1));

                _data = _fileData.SingleOrDefault(x => x.StartsWith("HEIGHT="));
                double _height = Convert.ToDouble(_data.Substring(_data.IndexOf("=") + 1));

                SliderWidth.Value = _width;
                SliderHeight.Value = _height;
            }

            // Handlers are attached only after the stored values are loaded, so loading does not
            // go through these subscriptions.
            SliderHeight.ValueChanged += new RoutedPropertyChangedEventHandler<double>(SliderHeight_ValueChanged);
            SliderWidth.ValueChanged += new RoutedPropertyChangedEventHandler<double>(SliderWidth_ValueChanged);
            ShowInTaskbar = false;

            this.Closing += Resolution_Closing;
            ShowDialog();
        }

        /// <summary>
        /// Detaches itself, then reverts any slider change not saved by Apply to the file's values
        /// before Dispose clears the controls.
        /// </summary>
        private void Resolution_Closing(object sender, CancelEventArgs e)
        {
            this.Closing -= Resolution_Closing;
            Cancel();
            Dispose();
        }

        /// <summary>
        /// Restores normal size by clearing the panel's layout transform directly rather than
        /// through the slider handlers.
        /// </summary>
        private void LoadDefault()
        {
            if (WindowContent != null)
            {
                WindowContent.RenderTransformOrigin = new Point(0, 0);
                WindowContent.LayoutTransform = null;
            }

            // Handlers are detached while both sliders go to 1 so they do not rebuild the
            // transform that was just cleared; a factor of 1 means unscaled.
            SliderHeight.ValueChanged -= new RoutedPropertyChangedEventHandler<double>(SliderHeight_ValueChanged);
            SliderWidth.ValueChanged -= new RoutedPropertyChangedEventHandler<double>(SliderWidth_ValueChanged);
            SliderHeight.Value = 1;
            SliderWidth.Value = 1;
            SliderHeight.ValueChanged += new RoutedPropertyChangedEventHandler<double>(SliderHeight_ValueChanged);
            SliderWidth.ValueChanged += new RoutedPropertyChangedEventHandler<double>(SliderWidth_ValueChanged);
        }

        /// <summary>
        /// This reloads the last applied factors. If the file has no WIDTH or no HEIGHT line,
        /// normal size is used instead.
        /// </summary>
        private void Cancel()
        {
            string[] _fileData = null;

            using (StreamReader stamReader = new StreamReader(new FileStream(_FilePath, FileMode.Open, FileAccess.Read)))
                _fileData = stamReader.ReadToEnd().Split(Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries);


            // Unlike the constructor, a missing key here resets to the defaults.
            if (_fileData.Contains("WIDTH=", new Comparer()) && _fileData.Contains("HEIGHT=", new Comparer()))
            {
                string _data = _fileData.SingleOrDefault(x => x.StartsWith("WIDTH="));
                SliderWidth.Value = Convert.ToDouble(_data.Substring(_data.IndexOf("=") + 1));

                _data = _fileData.SingleOrDefault(x => x.StartsWith("HEIGHT="));
                SliderHeight.Value = Convert.ToDouble(_data.Substring(_data.IndexOf("=") + 1));
            }
            else
                LoadDefault();
        }

        #endregion

        #region Events

        /// <summary>
        /// Builds or updates the panel's ScaleTransform from the new width factor and the current
        /// height factor; e.g. width 1.5 with height 1 gives ScaleTransform(1.5, 1). A
        /// LayoutTransform that is not a ScaleTransform is replaced.
        /// </summary>
        private void SliderWidth_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                System.Windows.Media.ScaleTransform _scaleTransform = WindowContent.LayoutTransform as System.Windows.Media.ScaleTransform;

                if (_scaleTransform == null)
                    WindowContent.LayoutTransform = new System.Windows.Media.ScaleTransform(e.NewValue, SliderHeight.Value);
                else
                {
                    _scaleTransform.ScaleX = e.NewValue;
                    _scaleTransform.ScaleY = SliderHeight.Value;
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Mirrors the width handler, using the new height factor and the current width factor.
        /// </summary>
        private void SliderHeight_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            try
            {
                System.Windows.Media.ScaleTransform _scaleTransform = WindowContent.LayoutTransform as System.Windows.Media.ScaleTransform;

                if (_scaleTransform == null)
                    WindowContent.LayoutTransform = new System.Windows.Media.ScaleTransform(SliderWidth.Value, e.NewValue);
                else
                {
                    _scaleTransform.ScaleX = SliderWidth.Value;
                    _scaleTransform.ScaleY = e.NewValue;
                }
            }
            catch (Exception) { }
        }

        private void BtnApply_Click(object sender, RoutedEventArgs e)
        {
            string[] _fileData = null;

            using (StreamReader stamReader = new StreamReader(new FileStream(_FilePath, FileMode.Open, FileAccess.Read)))
                _fileData = stamReader.ReadToEnd().Split(Environment.NewLine.ToCharArray(), StringSplitOptions.RemoveEmptyEntries);


            // Without a WIDTH line, both factors are appended as new lines and existing content is
            // kept.
            if (_fileData.Contains("WIDTH=", new Comparer()))
            {
                int _row = _fileData.ToList().FindIndex(x => x.StartsWith("WIDTH="));
                int _row1 = _fileData.ToList().FindIndex(x => x.StartsWith("HEIGHT="));

                // Both lines are rewritten only when WIDTH is found and HEIGHT sits at an index
                // above zero; e.g. a width of 1.25 turns "WIDTH=1" into "WIDTH=1.25".
                if (_row >= 0 && _row1 > 0)
                {
                    _fileData[_row] = string.Format("WIDTH={0}", SliderWidth.Value);
                    _fileData[_row1] = string.Format("HEIGHT={0}", SliderHeight.Value);
                }
                File.WriteAllLines(_FilePath, _fileData);
            }
            else
                File.AppendAllText(_FilePath, string.Format("{1}WIDTH={0}{1}HEIGHT={2}", SliderWidth.Value, Environment.NewLine, SliderHeight.Value));

            // Closing runs Resolution_Closing, whose Cancel rereads the file just written, so the
            // applied values stay.
            Close();
        }

        private void BtnCancel_Click(object sender, RoutedEventArgs e)
        {
            // Closing runs Cancel again, and the second read yields the same values.
            Cancel();
            Close();
        }

        private void BtnDefault_Click(object sender, RoutedEventArgs e)
        {
            LoadDefault();
        }

        #endregion

        /// <summary>
        /// Same revert-then-clean-up sequence as Resolution_Closing, for the Closed event.
        /// </summary>
        private void Resolution_Closed(object sender, EventArgs e)
        {
            this.Closed -= Resolution_Closed;
            Cancel();
            Dispose();
        }

        /// <summary>
        /// Detaches every handler and nulls the sliders, the layout root and the panel reference;
        /// after this call, Cancel and the slider handlers cannot run.
        /// </summary>
        public void Dispose()
        {
            this.Closing -= Resolution_Closing;
            BtnApply.Click -= BtnApply_Click;
            BtnCancel.Click -= BtnCancel_Click;
            BtnDefault.Click -= BtnDefault_Click;
            SliderHeight.ValueChanged -= SliderHeight_ValueChanged;
            SliderWidth.ValueChanged -= SliderWidth_ValueChanged;

            _FilePath = null;

            SliderHeight = null;
            SliderWidth = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            WindowContent = null;
        }
    }

    /// <summary>
    /// Treats x as equal to y when x starts with y, so equality here is a prefix test rather than a
    /// symmetric relation.
    /// </summary>
    public class Comparer : IEqualityComparer<string>
    {
        public bool Equals(string x, string y)
        {
            return x.StartsWith(y);
        }

        public int GetHashCode(string obj)
        {
            return obj.GetHashCode();
        }
    }
}
