/*
 * Exposes the duplex service operation as an event-based async call. DuplexMethodAsync creates the
 * begin, end and completion delegates on first use and hands them to the base InvokeAsync with the
 * parameter list and an optional user state. On completion, the callback raises
 * DuplexMethodCompleted carrying the error, the cancellation flag and the user state.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;

namespace FenraTo.ReportProgressDuplexProxy
{
    public partial class ReportProgressServiceClient
    {
        /// <summary>
        /// Posted back through the synchronization context captured when the call began. With no
        /// DuplexMethodCompleted handler attached, the result is dropped.
        /// </summary>
        private void OnDuplexMethodCompleted(object state)
        {
            if (this.DuplexMethodCompleted != null)
            {
                InvokeAsyncCompletedEventArgs completedArgs = (InvokeAsyncCompletedEventArgs)state;
                // Only the error, cancellation flag and user state are passed on; the operation
                // returns no result to forward.
                this.DuplexMethodCompleted(this, new AsyncCompletedEventArgs(completedArgs.Error, completedArgs.Cancelled, completedArgs.UserState));
            }
        }

        public void DuplexMethodAsync(List<string> lcParam)
        {
            // Passes a null user state, so completion handlers cannot tell apart concurrent calls
            // made this way.
            this.DuplexMethodAsync(lcParam, null);
        }

        public void DuplexMethodAsync(List<string> lcParam, object userState)
        {
            // Cached in fields, so every later call reuses the same delegate instances.
            if (this.onBeginDuplexMethodDelegate == null)
                this.onBeginDuplexMethodDelegate = new BeginOperationDelegate(this.OnBeginDuplexMethod);

            if (this.onEndDuplexMethodDelegate == null)
                this.onEndDuplexMethodDelegate = new EndOperationDelegate(this.OnEndDuplexMethod);

            if (this.onDuplexMethodCompletedDelegate == null)
                this.onDuplexMethodCompletedDelegate = new SendOrPostCallback(this.OnDuplexMethodCompleted);

            base.InvokeAsync(this.onBeginDuplexMethodDelegate, new object[] { lcParam }, this.onEndDuplexMethodDelegate, this.onDuplexMethodCompletedDelegate, userState);
        }
    }
}
