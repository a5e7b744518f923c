/*
 * Completion-argument types carry the outcome of each asynchronous utility service call to its
 * Completed handler. Each constructor passes the error, the cancellation flag and the user state
 * to AsyncCompletedEventArgs and keeps the caller's object array by reference. The properties read
 * that array by position: Result reads slot 0, and every other property reads the slot number
 * written in its getter, casting again on each read. Nothing is checked at construction. A null or
 * short array, or a slot with the wrong type, fails only when the matching property is read.
 */
namespace FenraTo.UtilityServiceProxy {
    /// <summary>
    /// Exposes two zip-file values from one array, Result from slot 0 and vSingleFile from slot 1,
    /// so the array needs at least two elements.
    /// </summary>
    public class SEBIMTFpositionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reading this from a one-element array throws IndexOutOfRangeException, while Result on
        /// the same array still returns slot 0.
        /// </summary>
        public Model.clsZipFile vSingleFile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        /// <summary>
        /// The array is stored, not copied. If the caller later replaces slot 1, vSingleFile
        /// returns the new object on its next read.
        /// </summary>
        public SEBIMTFpositionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Same two-slot layout as SEBIMTFpositionCompletedEventArgs: Result from slot 0 and
    /// vSingleFile from slot 1, both cast to Model.clsZipFile.
    /// </summary>
    public class FtderivativespositionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// A null in slot 1 casts to a null clsZipFile without error. Any object of another type
        /// there throws InvalidCastException when this is read.
        /// </summary>
        public Model.clsZipFile vSingleFile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public FtderivativespositionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Carries one zip-file result from slot 0. Any further elements in the array are never read.
    /// </summary>
    public class getExchangeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Passes error, cancelled and userState unchanged to the base, which exposes them as
        /// Error, Cancelled and UserState. Result does not consult them before indexing the array.
        /// </summary>
        public getExchangeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single-slot result. A zero-length array makes Result throw IndexOutOfRangeException, and a
    /// null array makes it throw NullReferenceException.
    /// </summary>
    public class getClientMasterExportGridDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getClientMasterExportGridDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Pairs a zip-file Result in slot 0 with a string in slot 1.
    /// </summary>
    public class ClientexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The string cast returns null for a null slot and throws InvalidCastException for a
        /// non-string object. For example, results = { zip, "a.zip" } gives Result = zip and
        /// zipFileName = "a.zip".
        /// </summary>
        public string zipFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public ClientexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0 on each access.
    /// </summary>
    public class getFirmMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFirmMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Zip-file Result in slot 0 plus a string in slot 1, exposed as NextTrdDate.
    /// </summary>
    public class LienPayinPayoutDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Returns slot 1 exactly as stored, as a string. No date parsing or format check happens
        /// here.
        /// </summary>
        public string NextTrdDate {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public LienPayinPayoutDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Four slots in order: a zip file, a List of Model.ListContainer, then two strings. The array
    /// must have at least four elements for every property to read.
    /// </summary>
    public class AsianlienCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The cast returns the same list object held in slot 1, so changes made through this
        /// property are seen by every later read.
        /// </summary>
        public System.Collections.Generic.List<Model.ListContainer> mRecPayContainer {
            get {
                return ((System.Collections.Generic.List<Model.ListContainer>)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Slot 2 feeds tcDebitfile and slot 3 feeds tcCreditfile. Only position links them, so
        /// swapping the two array elements swaps the two properties.
        /// </summary>
        public string tcDebitfile {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// With a three-element array only this getter throws IndexOutOfRangeException, and the
        /// three earlier properties still work.
        /// </summary>
        public string tcCreditfile {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public AsianlienCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result from slot 0, with no extra output slots.
    /// </summary>
    public class HrrtlienCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public HrrtlienCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result from slot 0, with no extra output slots.
    /// </summary>
    public class getDeletDayDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getDeletDayDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Unlike most types here, Result is a List of Model.tblDeleteDay rather than a clsZipFile.
    /// </summary>
    public class ExProcDelDayDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// A clsZipFile or any other non-list object in slot 0 throws InvalidCastException on read.
        /// A null returns null.
        /// </summary>
        public System.Collections.Generic.List<Model.tblDeleteDay> Result {
            get {
                return ((System.Collections.Generic.List<Model.tblDeleteDay>)(this.results[0]));
            }
        }
        
        public ExProcDelDayDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getDelDematDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getDelDematDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class OpPayDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public OpPayDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a plain string from slot 0. No later slot is read.
    /// </summary>
    public class ExProcDelDemEntryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public ExProcDelDemEntryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getFtOdinMarginDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFtOdinMarginDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Adds a nested list in slot 1: an outer List whose elements are each List of string.
    /// </summary>
    public class getOdinMarginUploadExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The cast needs exactly List of List of string, so a List of string arrays throws
        /// InvalidCastException. For example, slot 1 = { {"a","b"}, {"c"} } gives two inner lists
        /// holding two names and one name.
        /// </summary>
        public System.Collections.Generic.List<System.Collections.Generic.List<string>> zipFileNames {
            get {
                return ((System.Collections.Generic.List<System.Collections.Generic.List<string>>)(this.results[1]));
            }
        }
        
        public getOdinMarginUploadExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a List of Model.clsZipFile from slot 0, not a single zip file.
    /// </summary>
    public class getOdinGridDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Slot 0 must hold the list itself. A lone clsZipFile there throws InvalidCastException.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
        
        public getOdinGridDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getExchDPC9CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getExchDPC9CompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetDPc9convertCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetDPc9convertCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Three slots: a zip-file Result, a string in slot 1, and a second clsZipFile in slot 2.
    /// </summary>
    public class Getdpc9fileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// A string from slot 1. A null there returns null.
        /// </summary>
        public string tcdpc9file {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Slot 2 is cast to clsZipFile separately from Result in slot 0. It needs a three-element
        /// array, and with two elements only this getter throws.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        public Getdpc9fileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetExchBooktypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetExchBooktypeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetsetupparamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetsetupparamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetMasterDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getFTDelMastExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFTDelMastExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Same single-slot layout as getFTDelMastExportCompletedEventArgs, read from slot 0.
    /// </summary>
    public class getRelFTDelMastExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getRelFTDelMastExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class SelectInvestorSegmentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public SelectInvestorSegmentCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Three slots: a zip-file Result, then ocResult in slot 1 and ocFilename in slot 2, both
    /// strings.
    /// </summary>
    public class UpExportToDORLELIOCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The string in slot 1 is read separately from the zip-file Result in slot 0, and the two
        /// share no data.
        /// </summary>
        public string ocResult {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public string ocFilename {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// The array needs three elements. With two, ocFilename alone throws
        /// IndexOutOfRangeException.
        /// </summary>
        public UpExportToDORLELIOCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Four slots: a zip-file Result, an ocResult string, then two file-name strings in slots 2 and
    /// 3.
    /// </summary>
    public class UpExportFinacleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string ocResult {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// For results = { zip, "ok", "f1", "f2" }, ocFilename1 returns "f1" from slot 2 and
        /// ocFilename2 returns "f2" from slot 3.
        /// </summary>
        public string ocFilename1 {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        public string ocFilename2 {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public UpExportFinacleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Two zip-file slots: Result in slot 0 and tcFailurefilename in slot 1.
    /// </summary>
    public class ImportFinacleresponceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Typed as clsZipFile, not string, so slot 1 must hold a clsZipFile or null. A string
        /// there throws InvalidCastException.
        /// </summary>
        public Model.clsZipFile tcFailurefilename {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public ImportFinacleresponceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class InsertFinacleresimprecordCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public InsertFinacleresimprecordCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class UpdateBorrowedFundCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public UpdateBorrowedFundCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// A zip-file Result in slot 0 plus an ocResult string in slot 1.
    /// </summary>
    public class UpGetFinacleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string ocResult {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public UpGetFinacleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetBorrowedFundCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetBorrowedFundCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// A zip-file Result in slot 0 plus RoleButton, a List of string in slot 1.
    /// </summary>
    public class getBankmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The list is returned as stored, not copied. getChequeSetupCompletedEventArgs and
        /// getChequeSetupWinCompletedEventArgs use the same slot 1 layout.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public getBankmasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class DeleteBankRecoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public DeleteBankRecoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class ProductwiseledbalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public ProductwiseledbalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// A zip-file Result in slot 0 plus a tcFileName string in slot 1.
    /// </summary>
    public class getAgeViolationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getAgeViolationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class getSaveAgeViolationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public getSaveAgeViolationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetcllistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetcllistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getSettleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getSettleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// The widest layout here has six slots: a zip-file Result, a List of string in slot 1, then
    /// four strings in slots 2 to 5.
    /// </summary>
    public class GenerateContractCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// A null in slot 1 returns null rather than an empty list.
        /// </summary>
        public System.Collections.Generic.List<string> VFilePaths {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public string vXmlFilePath {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Strings are read from slots 2, 3, 4 and 5 in the order the properties appear. No
        /// property cross-checks another.
        /// </summary>
        public string datPath {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public string VOpenPosFile {
            get {
                return ((string)(this.results[4]));
            }
        }
        
        /// <summary>
        /// With a five-element array, every property up to VOpenPosFile works and only this one
        /// throws IndexOutOfRangeException.
        /// </summary>
        public string VFinanceBalFile {
            get {
                return ((string)(this.results[5]));
            }
        }
        
        public GenerateContractCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// A zip-file Result in slot 0 plus a List of string in slot 1, exposed as vXmlFileName.
    /// </summary>
    public class derivativescontractPDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> vXmlFileName {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public derivativescontractPDFCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is an int unboxed from slot 0.
    /// </summary>
    public class GetCommodityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Unboxing needs a boxed int exactly. A boxed long or short throws InvalidCastException,
        /// and null throws NullReferenceException instead of giving zero.
        /// </summary>
        public int Result {
            get {
                return ((int)(this.results[0]));
            }
        }
        
        public GetCommodityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getDerSettCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getDerSettCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class GetDateRangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public GetDateRangeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getFirmNumCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getFirmNumCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is an int unboxed from slot 0.
    /// </summary>
    public class delInactiveClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Same unboxing rule as GetCommodityCompletedEventArgs.Result: a boxed 5 returns 5, while
        /// a boxed 5L throws InvalidCastException.
        /// </summary>
        public int Result {
            get {
                return ((int)(this.results[0]));
            }
        }
        
        public delInactiveClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class delClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public delClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getExchImpExchTurnoverCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getExchImpExchTurnoverCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class ImportExchTurnoverCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public ImportExchTurnoverCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getCBCodeForPrePrintCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCBCodeForPrePrintCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0. Unlike getChequeSetupCompletedEventArgs, it has no
    /// RoleButton slot.
    /// </summary>
    public class SaveChequeSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public SaveChequeSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// A zip-file Result in slot 0 plus a RoleButton List of string in slot 1.
    /// </summary>
    public class getChequeSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public getChequeSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Same single-slot layout as getCBCodeForPrePrintCompletedEventArgs.
    /// </summary>
    public class getCBCodeForPrePrintWinCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCBCodeForPrePrintWinCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Same single string result as SaveChequeSetupCompletedEventArgs.
    /// </summary>
    public class SaveChequeSetupWinCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public SaveChequeSetupWinCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Same two-slot layout as getChequeSetupCompletedEventArgs: a zip file in slot 0 and a List of
    /// string in slot 1.
    /// </summary>
    public class getChequeSetupWinCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The list in slot 1 comes back as the same object on every read.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        
        public getChequeSetupWinCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getExchangeBranchCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getExchangeBranchCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getCommonContractSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getCommonContractSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class SaveCommonContractSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public SaveCommonContractSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class SaveCommonContractNSDEXSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public SaveCommonContractNSDEXSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class SaveCommonContractCALTATRACompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public SaveCommonContractCALTATRACompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getBranchCodeNSDXCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getBranchCodeNSDXCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getBranchCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getBranchCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getBranchCodeCashCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getBranchCodeCashCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class getBillSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getBillSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0.
    /// </summary>
    public class SaveBillSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public SaveBillSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result is a string from slot 0, the same layout as SaveBillSetupCompletedEventArgs.
    /// </summary>
    public class SaveBillSetupCashCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public SaveBillSetupCashCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Result here is a string in slot 0, followed by a List of Model.BookTypeTransfer in slot 1.
    /// </summary>
    public class TransferNseBooktypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 must hold a List of Model.BookTypeTransfer, or the read throws
        /// InvalidCastException. The same list object comes back on every read.
        /// </summary>
        public System.Collections.Generic.List<Model.BookTypeTransfer> lstBSEScripDet {
            get {
                return ((System.Collections.Generic.List<Model.BookTypeTransfer>)(this.results[1]));
            }
        }
        
        public TransferNseBooktypeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single zip-file result read from slot 0.
    /// </summary>
    public class BSENseScripcreationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Like every constructor in this namespace, it keeps the array reference and forwards the
        /// other three arguments to the base unchanged.
        /// </summary>
        public BSENseScripcreationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
