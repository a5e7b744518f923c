/*
 * Reports a finished asynchronous call whose single result is a double unboxed from slot 0 of the
 * stored array.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class showcashCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public showcashCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public double Result {
            get {
                // A boxed 2.5 gives 2.5, while a boxed int 2 throws InvalidCastException and null
                // throws NullReferenceException.
                return ((double)(this.results[0]));
            }
        }
    }

}
