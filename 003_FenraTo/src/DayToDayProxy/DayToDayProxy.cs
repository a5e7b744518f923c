/*
 * Wraps the outputs of completed asynchronous operations in AsyncCompletedEventArgs subclasses, so
 * a handler gets the base Error, Cancelled and UserState values alongside the results. Each type
 * keeps the object array it was given at construction. Typed read-only properties cast fixed slots
 * of that array on every read. Most types read only slot 0, as a clsZipFile or a string;
 * SaveChequeBounceChargesDetailsCompletedEventArgs also reads slot 1. The getters do not consult
 * Error or Cancelled, so after a failed or cancelled call the array contents alone decide what
 * they return or throw.
 */
namespace FenraTo.DayToDayProxy {
    using System;

    /// <summary>
    /// Carries two outputs: slot 0 is read as Result and slot 1 as JvOutFile, both as clsZipFile,
    /// so the array must have at least two elements for JvOutFile to be readable.
    /// </summary>
    public class SaveChequeBounceChargesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Holds the array reference passed to the constructor; it is assigned once and not copied,
        /// so any later change the supplier makes to the same array shows up in the property reads.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// Forwards error, cancelled and userState unchanged to AsyncCompletedEventArgs, which
        /// exposes them as Error, Cancelled and UserState; only results is kept locally.
        /// </summary>
        public SaveChequeBounceChargesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Casts slot 0 on every read, with no caching; a null slot yields null, a value of
                // another type throws InvalidCastException, and a null results array throws
                // NullReferenceException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile JvOutFile {
            get {
                // Reads slot 1; with a one-element array, for example, this throws
                // IndexOutOfRangeException even though Result still works.
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single-output variant: only slot 0 is read, so any further elements in the array are
    /// ignored.
    /// </summary>
    public class GetIpvDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetIpvDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class SetIpvDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SetIpvDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class GetIpvDocumentDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetIpvDocumentDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class GetsearchtdsClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetsearchtdsClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getPoatoMarginPledgeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPoatoMarginPledgeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Unlike the clsZipFile variants above, this type's one output is read as a string from slot
    /// 0.
    /// </summary>
    public class UpdatePoatoMarginPledgeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdatePoatoMarginPledgeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A null slot comes back as null rather than throwing; a non-string value such as
                // a boxed number throws InvalidCastException, since the cast does no conversion.
                return ((string)(this.results[0]));
            }
        }
    }
    
    public class getPledgeExecutiondtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPledgeExecutiondtCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    public class getproductdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getproductdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class ExchangerecpayconversionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExchangerecpayconversionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// String output in slot 0; because the cast happens on read, any exception surfaces in the
    /// handler when Result is accessed, not when this object is built.
    /// </summary>
    public class OTPNonConfSqOffsaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OTPNonConfSqOffsaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    public class getProductCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// Same pattern as the others; the lowercase userstate parameter is passed to the base as
        /// its userState argument.
        /// </summary>
        public getProductCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getBulkbrokeragedetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBulkbrokeragedetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// String-valued like UpdatePoatoMarginPledgeCompletedEventArgs: Result casts slot 0 and no
    /// other slot is read.
    /// </summary>
    public class UpdateBulkbrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateBulkbrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
}
