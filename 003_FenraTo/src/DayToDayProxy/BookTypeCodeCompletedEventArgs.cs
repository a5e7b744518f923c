/*
 * Passes a completed asynchronous call's outcome to its handler, keeping the result array and
 * reading its first slot as a Model.clsZipFile.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class BookTypeCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BookTypeCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // The array is read as stored, so an empty array throws IndexOutOfRangeException
                // here.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

}
