/*
 * Carries the results of finished asynchronous service calls to their completion handlers, one
 * class per call. Each constructor passes the error, cancel flag and user state to the base class
 * and keeps the raw results array. Typed properties then cast array slots by position: slot 0
 * holds the returned value, and slot 1 holds a second returned value.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.DuplexProxy {
    
    public class DownloadFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Kept as given, so a null or short array fails only when a property reads it.
        /// </summary>
        private object[] results;
        
        public DownloadFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A null slot yields null, while an object of another type throws
                // InvalidCastException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class SendContractReportMailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SendContractReportMailCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 pairs with the ref pResult of SendContractReportMail, so a one-element array
        /// throws IndexOutOfRangeException here.
        /// </summary>
        public string pResult {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    public class derivativescontractPDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public derivativescontractPDFCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 pairs with the out vXmlFileName of derivativescontractPDF.
        /// </summary>
        public string vXmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
}
