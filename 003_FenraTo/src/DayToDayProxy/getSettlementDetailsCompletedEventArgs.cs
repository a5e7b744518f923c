/*
 * Exposes two outputs of a finished asynchronous call: slot 0 of the stored array as a
 * Model.clsZipFile and slot 1 as the string tcExportfile.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class getSettlementDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSettlementDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcExportfile {
            get {
                // A null in slot 1 comes back as a null string.
                return ((string)(this.results[1]));
            }
        }
    }

}
