/*
 * Shows a yes/no message box and reports the answer through the WorkDone event. Create it with a
 * message and details, optionally fill txtTitle, attach a handler, then call Show.
 */
namespace FenraTo
{
    public class ConfirmationWindow
    {
        private string message = string.Empty;
        private string errorDetails = string.Empty;
        public System.Windows.Controls.TextBlock  txtTitle = new System.Windows.Controls.TextBlock();

        public ConfirmationWindow(string message, string errorDetails)
        {
            this.message = message;
            this.errorDetails = errorDetails;
        }

        public void Show()
        {
            // Non-blank text in txtTitle replaces the details passed to the constructor, so it
            // must be set before Show runs.
            if (!string.IsNullOrWhiteSpace(txtTitle.Text))
                errorDetails = txtTitle.Text;
            AppControls.ErrorWindow.Result rslt = AppControls.MessageHelper.Show(message, errorDetails, AppControls.MsgBoxBtnType.YesNo);
            // Any result other than Yes reports false.
            if (rslt == AppControls.ErrorWindow.Result.Yes)
            {
                // Handlers are optional; with none attached, the answer is dropped.
                if(WorkDone !=null)
                    WorkDone(true);

            }
            else
            {
                if (WorkDone != null)
                    WorkDone(false);
            }
           
        }

        public event FenraTo.Common.ConfirmationWindow.WorkDoneEventHandler WorkDone;
        public delegate void WorkDoneEventHandler(bool completedWork);
    }
}
