/*
 * Popup that mimics a window API so callers can treat it like a dialog that hosts an
 * ActionControl. Show and ShowDialog both just open the popup and Close and Hide both close it, so
 * ShowDialog does not block. The window-like properties such as Title, WindowStyle, ResizeMode,
 * Left, Top and Content only store values in fields and do not change the popup anywhere in this
 * class. Escape closes the popup only when no validated editor reports an error, and ShowShortCuts
 * forwards its flag to the ActionControl.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Editors.Validation;
using System.ComponentModel;
using System.Windows.Controls.Primitives;

namespace AppControls
{
    public class BaseDXWindowControl : Popup
    {
        public ActionControl _CurrActionControl;

        public BaseDXWindowControl()
        {
            // Outside the designer, the popup centres on its placement target, slides in and
            // starts closed. WindowStyle is assigned twice, and the second value,
            // ThreeDBorderWindow, is the one that remains.
            if (!DesignerProperties.GetIsInDesignMode(this))
            {
                this.Placement = PlacementMode.Center;
                this.PopupAnimation = PopupAnimation.Slide;
                this.WindowStyle = System.Windows.WindowStyle.ToolWindow;
                this.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                this.VerticalAlignment = System.Windows.VerticalAlignment.Top;
                this.WindowStyle = System.Windows.WindowStyle.ThreeDBorderWindow;
                IsOpen = false;
                this.Loaded += new RoutedEventHandler(BaseDXWindowControl_Loaded);
                this.PreviewKeyDown += BaseDXWindowControl_PreviewKeyDown;
            }
        }

        private string _strTitle;

        public string Title
        {
            get { return _strTitle; }
            set { _strTitle = value; }
        }

        private KeyboardNavigationMode _bTabNavigation;

        public KeyboardNavigationMode TabNavigation
        {
            get { return _bTabNavigation; }
            set { _bTabNavigation = value; }
        }
        private WindowAnimationType _AnimationType;

        public WindowAnimationType AnimationType
        {
            get { return _AnimationType; }
            set { _AnimationType = value; }
        }

        private  System.Windows.HorizontalAlignment _HorizontalContentAlignment;

        public System.Windows.HorizontalAlignment HorizontalContentAlignment
        {
            get { return _HorizontalContentAlignment; }
            set { _HorizontalContentAlignment = value; }
        }
        private bool _IsSizable;

        public bool IsSizable
        {
            get { return _IsSizable; }
            set { _IsSizable = value; }
        }
        private bool _bKeepPosition;

        public bool KeepPosition
        {
            get { return _bKeepPosition; }
            set { _bKeepPosition = value; }
        }
        private WindowStyle _WindowStyle;

        public WindowStyle WindowStyle
        {
            get { return _WindowStyle; }
            set { _WindowStyle = value; }
        }
        private ResizeMode _ResizeMode;

        public ResizeMode ResizeMode
        {
            get { return _ResizeMode; }
            set { _ResizeMode = value; }
        }
        private double _Left;

        public double Left
        {
            get { return _Left; }
            set { _Left = value; }
        }
        private double _Top;

        public double Top
        {
            get { return _Top; }
            set { _Top = value; }
        }
        /// <summary>
        /// Stored only in this field; the popup displays its Child, which this setter leaves
        /// untouched.
        /// </summary>
        private object _Content;

        public object Content
        {
            get { return _Content; }
            set { _Content = value; }
        }

        public ActionControl CurrActionControl
        {
            get { return _CurrActionControl; }
        }

        private bool _IsShortCuts = false;

        /// <summary>
        /// Nothing in this class sets the flag from key input; the setter only forwards values
        /// assigned by callers to the ActionControl when one exists.
        /// </summary>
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
        /// <summary>
        /// Same Escape rule as the window classes: the check is queued at ApplicationIdle, scans
        /// the elements reachable from the popup for ISupportDXValidation errors, and closes the
        /// popup only if none is found.
        /// </summary>
        void BaseDXWindowControl_PreviewKeyDown(object sender, KeyEventArgs e)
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
                        Hide();
                    }
                }), System.Windows.Threading.DispatcherPriority.ApplicationIdle);
            
            }
        }

        /// <summary>
        /// Reapplies centre alignment on load, replacing the Top vertical alignment set in the
        /// constructor.
        /// </summary>
        void BaseDXWindowControl_Loaded(object sender, RoutedEventArgs e)
        {
            this.HorizontalAlignment = System.Windows.HorizontalAlignment.Center; 
            this.VerticalAlignment = System.Windows.VerticalAlignment.Center;
        }
     
        public void Show()
        {
            IsOpen = true;
        }
        /// <summary>
        /// Same as Show: opens the popup and returns at once.
        /// </summary>
        public void ShowDialog()
        {
            IsOpen = true;
        }
        public void Close()
        {
            IsOpen = false;
        }
        /// <summary>
        /// Identical to Close; both only set IsOpen to false.
        /// </summary>
        public void Hide()
        {
            IsOpen = false;
        }
  
    }
}
