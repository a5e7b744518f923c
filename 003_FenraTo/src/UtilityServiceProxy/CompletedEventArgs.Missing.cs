/*
 * Completion payloads for asynchronous UtilityService calls. Each class hands the error, cancelled
 * flag and user state to AsyncCompletedEventArgs and keeps the whole results array the caller
 * built. Its getters then cast fixed slots of that array to the operation's return type. The slot
 * order is a contract with whoever builds the array: slot 0 holds the return value and, for
 * Export, slot 1 holds the out path string. None of the getters calls the base class's error
 * check, so Result reads the slot even when Error is set.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.UtilityServiceProxy {
    
    public class ConsolExportsierraCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Held by reference, not copied, so later changes to the caller's array show through
        /// Result.
        /// </summary>
        private object[] results;
        
        public ConsolExportsierraCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Throws NullReferenceException if the array is null, IndexOutOfRangeException if
                // it is empty, and InvalidCastException if slot 0 holds another type; a null slot
                // yields null.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Uses the same layout as ConsolExportsierraCompletedEventArgs: a single clsZipFile expected
    /// in slot 0.
    /// </summary>
    public class ConsolidatedFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ConsolidatedFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Also a single-result payload; any extra slots in the array are kept but never read.
    /// </summary>
    public class DownLoadConsolidatedFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DownLoadConsolidatedFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; the constructor accepts any array, and its shape is only checked when
    /// Result is read.
    /// </summary>
    public class ExportMissedTransactionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExportMissedTransactionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; Result casts slot 0 on every read and caches nothing.
    /// </summary>
    public class ExportTanspdataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExportTanspdataCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Carries two values: the clsZipFile return value in slot 0 and the out parameter
    /// tcExportPaths of UtilityService.Export in slot 1, so the array needs at least two items.
    /// </summary>
    public class ExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcExportPaths {
            get {
                // Reads slot 1, so a one-element array makes this getter throw
                // IndexOutOfRangeException while Result still works. Example: new object[] { zip,
                // path } gives Result zip and tcExportPaths path.
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Result is typed object because UtilityService.Exportsierra returns object; callers cast it
    /// themselves.
    /// </summary>
    public class ExportsierraCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExportsierraCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public object Result {
            get {
                // The cast to object never fails, so only a null or empty array makes this getter
                // throw.
                return ((object)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload whose Result is typed clsZipFile, unlike
    /// ExportsierraCompletedEventArgs, which returns object.
    /// </summary>
    public class ExportsierraFinnonsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExportsierraFinnonsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; Error, Cancelled and UserState come from the base class, not from the
    /// results array.
    /// </summary>
    public class GetSCBLMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetSCBLMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload with Result cast from slot 0.
    /// </summary>
    public class MappingInvMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public MappingInvMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; the array is stored as given, so a null array is accepted here and
    /// fails only when Result is read.
    /// </summary>
    public class MissedTransactionsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public MissedTransactionsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; slot 0 must hold a clsZipFile or null.
    /// </summary>
    public class getDataBindTagTableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDataBindTagTableCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; Result is read-only, with no setter for the slot.
    /// </summary>
    public class getFDFilesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFDFilesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; repeated reads of Result return whatever slot 0 holds at that moment.
    /// </summary>
    public class getFilesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFilesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload; slot 0 holds the returned clsZipFile.
    /// </summary>
    public class getPayoutForPeriodCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPayoutForPeriodCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-result payload built the same way as the classes above.
    /// </summary>
    public class getUnsetlDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getUnsetlDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Like every clsZipFile getter here, this returns null when slot 0 was left null,
                // as it is when the call failed, so check Error first.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
