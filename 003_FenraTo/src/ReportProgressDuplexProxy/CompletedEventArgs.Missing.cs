/*
 * Defines seventeen completion-argument classes for the asynchronous calls of the report progress
 * proxy, all built the same way. Each extends AsyncCompletedEventArgs, which keeps the exception,
 * the cancelled flag and the user state. The call's return values sit in a private object array
 * that whoever raises the event hands to the constructor. Typed read-only properties cast fixed
 * slots of that array. Slot 0 is the main result: a Model.clsZipFile, a string or a List<string>.
 * In six classes, slot 1 adds a string. No getter here consults Error or Cancelled before reading
 * its slot.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.ReportProgressDuplexProxy {
    
    /// <summary>
    /// Exposes two results from one call. Slot 0 is the archive object and slot 1 is a message
    /// string; for example, results {zip, "ok"} gives Result == zip and lcMessage == "ok".
    /// </summary>
    public class BEFS_LinkDataUploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Holds the caller's array itself, so later writes to that array show through both
        /// getters.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// Passes exception, cancelled and userState to the base unchanged. The results array is
        /// neither checked nor copied, so a null array fails only when a getter indexes it.
        /// </summary>
        public BEFS_LinkDataUploadCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // This is an explicit cast from object. A null slot yields null, and a slot
                // holding another type throws InvalidCastException at read time, not at
                // construction.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string lcMessage {
            get {
                // Needs at least two elements. A one-element array such as {zip} makes this getter
                // throw IndexOutOfRangeException, while Result still works.
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Single-slot layout: only results[0] is read, as a string, and any further elements are
    /// ignored.
    /// </summary>
    public class DashboardReportsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DashboardReportsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class GenerateClientBillPDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GenerateClientBillPDFCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0 must hold a List&lt;string&gt; or a subclass of it. An array or another
        /// IEnumerable&lt;string&gt; in that slot fails the cast instead of being converted.
        /// </summary>
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// One slot, cast to Model.clsZipFile. GetTxnClientEmail, getNotinalPLEmail and getSubBrokerage
    /// below use the same layout.
    /// </summary>
    public class GenerateClientStockRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GenerateClientStockRegisterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class GetTxnClientEmailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetTxnClientEmailCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same two-slot shape as the BEFS class, but the string is exposed as Emailfilepath. The slots
    /// are read independently, so either may be null without affecting the other.
    /// </summary>
    public class getClientATGSCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientATGSCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string Emailfilepath {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// The string returned here, and in getDocument, getDocumentForAccClosing, getSuperSaverLetter
    /// and getVelvoroLetters, passes through as stored; null and the empty string come back
    /// unchanged.
    /// </summary>
    public class getClientPledgePDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientPledgePDFCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class getDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class getDocumentForAccClosingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDocumentForAccClosingCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// getDrCrDup, getSebiMtf, getWinInitialmargin and getWindowRptdemattrans repeat the
    /// getClientATGS layout: {clsZipFile, string}.
    /// </summary>
    public class getDrCrDupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDrCrDupCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string Emailfilepath {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Reads slot 0 only. A second value in the array, if the raiser supplies one, is never
    /// exposed.
    /// </summary>
    public class getNotinalPLEmailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNotinalPLEmailCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getSebiMtfCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSebiMtfCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string Emailfilepath {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    public class getSubBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSubBrokerageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Every getter re-indexes and recasts on each read. Nothing is cached, so two reads of
        /// Result after the array changes can return different objects.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getSuperSaverLetterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSuperSaverLetterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class getVelvoroLettersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getVelvoroLettersCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class getWinInitialmarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getWinInitialmarginCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0 of a two-slot class. When the array holds null here, Emailfilepath can still
        /// return a path from slot 1.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string Emailfilepath {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    public class getWindowRptdemattransCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getWindowRptdemattransCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// As in every two-slot class here, reading Emailfilepath on a one-element array throws
        /// IndexOutOfRangeException. A non-string in slot 1 throws InvalidCastException.
        /// </summary>
        public string Emailfilepath {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
}
