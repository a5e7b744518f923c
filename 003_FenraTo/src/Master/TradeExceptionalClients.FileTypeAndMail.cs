/*
 * Reacts to the file type chosen in a combo box once it loses focus, and offers a popup when Space
 * is pressed in the mail body. The typed text picks one of three paths. One starts an asynchronous
 * service request for DP ID details, whose result arrives in a completed handler. One fills the
 * exchange combo with two depository choices and hides the bank and format layouts. Any other text
 * refills the bank codes.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Input;

namespace FenraTo.Master
{
    public partial class TradeExceptionalClients : BaseControl, IBaseControl
    {
        private void cbFileType_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                // Check if the validation was initiated by LostFocus
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
                {
                    // These are substring matches, so text holding both phrases takes the POA
                    // branch, and empty or whitespace text falls to FillBankCode.
                    if (!string.IsNullOrWhiteSpace(cbFileType.Text) && cbFileType.Text.Contains("POA-Ben Stocks"))
                    {
                        // The handler is attached before the async call is started, so the
                        // completed event cannot be missed.
                        _sysclient = ServiceFactory.CreateSystemSupportClient();
                        _sysclient.getDPIDdetailsCompleted += _sysclient_getDPIDdetailsCompleted;
                        _sysclient.getDPIDdetailsAsync(tcOptionname, null);
                    }
                    else if (!string.IsNullOrWhiteSpace(cbFileType.Text) && cbFileType.Text.Contains("DP Pledge Security Stocks"))
                    {
                        exchange.Label = "DP Selection";
                        // The list is rebuilt on each pass, so repeated lost-focus validations
                        // still leave exactly two entries, with Str1 used as both display and
                        // value.
                        lstFileType1 = new List<tblld>();
                        lstFileType1.Add(new tblld { Str1 = "NSDL" });
                        lstFileType1.Add(new tblld { Str1 = "CDSL" });
                        cboExchange.ItemsSource = lstFileType1;
                        cboExchange.DisplayMember = "Str1";
                        cboExchange.ValueMember = "Str1";
                        booktype.Visibility = lybankcode.Visibility = lyfileformat.Visibility = Visibility.Collapsed;
                    }
                    else
                    {
                        FillBankCode();
                    }
                }
            }
            catch (Exception ex)
            {
                // The error is logged under this method's name and swallowed, so validation
                // continues without the error reaching the caller.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtMailBody_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The event is not marked handled, so the space is still passed on after the popup
            // opens.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                ctxtMessage.ShowPopup();
            }
        }
    }
}
