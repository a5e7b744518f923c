/*
 * Exposes two outputs of a finished asynchronous call from its stored array: slot 0 as a
 * Model.clsZipFile and slot 1 as a string.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class getJournalEditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getJournalEditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string vJVDetail {
            get {
                // With a one-element array, Result is still readable but this getter throws
                // IndexOutOfRangeException.
                return ((string)(this.results[1]));
            }
        }
    }

}
