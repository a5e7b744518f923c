/*
 * Static shortcuts that build MyMessageBox instances for errors, information and confirmations,
 * joining a header and details with the separator from MySettings. Only ShowConfirmation keeps its
 * box in the shared static field that DialogResult reads, and it also raises and then clears the
 * static Closed event.
 */
using System;
using System.Windows.Controls;

namespace AppControls
{
    public class MyMessageHelper
    {
        public MyMessageHelper() { }
        private static MyMessageBox _MyMessageBox = null;
        public static event EventHandler Closed;
        /// <summary>
        /// Reads the box kept by ShowConfirmation; before any such call, or after one that raised
        /// Closed, the field is null.
        /// </summary>
        public static bool? DialogResult { get { return _MyMessageBox.DialogResult; } }
        public static MyMessageBox ShowError(Exception vErrMsgDetails)
        {
            // Uses the exception message as header and its full string form, which includes type
            // and stack trace, as details.
            return ShowError(vErrMsgDetails.Message, Convert.ToString(vErrMsgDetails));
        }
        public static MyMessageBox ShowError(string vErrMsgDetails)
        {
            return new MyMessageBox(vErrMsgDetails, LdMessageType.IsError, null, "");
        }
        public static MyMessageBox ShowError(string vErrMsgHeader, Exception vErrMsgDetails, Control vDefaultFocusControl = null)
        {
            var vErrMsg = vErrMsgHeader + MySettings.GetErrorSeperator() + vErrMsgDetails;
            return new MyMessageBox(vErrMsg, LdMessageType.IsError, vDefaultFocusControl, "");
        }

        public static MyMessageBox ShowError(string vErrMsgHeader, string vErrMsgDetails, Control vDefaultFocusControl = null)
        {
            var vErrMsg = vErrMsgHeader + MySettings.GetErrorSeperator() + vErrMsgDetails;
            return new MyMessageBox(vErrMsg, LdMessageType.IsError, vDefaultFocusControl, "");
        }

        public static MyMessageBox ShowMessage(string vMsgHeader, Control vDefaultFocusControl = null)
        {
            return new MyMessageBox(vMsgHeader, LdMessageType.IsInformation, vDefaultFocusControl, "");
        }

        public static MyMessageBox ShowMessage(string vMsgHeader, string vErrMsgDetails, Control vDefaultFocusControl = null)
        {
            var vErrMsg = vMsgHeader + MySettings.GetErrorSeperator() + vErrMsgDetails;
            return new MyMessageBox(vErrMsg, LdMessageType.IsInformation, vDefaultFocusControl, "");
        }

        public static MyMessageBox ShowConfirmation(string vMsgHeader)
        {
            _MyMessageBox = new MyMessageBox(vMsgHeader, LdMessageType.IsConfirmation, null, "");
            // When Closed has subscribers, they are raised at once with the new box as sender,
            // then the field and all subscribers are cleared, so the call returns null.
            if (Closed != null)
            {
                Closed(_MyMessageBox, EventArgs.Empty);
                _MyMessageBox = null;
                Closed = null;
            }
            return _MyMessageBox;
        }
    }
}
