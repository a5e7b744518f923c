/*
 * Wraps ErrorWindow so a message can be shown with one call: each Show overload builds a new
 * ErrorWindow from a message, a title, a button type and a caption, then reads lcResult from it.
 * Overloads that take a control or a grid column use a Yes result to send the user back to that
 * control or grid cell. Most overloads store the window in one shared static field, which every
 * such call replaces.
 */
using System;
using System.Windows.Controls;
using System.Windows;
using FenraTo.Common;
using AppControls;
using DevExpress.Xpf.Grid;
namespace AppControls
{
    public class MessageHelper
    {
        /// <summary>
        /// Holds the window from the latest call to most overloads; the grid overloads and the
        /// exception overload never set it.
        /// </summary>
        private  static ErrorWindow vErrorWindow = null;
        public static ErrorWindow.Result Show(String vTitle, String vUserMessage, MsgBoxBtnType vButtonType)
        {
            vErrorWindow = new ErrorWindow(vTitle, vUserMessage, vButtonType, "");
            return vErrorWindow.lcResult;
        }
        /// <summary>
        /// With only a message, "Alert" goes where the other overloads pass the title, and the
        /// button type is fixed to Ok.
        /// </summary>
        public static ErrorWindow.Result Show(String vUserMessage)
        {
            vErrorWindow = new ErrorWindow(vUserMessage, "Alert", MsgBoxBtnType.Ok, "");
            return vErrorWindow.lcResult;
        }
        public static ErrorWindow.Result Show(String vUserMessage, String vTitle)
        {
            vErrorWindow = new ErrorWindow(vUserMessage, vTitle, MsgBoxBtnType.Ok, "");
            return vErrorWindow.lcResult;
        }

        public static void Show(String vUserMessage, String vTitle, Control control)
        {
            vErrorWindow = new ErrorWindow(vUserMessage, vTitle, MsgBoxBtnType.Ok, "");
            // Focus is requested through the application dispatcher only when the result is Yes
            // and a control was given.
            if (vErrorWindow.lcResult == ErrorWindow.Result.Yes)
                if (control != null)
                    MyExtendedMethods.BeginInvoke(System.Windows.Application.Current.Dispatcher, new Action(() => control.Focus()));

        }

        public static void Show(string vUserMessage, string vTitle, DevExpress.Xpf.Grid.GridControl _MyGridControl, DevExpress.Xpf.Grid.ColumnBase _ColumnBase)
        {

            ErrorWindow vErrorWindow = new ErrorWindow(vUserMessage, vTitle, MsgBoxBtnType.Ok, "");
            if (vErrorWindow.lcResult == ErrorWindow.Result.Yes)
            {
                // The column is made current first so that ShowEditor opens the editor in that
                // column's cell.
                _MyGridControl.CurrentColumn = _ColumnBase;
                _MyGridControl.View.ShowEditor();
            }
        }
        public static void Show(string vUserMessage, string vTitle, bool _bool, DevExpress.Xpf.Grid.GridControl _MyGridControl, DevExpress.Xpf.Grid.GridColumn _ColumnBase)
        {

            ErrorWindow vErrorWindow = new ErrorWindow(vUserMessage, vTitle, MsgBoxBtnType.Ok, "");
            if (vErrorWindow.lcResult == ErrorWindow.Result.Yes)
            {
                _MyGridControl.CurrentColumn = _ColumnBase;
                _MyGridControl.View.ShowEditor();
            }
        }
        public static ErrorWindow.Result Show(String vUserMessage, String vTitle, string vAlertCaption)
        {
            vErrorWindow = new ErrorWindow(vUserMessage, vTitle, MsgBoxBtnType.Ok, vAlertCaption);
            return vErrorWindow.lcResult;
        }
        public static ErrorWindow.Result Show(String vUserMessage, String vTitle, MsgBoxBtnType vButtonType, string vAlertCaption)
        {
            vErrorWindow = new ErrorWindow(vUserMessage, vTitle, vButtonType, vAlertCaption);
            return vErrorWindow.lcResult;
        }
        /// <summary>
        /// Unlike the other overloads, this returns the window itself rather than its result.
        /// </summary>
        public static ErrorWindow Show(Exception vException)
        {
            // A null exception still yields a window with fixed text instead of failing on
            // Message.
            if (vException == null)
            {
                return new ErrorWindow("An unknown error occurred", "Alert", MsgBoxBtnType.Ok, "");
            }

            string vMessage = vException.Message;
            return new ErrorWindow(vMessage, "Alert", MsgBoxBtnType.Ok, "");
        }
    }
}
