/*
 * Wraps the outputs of completed asynchronous operations in AsyncCompletedEventArgs subclasses.
 * Each type stores one private object array at construction and passes error, cancelled and
 * userState to the base. Typed getters cast fixed slots of that array on every read and keep no
 * other state. Slot 0 is always exposed as Result, as clsZipFile, string, List<clsZipFile> or
 * List<string>; some types also read slots 1 to 3 as clsZipFile, string or int. The slot layout is
 * fixed per type, so a shorter array or a different element type fails only when the matching
 * property is read.
 */
namespace FenraTo.ImportProxy {
    using System;

    /// <summary>
    /// String-result type: Result casts slot 0 to string, so a null slot is returned as null and
    /// any non-string value throws InvalidCastException.
    /// </summary>
    public class ImportHairCutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Stored by reference from the constructor argument and never reassigned; every getter
        /// below indexes into this same array.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// The constructor does no validation: a null or short results array is accepted here and
        /// only fails when a getter indexes it.
        /// </summary>
        public ImportHairCutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Slot 0 is read as a single clsZipFile; further elements, if present, are not exposed.
    /// </summary>
    public class getExchangeMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchangeMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Returns one clsZipFile from slot 0.
    /// </summary>
    public class FtodinvarCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public FtodinvarCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two-output type: Result reads slot 0 as clsZipFile and nBatchNo reads slot 1 as an int.
    /// </summary>
    public class PaymentImportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public PaymentImportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Unboxing to int needs slot 1 to hold exactly a boxed Int32: a boxed long or short, or a
        /// string such as "5", throws InvalidCastException, and a null slot throws
        /// NullReferenceException instead of giving 0.
        /// </summary>
        public int nBatchNo {
            get {
                return ((int)(this.results[1]));
            }
        }
    }
    
    public class ImportBankMICRCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportBankMICRCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Output is a string in slot 0; as with the other string types, null comes back as null.
    /// </summary>
    public class ImportPhysicalClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ImportPhysicalClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Returns one clsZipFile in slot 0; getOdin2faexport and ODINfirmlist below use the same
    /// layout.
    /// </summary>
    public class ODINWebMappingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ODINWebMappingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getOdin2faexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOdin2faexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class ODINfirmlistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ODINfirmlistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Has only the slot-0 clsZipFile, unlike PaymentImportCompletedEventArgs, which also carries
    /// an int in slot 1.
    /// </summary>
    public class PaymentReqImportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public PaymentReqImportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Result here is a list rather than a single clsZipFile: the cast returns the same List
    /// instance stored in slot 0, so changes a handler makes to it are seen by every later read of
    /// Result.
    /// </summary>
    public class BankmappingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BankmappingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                // A slot holding a List of some other element type, or an array of clsZipFile, is
                // not a List<clsZipFile> and throws InvalidCastException.
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
    }
    
    public class UpdateClientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateClientMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Same single-string shape as ImportHairCutCompletedEventArgs, read from slot 0.
    /// </summary>
    public class getImportSpiceReversalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getImportSpiceReversalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// A clsZipFile held in slot 0 is returned as the same object on each read, so the handler and
    /// any later reader share it.
    /// </summary>
    public class getDpDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDpDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Mixed layout: slot 0 is a string exposed as Result and slot 1 a clsZipFile exposed as
    /// vFileDetail; an array with a clsZipFile first would make Result throw InvalidCastException.
    /// </summary>
    public class getPOARegistrationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPOARegistrationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads slot 1; with a one-element array this throws IndexOutOfRangeException while Result
        /// still returns normally.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Has no vFileDetail, unlike getRCBDLConversionCompletedEventArgs below; only slot 0 is read.
    /// </summary>
    public class getRCBCLMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getRCBCLMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two clsZipFile slots: Result is slot 0 and vFileDetail slot 1; getNSEPrnFile,
    /// getARBDLConversion, getExtBankFileInterface, getBenInformation and getFOBanScripExport below
    /// use the same layout.
    /// </summary>
    public class getRCBDLConversionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getRCBDLConversionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Both getters cast independently, so a null in slot 1 returns null here without affecting
        /// Result from slot 0.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Same two-slot clsZipFile layout as getRCBDLConversionCompletedEventArgs.
    /// </summary>
    public class getNSEPrnFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNSEPrnFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    public class getARBDLConversionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getARBDLConversionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// An array with a string in slot 1, as in the getNSESqOffConversion layout, would throw
        /// InvalidCastException here.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Three-slot layout: clsZipFile at 0, string tcFileimport at 1 and clsZipFile vFileDetail at
    /// 2, so vFileDetail sits one index later than in the two-slot types above.
    /// </summary>
    public class getNSESqOffConversionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNSESqOffConversionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// For an array such as { zip, "A", detail }, tcFileimport returns "A" and vFileDetail
        /// returns detail; a two-element array makes only vFileDetail throw
        /// IndexOutOfRangeException.
        /// </summary>
        public string tcFileimport {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public Model.clsZipFile vFileDetail {
            get {
                // Index 2, not 1: slot 1 holds the tcFileimport string, so reading it as
                // clsZipFile would throw InvalidCastException.
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Carries its outcome as a string in slot 0 rather than as a bool.
    /// </summary>
    public class CheckTradeRoleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CheckTradeRoleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Reads one clsZipFile from slot 0.
    /// </summary>
    public class getSeriesBankDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSeriesBankDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getExtBankFileInterfaceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExtBankFileInterfaceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    public class getBenInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBenInformationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Returns a single clsZipFile, not a list, unlike the two list-valued types that follow.
    /// </summary>
    public class getFirmMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFirmMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Like BankmappingCompletedEventArgs, Result is a List&lt;clsZipFile&gt; from slot 0; a null
    /// slot returns null, not an empty list.
    /// </summary>
    public class getArbitrageClientsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getArbitrageClientsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Same list-valued Result; the getter returns the stored List instance itself, not a copy.
    /// </summary>
    public class getClearingMembersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClearingMembersCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Two clsZipFile slots as in getRCBDLConversion; a handler reading vFileDetail needs a
    /// two-element array.
    /// </summary>
    public class getFOBanScripExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFOBanScripExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Widest layout in this namespace: clsZipFile Result at 0, two strings at 1 and 2, and
    /// clsZipFile vFileDetail at 3, so the array needs four elements for every getter to work.
    /// </summary>
    public class OmnenowderivativesbannedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OmnenowderivativesbannedCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// For an array { zip, "X", "Y", detail }, tcBannedscrips returns "X" and tcUnbannedscrips
        /// returns "Y"; swapping the two strings in the array swaps what these getters report,
        /// since nothing checks their content.
        /// </summary>
        public string tcBannedscrips {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Reads slot 2; a non-string value there, such as a clsZipFile placed one slot early,
        /// throws InvalidCastException.
        /// </summary>
        public string tcUnbannedscrips {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Index 3; with three elements, Result and both strings still read correctly but this
        /// getter throws IndexOutOfRangeException.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[3]));
            }
        }
    }
    
    /// <summary>
    /// Single clsZipFile at slot 0, read anew on each access.
    /// </summary>
    public class getImportEKYCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getImportEKYCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Result is a List&lt;string&gt; from slot 0, the only string-list type here; a
    /// List&lt;clsZipFile&gt; in that slot throws InvalidCastException.
    /// </summary>
    public class GetRolesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetRolesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
    }
}
