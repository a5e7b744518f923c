/*
 * Completion arguments for asynchronous service calls. Each class derives from
 * AsyncCompletedEventArgs and passes the error, cancelled flag and user state to that base. It
 * keeps the raw object array of return values in a private field. Its properties cast elements of
 * that array to the expected type on every read, and no typed copy is stored. Every class reads
 * its Result from index 0. Three classes also read a second value from index 1: getBounceMailData,
 * getManualSendingData and getStatementClient. Result types are Model.clsZipFile, byte[], string,
 * List<string> and List<Model.ClientDetail>.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.ServiceProxy {
    
    /// <summary>
    /// Result arrives as a Model.clsZipFile. Only three classes here hand back that model type
    /// rather than bytes or text: this one, GetRules and getPSGLInterface.
    /// </summary>
    public class GetDomicileCountryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Holds the same array reference passed to the constructor, not a copy. If the caller
        /// later changes an element, the next read of Result sees the change.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// The last three arguments go unchanged to AsyncCompletedEventArgs, which exposes them as
        /// Error, Cancelled and UserState. The constructor does not check results, so a null array
        /// is accepted here and only fails when a property is read.
        /// </summary>
        public GetDomicileCountryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // The getter does not look at Error or Cancelled before indexing, so check those
                // first. A null array throws NullReferenceException, and an empty one throws
                // IndexOutOfRangeException. A null element reads as null. An element of another
                // type throws InvalidCastException, for example a string stored where a clsZipFile
                // is expected.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same pattern with a byte[] Result. The getter returns the array held in results, not a copy,
    /// so writing into the returned bytes changes what every later read of Result returns.
    /// </summary>
    public class GetFirmDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetFirmDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    public class GetMailLogCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetMailLogCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result is a string obtained by a reference cast. A value the service left null reads as null
    /// rather than throwing, so callers must handle null as well as empty text.
    /// </summary>
    public class GetPetraCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetPetraCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Returns a Model.clsZipFile from index 0, read the same way as GetDomicileCountry.
    /// </summary>
    public class GetRulesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetRulesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Another single byte[] at index 0. Note the lower-case "jobs" in the type name; code that
    /// refers to this type must spell it this way.
    /// </summary>
    public class GetjobsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetjobsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The insert, delete, resend and generate calls that follow all report back a single string at
    /// index 0. That holds for InsertJobMaster, InsertRulesToDeliver, InsertUpdateDomicileCountry,
    /// ResendEmail, deleteJob and generateStatement.
    /// </summary>
    public class InsertJobMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public InsertJobMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class InsertRulesToDeliverCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public InsertRulesToDeliverCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class InsertUpdateDomicileCountryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public InsertUpdateDomicileCountryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class ResendEmailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ResendEmailCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class deleteJobCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public deleteJobCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class generateStatementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public generateStatementCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// The three audit report classes, this one and the two after it, each return a byte[] at index
    /// 0 and differ only in name.
    /// </summary>
    public class getAuditReportDomicileCountryLookUpCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditReportDomicileCountryLookUpCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    public class getAuditReportRulesToDeliverCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditReportRulesToDeliverCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    public class getAuditReportUsUkJobSettingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditReportUsUkJobSettingCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// This is the first of three types that read two slots: Result from index 0 and Message from
    /// index 1. The array must hold at least two elements, or reading Message throws
    /// IndexOutOfRangeException even when Result reads fine.
    /// </summary>
    public class getBounceMailDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBounceMailDataCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
        
        public string Message {
            get {
                // Index 1 carries the second returned value. The slot order matters: a byte[] at
                // index 1 would make this string cast throw InvalidCastException.
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Single byte[] at index 0, read with the same unchecked indexing as the other byte[] results.
    /// </summary>
    public class getJobMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getJobMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same shape as getJobMaster: one byte[] at index 0, with no second slot.
    /// </summary>
    public class getJobMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getJobMasterDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result is cast directly to List&lt;string&gt;. The list returned is the instance stored in
    /// the array, so adding or removing items changes what later reads see.
    /// </summary>
    public class getManualReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getManualReportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Pairs a client list at index 0 with a path string at index 1. The property here is spelled
    /// DatPath, while getStatementClient names its index 1 string DataPath, so code handling both
    /// must use each name as it stands.
    /// </summary>
    public class getManualSendingDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getManualSendingDataCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.ClientDetail> Result {
            get {
                // The cast needs the exact type List<Model.ClientDetail>. An array or another
                // collection type at index 0 throws InvalidCastException, though null passes
                // through as null.
                return ((System.Collections.Generic.List<Model.ClientDetail>)(this.results[0]));
            }
        }
        
        public string DatPath {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Single byte[] at index 0.
    /// </summary>
    public class getOperatorCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOperatorCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Returns a Model.clsZipFile, as GetDomicileCountry and GetRules do.
    /// </summary>
    public class getPSGLInterfaceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPSGLInterfaceCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same two-slot layout as getManualSendingData: a client list at index 0 and a path string at
    /// index 1.
    /// </summary>
    public class getStatementClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getStatementClientCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.ClientDetail> Result {
            get {
                return ((System.Collections.Generic.List<Model.ClientDetail>)(this.results[0]));
            }
        }
        
        public string DataPath {
            // Reading DataPath needs a second element even when only Result is wanted elsewhere. A
            // one-element array makes this getter throw IndexOutOfRangeException.
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Unlike getStatementClient, which returns clients and a path, this class reports only a
    /// string at index 0. Its results array therefore needs just one element.
    /// </summary>
    public class getStatementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getStatementCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
}
