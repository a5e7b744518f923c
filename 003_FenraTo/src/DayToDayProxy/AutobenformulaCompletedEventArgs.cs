/*
 * Holds the outcome of a finished asynchronous call, exposing slot 0 of its result array as a
 * Model.clsZipFile.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class AutobenformulaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public AutobenformulaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A null slot casts to null, and a slot of another type throws
                // InvalidCastException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

}
