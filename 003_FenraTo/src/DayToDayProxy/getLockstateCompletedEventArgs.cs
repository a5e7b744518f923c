/*
 * Reports an asynchronous call whose result is an int. The base carries error, cancelled flag and
 * user state.
 */
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getLockstateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public int Result {
            get {
                // This unboxing cast throws NullReferenceException on null, and a boxed long 1
                // throws InvalidCastException.
                return ((int)(this.results[0]));
            }
        }
        public getLockstateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
