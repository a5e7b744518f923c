/*
 * Returns a string from slot 0 and an int from slot 1 of a finished asynchronous call's stored
 * result array.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class getLastChqNoWithDRCRCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getLastChqNoWithDRCRCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public int LastChqNo {
            get {
                // Unboxing needs a boxed int: a boxed 1024 gives 1024, while null throws
                // NullReferenceException.
                return ((int)(this.results[1]));
            }
        }
    }

}
