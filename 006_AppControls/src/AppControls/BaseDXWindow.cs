/*
 * DevExpress window base class for fixed-size dialogs that host an ActionControl and expose its OK
 * and Cancel commands through Alt shortcuts. Outside the designer, the constructor fixes size,
 * border and placement and hooks the key, load and unload handlers; the owner is set to the
 * application's main window in every case. Escape hides the window only when no validated editor
 * inside it reports an error. ShowShortCuts mirrors its flag onto the ActionControl, and Dispose
 * detaches the handlers and clears the action control, the Opened subscribers and the content.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Editors.Validation;
using System.ComponentModel;

namespace AppControls
{
    public class BaseDXWindow : DXWindow, IDisposable
    {
        public ActionControl _CurrActionControl;
        public BaseDXWindow()
        {
            // Design mode skips all runtime setup, so the designer gets a plain window with no
            // handlers attached.
            if (!DesignerProperties.GetIsInDesignMode(this))
            {
                SizeToContent = SizeToContent.WidthAndHeight;
                ShowInTaskbar = false;
                ResizeMode = ResizeMode.NoResize;
                WindowStyle = WindowStyle.ThreeDBorderWindow;
                WindowStartupLocation = WindowStartupLocation.CenterScreen;
                HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                VerticalAlignment = System.Windows.VerticalAlignment.Top;
                FlowDirection = System.Windows.FlowDirection.LeftToRight;
           
                this.Loaded += new RoutedEventHandler(BaseDXWindowControl_Loaded);
                this.Unloaded += new RoutedEventHandler(BaseDXWindowControl_Unloaded);
                this.KeyDown += new KeyEventHandler(BaseDXWindowControl_KeyDown);
                this.PreviewKeyDown += BaseDXWindow_PreviewKeyDown;
                   }
            // Runs in design mode too; the window is owned by whatever the main window is at
            // construction time.
            Owner = Application.Current.MainWindow;
        }
        private bool _IsSizable;

        public bool IsSizable
        {
            get { return _IsSizable; }
            set { _IsSizable = value; }
        }


        private EventHandler _Opened;
        public event EventHandler Opened
        {
            add { _Opened += value; }
            remove { _Opened -= value; }
        }
        private bool _bKeepPosition;

        public bool KeepPosition
        {
            get { return _bKeepPosition; }
            set { _bKeepPosition = value; }
        }
        private WindowAnimationType _AnimationType;

        public WindowAnimationType AnimationType
        {
            get { return _AnimationType; }
            set { _AnimationType = value; }
        }
        public ActionControl CurrActionControl
        {
            get { return _CurrActionControl; }
        }

        private bool _IsShortCuts = false;

        public bool ShowShortCuts
        {
            get { return _IsShortCuts; }
            set
            {
                _IsShortCuts = value;
                if (CurrActionControl != null)
                    CurrActionControl.ShowShortCuts = _IsShortCuts;
            }
        }
        void BaseDXWindowControl_Loaded(object sender, RoutedEventArgs e)
        {
            var ac = CurrActionControl;
        }
        /// <summary>
        /// The check is queued at ApplicationIdle, so it runs after pending input and layout work
        /// rather than inside the key event. It walks every element of the window, and a single
        /// ISupportDXValidation element with HasValidationError keeps the window open; otherwise
        /// Hide is called. Escape is not marked as handled.
        /// </summary>
        void BaseDXWindow_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Escape)
            {
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    bool a = true;
                    LayoutHelper.ForEachElement(this, d1 =>
                    {
                        if (d1 is ISupportDXValidation)
                        {
                            if ((d1 as ISupportDXValidation).HasValidationError)
                            {
                                a = false;
                            }
                        }
                    });
                    if (a)
                    {
                        this.Hide();
                    }
                }), System.Windows.Threading.DispatcherPriority.ApplicationIdle);
            }
        }

        /// <summary>
        /// Pressing either Alt key toggles hints first. Then, when Alt is the only modifier, hints
        /// are switched on; Alt+O runs OK and Alt+C runs Cancel, and each then hides the hints.
        /// Because the modifier test is an exact equality, Ctrl+Alt+O does nothing here. SystemKey
        /// is read because WPF reports Alt combinations as system keys.
        /// </summary>
        void BaseDXWindowControl_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.SystemKey == Key.LeftAlt || e.SystemKey == Key.RightAlt)
            {
                this.ShowShortCuts = !this.ShowShortCuts;
            }
            if (Keyboard.Modifiers == ModifierKeys.Alt)
            {
                ShowShortCuts = true;
                if (e.SystemKey == Key.O)
                {
                    if (CurrActionControl != null)
                        CurrActionControl.ExecuteActionOKCommand();
                    ShowShortCuts = false;
                }
                else if (e.SystemKey == Key.C)
                {
                    if (CurrActionControl != null)
                        CurrActionControl.ExecuteActionCANCELCommand();
                    ShowShortCuts = false;
                }
            }
        }

        void BaseDXWindowControl_Unloaded(object sender, RoutedEventArgs e)
        {
            ShowShortCuts = false;
        }
        /// <summary>
        /// Besides detaching the handlers, this drops the window's hold on its content and on
        /// Opened subscribers.
        /// </summary>
        public void Dispose()
        {
            this.Loaded -= new RoutedEventHandler(BaseDXWindowControl_Loaded);
            this.Unloaded -= new RoutedEventHandler(BaseDXWindowControl_Unloaded);
            this.KeyDown -= new KeyEventHandler(BaseDXWindowControl_KeyDown);
            this.PreviewKeyDown -= BaseDXWindow_PreviewKeyDown;
            _CurrActionControl = null;
            _Opened = null;
            Content = null;
        }
     
    }
}
