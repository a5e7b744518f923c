/*
 * Hands a finished asynchronous call's outcome to its handler, reading slot 0 of the stored result
 * array as a Model.clsZipFile.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class getSettlementCloseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSettlementCloseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The array is kept by reference, not copied.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

}
