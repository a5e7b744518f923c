/*
 * Nested helper types for MenuPage: a holder of three strings, a login-status view model, a
 * command class and a reflection wrapper interface. MyLoginDetails keeps the owning MenuPage and,
 * when constructed, builds its CloseLoginWindow command as a DelegateCommand whose action starts
 * the page's SecondAnimation storyboard. Its four notifying properties raise PropertyChanged only
 * when the new value differs from the stored one. DelegateCommand hands Execute and CanExecute to
 * the delegates it was given and remembers the last CanExecute answer.
 */
using System;
using System.Collections.Concurrent;
using System.ComponentModel;
using System.IO.Compression;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;
using System.Windows.Media.Effects;


using System.Runtime.Serialization.Json;

using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.ReflectionExtensions.Attributes;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Ribbon;
using DevExpress.XtraRichEdit;
using System.Security.Cryptography;

using AppControls;
using FenraTo.AddonProxy;
using Model;
using TalteTra;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.GridData;
using DevExpress.Xpf.RichEdit;
using DevExpress.XtraRichEdit.Utils;
using System.Reflection.Emit;

namespace FenraTo
{
	/// <summary>
	/// Interaction logic for MenuPage.xaml
	/// </summary>
	public partial class MenuPage : UserControl
	{
		/// <summary>
		/// Holds three independent strings with no validation; each property reads and writes only
		/// its own backing field.
		/// </summary>
		public class tblld
		{
			private string mcStr1;
			private string mcStr2;
			private string mcStr3;

			public string Str1
			{
				get { return mcStr1; }
				set { mcStr1 = value; }
			}

			public string Str2
			{
				get { return mcStr2; }
				set { mcStr2 = value; }
			}

			public string Str3
			{
				get { return mcStr3; }
				set { mcStr3 = value; }
			}
		}
        public class MyLoginDetails : INotifyPropertyChanged
        {
            private int _LoginAttempt;
            private string _UnSuccessLogin;
            private string _SuccessLogout;
            private string _SuccessLogin;
            /// <summary>
            /// Owning page; its Resources supply the storyboard that CloseLoginWindow starts.
            /// </summary>
            MenuPage _MainPage = null;

            /// <summary>
            /// The command is built here, so CloseLoginWindow is usable as soon as the object
            /// exists; replacing it later through its setter raises no PropertyChanged, because it
            /// is an auto-property.
            /// </summary>
            public MyLoginDetails(MenuPage mainPage)
            {
                _MainPage = mainPage;
                RegisterICommand();
            }

            public string SuccessLogin
            {
                get { return _SuccessLogin; }
                set
                {
                    // The equality check stops a repeated assignment from raising PropertyChanged;
                    // the other three properties follow the same pattern, and LoginAttempt
                    // compares by value, so setting 3 when it is already 3 sends nothing.
                    if (_SuccessLogin == value)
                        return;
                    _SuccessLogin = value;

                    if (PropertyChanged != null)
                        PropertyChanged(this, new PropertyChangedEventArgs("SuccessLogin"));
                }
            }
            public string SuccessLogout
            {
                get { return _SuccessLogout; }
                set
                {
                    if (_SuccessLogout == value)
                        return;
                    _SuccessLogout = value;

                    if (PropertyChanged != null)
                        PropertyChanged(this, new PropertyChangedEventArgs("SuccessLogout"));
                }
            }
            public string UnSuccessLogin
            {
                get { return _UnSuccessLogin; }
                set
                {
                    if (_UnSuccessLogin == value)
                        return;
                    _UnSuccessLogin = value;

                    if (PropertyChanged != null)
                        PropertyChanged(this, new PropertyChangedEventArgs("UnSuccessLogin"));
                }
            }
            public int LoginAttempt
            {
                get { return _LoginAttempt; }
                set
                {
                    if (_LoginAttempt == value)
                        return;
                    _LoginAttempt = value;

                    if (PropertyChanged != null)
                        PropertyChanged(this, new PropertyChangedEventArgs("LoginAttempt"));
                }
            }
            public ICommand CloseLoginWindow { get; set; }
            public event PropertyChangedEventHandler PropertyChanged;

            private void RegisterICommand()
            {
                // Execute ignores its parameter; the page's SecondAnimation resource must be a
                // Storyboard, otherwise the cast or the Begin call throws. The predicate always
                // returns true, so the command is never disabled.
                this.CloseLoginWindow = new DelegateCommand((p) => {

                    ((System.Windows.Media.Animation.Storyboard)_MainPage.Resources["SecondAnimation"]).Begin();
                }, (p) =>
                {
                    return true;
                });
            }
        }
        public class DelegateCommand : ICommand
        {
            /// <summary>
            /// Last answer from the predicate; it starts false, so the first CanExecute call that
            /// returns true raises CanExecuteChanged.
            /// </summary>
            private bool canExecuteCache;

            private Action<object> executeAction = null;
            private Func<object, bool> canExecute = null;

            public DelegateCommand(Action<object> executeAction, Func<object, bool> canExecute)
            {
                this.executeAction = executeAction;
                this.canExecute = canExecute;
            }

            /// <summary>
            /// Evaluates the predicate on every call and raises CanExecuteChanged only when the
            /// answer differs from the cache; a handler that queries CanExecute again finds the
            /// cache already updated, so no further event follows.
            /// </summary>
            public bool CanExecute(object parameter)
            {
                bool temp = canExecute(parameter);

                if (canExecuteCache != temp)
                {
                    canExecuteCache = temp;
                    if (CanExecuteChanged != null)
                    {
                        CanExecuteChanged(this, new EventArgs());
                    }
                }

                return canExecuteCache;
            }
            public event EventHandler CanExecuteChanged;
            public void Execute(object parameter)
            {
                executeAction(parameter);
            }
        }

        /// <summary>
        /// The attributes map AccessKeyStyle onto a static, non-public field named _accessKeyStyle,
        /// read and written by reflection.
        /// </summary>
        [Wrapper]
        public interface IAccessText
        {
            [BindingFlagsAttribute(System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.NonPublic)]
            [FieldAccessor]
            [Name("_accessKeyStyle")]
            System.Windows.Style AccessKeyStyle { get; set; }
        }
    }
}
