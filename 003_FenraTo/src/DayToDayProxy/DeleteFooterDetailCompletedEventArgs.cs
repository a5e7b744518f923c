/*
 * Reports completion of an asynchronous call whose result is one string held in slot 0 of the
 * stored array.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class DeleteFooterDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Error and Cancelled live in the base class, and this array is read without consulting
        /// them.
        /// </summary>
        private object[] results;
        
        public DeleteFooterDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

}
