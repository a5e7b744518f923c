/*
 * Packages the completion of asynchronous master calls as typed event arguments. Each constructor
 * forwards the error, cancellation flag and userState to AsyncCompletedEventArgs and keeps the
 * result array, and a single Result property casts slot 0. Most get-prefixed types read a
 * clsZipFile there, while the save and check types, along with GetClientCommItemUpdate, read a
 * string. None of these types reads past slot 0, so any extra values in the array are not surfaced
 * by their properties.
 */
namespace FenraTo.MasterProxy {
    using System.ComponentModel;
    using System;
    using System.ServiceModel;
    
    
    /// <summary>
    /// Despite the Get prefix, its Result is a string rather than a clsZipFile, so handlers must
    /// not treat it like the other get types.
    /// </summary>
    public class GetClientCommItemUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Held by reference as received. The array is indexed only when the property is read, not
        /// when the object is built.
        /// </summary>
        private object[] results;
        
        public GetClientCommItemUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A null slot gives a null string. An empty or null array throws when the property
                // is read, not at construction.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The read side of a pair with saveAtomPaymentGatewayCompletedEventArgs: the read returns a
    /// clsZipFile and the save returns a string.
    /// </summary>
    public class getAtomPaymentGatewayCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getAtomPaymentGatewayCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A reference cast: null passes through, and any other type in slot 0 throws
                // InvalidCastException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class saveAtomPaymentGatewayCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public saveAtomPaymentGatewayCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class getPOAPledgeeScripCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getPOAPledgeeScripCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The Ekyc main, doc, pdf doc, address and bank-and-demat types below share one shape, a
    /// clsZipFile at slot 0, and differ only in type name.
    /// </summary>
    public class getEkycMainDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getEkycMainDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getEkycDocDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getEkycDocDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Kept separate from getEkycDocDetailsCompletedEventArgs even though its layout is identical.
    /// </summary>
    public class getEkycpdfDocDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getEkycpdfDocDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getMobileEmailDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getMobileEmailDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getEkycAddressDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getEkycAddressDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getEkycBankandDematDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getEkycBankandDematDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// A save completion: a string at slot 0 with no accompanying payload.
    /// </summary>
    public class SaveREkycDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveREkycDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The read half of the Ekyc helper-file pair; saveEkychelperfiledetailsCompletedEventArgs is
    /// the matching save, which returns a string.
    /// </summary>
    public class GetEkychelperfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetEkychelperfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class saveEkychelperfiledetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public saveEkychelperfiledetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// A check call that reports back as a string, not a bool. Any yes/no meaning is encoded in the
    /// text and left to the handler.
    /// </summary>
    public class CheckVolBrokCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public CheckVolBrokCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Same one-slot clsZipFile layout as the other get types in this namespace.
    /// </summary>
    public class getPoatoNonPoaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getPoatoNonPoaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The last of the clsZipFile types here; as with the rest, its Result getter casts slot 0
    /// again on every access.
    /// </summary>
    public class getBulkBankandDpDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBulkBankandDpDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
