/*
 * Modal Xceed child window that hosts an ActionControl and lets keyboard shortcuts drive its OK
 * and Cancel commands. The constructor makes the window modal and centred and hooks load, unload
 * and key handlers, and Dispose unhooks them again. ShowShortCuts keeps its own flag and pushes
 * each change to the current ActionControl, so key handling and unloading switch hint display on
 * and off there. ShowDialog and Hide map window-style calls onto the child window's Show and
 * Close.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Xceed.Wpf.Toolkit;

namespace AppControls
{
    public class BaseChildWindow : ChildWindow
    {
        /// <summary>
        /// Public field behind CurrActionControl; the shortcut paths check it for null before
        /// calling into it, and Dispose sets it back to null.
        /// </summary>
        public ActionControl _CurrActionControl;

        public BaseChildWindow()
        {
            IsModal = true;
            WindowStartupLocation = Xceed.Wpf.Toolkit.WindowStartupLocation.Center;

            this.Loaded += new RoutedEventHandler(BaseDXWindowControl_Loaded);
            this.Unloaded += new RoutedEventHandler(BaseDXWindowControl_Unloaded);
            this.KeyDown += new KeyEventHandler(BaseDXWindowControl_KeyDown);
        }
        public ActionControl CurrActionControl
        {
            get { return _CurrActionControl; }
        }

        private bool _IsShortCuts = false;

        /// <summary>
        /// The setter copies the value to the ActionControl when one is set; with none, only the
        /// local flag changes.
        /// </summary>
        public bool ShowShortCuts
        {
            get { return _IsShortCuts; }
            set { _IsShortCuts = value;
            if (CurrActionControl != null)
                CurrActionControl.ShowShortCuts = _IsShortCuts;
            }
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

        private EventHandler _Opened;
        public event EventHandler Opened
        {
            add { _Opened += value; }
            remove { _Opened -= value; }
        }

        private EventHandler _Closed;
        public event EventHandler Closed
        {
            add { _Closed += value; }
            remove { _Closed -= value; }
        }

        private string _strTitle;

        public string Title
        {
            get { return _strTitle; }
            set { _strTitle = value; }
        }



        private bool _IsSizable;

        public bool IsSizable
        {
            get { return _IsSizable; }
            set { _IsSizable = value; }
        }


        /// <summary>
        /// Modal behaviour comes from IsModal being set to true in the constructor, not from this
        /// call.
        /// </summary>
        public void ShowDialog()
        {
            base.Show();
        }
        public void Hide()
        {
            base.Close();
        }

        /// <summary>
        /// Holding Ctrl turns hints on. A later key without Ctrl acts only while hints are shown: O
        /// runs OK and C runs Cancel, and both leave hints on, while any other key hides them.
        /// Example: press Ctrl, release it, then press O alone, and the OK command executes.
        /// </summary>
        void BaseDXWindowControl_KeyDown(object sender, KeyEventArgs e)
        {
            if ((Keyboard.Modifiers & ModifierKeys.Control) != 0)
            {
                ShowShortCuts = true;
            }
            else if (ShowShortCuts && CurrActionControl != null)
            {
                if (e.Key == Key.O)
                {
                    CurrActionControl.ExecuteActionOKCommand();
                }
                else if (e.Key == Key.C)
                {
                    CurrActionControl.ExecuteActionCANCELCommand();
                }
                else
                    ShowShortCuts = false;
            }
        }

        void BaseDXWindowControl_Loaded(object sender, RoutedEventArgs e)
        {
            var ac = CurrActionControl;
            HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            VerticalAlignment = System.Windows.VerticalAlignment.Center;
        }
        /// <summary>
        /// Clears the hints, on the ActionControl too, when the window leaves the visual tree.
        /// </summary>
        void BaseDXWindowControl_Unloaded(object sender, RoutedEventArgs e)
        {
            ShowShortCuts = false;
        }
        /// <summary>
        /// Removing a newly created delegate works because delegates for the same target and method
        /// compare equal.
        /// </summary>
        public void Dispose()
        {
            _CurrActionControl = null;
            this.Loaded -= new RoutedEventHandler(BaseDXWindowControl_Loaded);
            this.Unloaded -= new RoutedEventHandler(BaseDXWindowControl_Unloaded);
            this.KeyDown -= new KeyEventHandler(BaseDXWindowControl_KeyDown);
        }
    }
}
