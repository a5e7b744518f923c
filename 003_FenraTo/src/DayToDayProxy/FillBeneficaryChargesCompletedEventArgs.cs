/*
 * Carries the outcome of a finished asynchronous call, exposing the first entry of its result
 * array as a Model.clsZipFile.
 */
namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public class FillBeneficaryChargesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// A null results array is accepted here and only fails, with NullReferenceException, when
        /// Result is read.
        /// </summary>
        public FillBeneficaryChargesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
