/*
 * Wraps the outcome of a background report request so completion handlers can read typed values
 * out of a positional object array. Each property casts one array slot, so the slot order must
 * match how the caller built the array.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.ReportDataProxy {
    
    public class getCashDerFinPortRptCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashDerFinPortRptCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads slot 1, so the array must hold at least two entries, with the XML file name
        /// second; a shorter array makes this getter throw.
        /// </summary>
        public string tcXMLFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Only slot 0 is read here, so a one-entry array holding the zip result is enough.
    /// </summary>
    public class getNSDLVoucherDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNSDLVoucherDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
