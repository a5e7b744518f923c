/*
 * Two completion-argument types for asynchronous calls. Each constructor hands error, cancellation
 * and user state to AsyncCompletedEventArgs and keeps the results array as given. Result casts
 * slot 0 of that array to Model.clsZipFile on every read.
 */
namespace FenraTo.SystemSupportProxy {
    public class GetAppWebConfigCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Reads slot 0 without checking Error or Cancelled, so a null array makes this getter
        /// throw NullReferenceException.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetAppWebConfigCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    public class SetAppWebConfigCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public SetAppWebConfigCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
