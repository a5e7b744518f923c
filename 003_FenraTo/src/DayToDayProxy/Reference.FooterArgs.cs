/*
 * Declares two completion argument types with one shared layout. Each keeps its result array and
 * returns slot 0 cast to Model.clsZipFile, leaving error, cancellation and user state to the base
 * class.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class GetFooterDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetFooterDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Throws InvalidCastException when slot 0 is neither null nor a Model.clsZipFile.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Same layout as GetFooterDetailCompletedEventArgs, differing only in name.
    /// </summary>
    public class GetLayoutNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetLayoutNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

}
