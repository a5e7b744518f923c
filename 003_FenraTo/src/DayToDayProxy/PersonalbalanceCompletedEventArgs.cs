/*
 * Passes the outcome of a finished asynchronous call to its handler, reading slot 0 of the stored
 * result array as a Model.clsZipFile.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class PersonalbalanceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// userState comes back unchanged through the base class's UserState property.
        /// </summary>
        public PersonalbalanceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
