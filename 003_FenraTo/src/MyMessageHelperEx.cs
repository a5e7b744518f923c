using Model;
using System;
using System.Net;
using System.ServiceModel;
using System.Windows.Controls;

namespace FenraTo
{
    /// <summary>
    /// Defines message helper
    /// </summary>
    public static class MyMessageHelperEx
    {
        /// <summary>
        /// Shows the service error.
        /// </summary>
        /// <param name="vException">The v exception.</param>
        /// <param name="vDefaultFocusControl">The default focus control.</param>
        public static void ShowServiceError(Exception vException, Control vDefaultFocusControl = null)
        {
            ShowServiceError(null, vException, vDefaultFocusControl);
        }
        /// <summary>
        /// Shows the service error.
        /// </summary>
        /// <param name="vBaseControl">The v base control.</param>
        /// <param name="vException">The v exception.</param>
        /// <param name="vDefaultFocusControl">The default focus control.</param>
        public static void ShowServiceError(this AppControls.BaseControl vBaseControl, Exception vException, Control vDefaultFocusControl = null)
        {
            // An aborted communication object is treated as expected and nothing is shown, so the
            // screen's transaction and loading state are left untouched.
            System.ServiceModel.CommunicationObjectAbortedException objEXWCT = vException as System.ServiceModel.CommunicationObjectAbortedException;
            if (objEXWCT != null)
                return;
            // Only the inner exception is checked for a transport failure. A cancelled request
            // returns silently, and any other web failure shows its stack trace and message and
            // then cancels the transaction and clears loading.
            WebException objWebException = vException.InnerException as WebException;
            if (objWebException != null)
            {
                if (objWebException.Status == WebExceptionStatus.RequestCanceled)
                    return;
                AppControls.MessageHelper.Show(objWebException.StackTrace, objWebException.Message);
            }
            else
            {
                // Faults without a FaultDetail payload, and any non-fault exception, fall back to
                // the exception's own message under a generic caption.
                FaultException<FaultDetail> objFault = vException as FaultException<FaultDetail>;
                if (objFault == null)
                {
                    AppControls.MessageHelper.Show(vException.Message, "Message On Service Call ");
                }
                else
                {
                    // An ExceptionType value not listed here shows no message at all, but the
                    // transaction is still cancelled below.
                    switch (objFault.Detail.ExceptionType)
                    {
                        case ExceptionType.Error:
                            AppControls.MessageHelper.Show(new Exception(objFault.Detail.ExceptionMessage).Message, objFault.Detail.Header);
                            break;
                        case ExceptionType.Validation:
                            AppControls.MessageHelper.Show(new Exception(objFault.Detail.Details).Message, objFault.Detail.Header);
                            break;
                        case ExceptionType.Information:
                            // For information faults with blank details the header serves as both
                            // text and caption. Otherwise the details are prefixed with a new
                            // line.
                            AppControls.MessageHelper.Show(new Exception(string.IsNullOrWhiteSpace(objFault.Detail.Details) ? objFault.Detail.Header : Environment.NewLine + objFault.Detail.Details).Message, objFault.Detail.Header);
                            break;
                        case ExceptionType.Warning:
                            AppControls.MessageHelper.Show(string.IsNullOrWhiteSpace(objFault.Detail.Details) ? string.Empty : Environment.NewLine + objFault.Detail.Details, objFault.Detail.Header);
                            break;
                    }
                }
            }
            // Without a base control there is no screen state to reset. This is the path taken
            // by the overload without a control.
            if (vBaseControl == null)
                return;
            // The transaction is cancelled before loading is cleared, so the screen never
            // leaves loading with pending edits still open.
            if (vBaseControl.CurrCRUDControl != null)
                vBaseControl.CurrCRUDControl.CancelTransaction();
            if (vBaseControl.IsLoading)
                vBaseControl.IsLoading = false;
        }
        /// <summary>
        /// Shows the error.
        /// </summary>
        /// <param name="vBaseControl">The v base control.</param>
        /// <param name="Error">The error.</param>
        public static void ShowError(this AppControls.BaseControl vBaseControl, string Error)
        {
            // The message is shown first, even when no control is passed. The reset that follows
            // mirrors the one in ShowServiceError.
            AppControls.MessageHelper.Show(Error);
            if (vBaseControl != null)
            {
                if (vBaseControl.CurrCRUDControl != null)
                    vBaseControl.CurrCRUDControl.CancelTransaction();
                if (vBaseControl.IsLoading)
                    vBaseControl.IsLoading = false;
            }
        }
        /// <summary>
        /// Shows the saved successfully.
        /// </summary>
        /// <param name="vBaseControl">The v base control.</param>
        /// <param name="vMessage">The message.</param>
        public static void ShowSavedSuccessfully(this AppControls.BaseControl vBaseControl, string vMessage)
        {
            // Unlike the error helpers, this one reads the control without a null check, so a
            // caller must always pass a control.
            AppControls.MessageHelper.Show(vMessage);
            if (vBaseControl.CurrCRUDControl != null)
                vBaseControl.CurrCRUDControl.CommitTransaction();
        }
        /// <summary>
        /// Generates the error format.
        /// </summary>
        /// <param name="vException">The v exception.</param>
        /// <returns></returns>
        public static string GenerateServiceErrorFormat(Exception vException)
        {
            // Fault messages come from the service and are returned as they are. Any other
            // exception is prefixed with the configured separator.
            FaultException objEXCWT = vException as FaultException;
            if (objEXCWT == null)
            {
                // Error occured by service [WBSEP] [Exception Detail]
                return string.Format("Error by service{0}{1}", AppControls.MySettings.ErrorSeperator, vException.Message);
            }
            return objEXCWT.Message;
        }
    }
}
