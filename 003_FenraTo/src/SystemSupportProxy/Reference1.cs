/*
 * Holds completion results for asynchronous service calls, one class per operation, each derived
 * from AsyncCompletedEventArgs. Every constructor passes the error, cancelled flag and user state
 * to the base class and keeps the returned object array as it is. Read-only properties then cast
 * fixed positions of that array to typed values. Position 0 is read as Result, and later positions
 * hold further values where a class exposes them. A completion handler should check Error and
 * Cancelled before reading any property, because the getters read the array directly and do not
 * check either.
 */
namespace FenraTo.SystemSupportProxy {
    using System;

    /// <summary>
    /// Completion data for an operation whose only typed value is a string, read from position 0 of
    /// the results array.
    /// </summary>
    public class SEBIMTFPosCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Holds the same array reference passed to the constructor, with no copy, so the getters
        /// see any later change to that array's elements.
        /// </summary>
        private object[] results;

        /// <summary>
        /// Reads position 0 on every access with no caching; a null element gives null, and a
        /// non-string element throws InvalidCastException.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Takes the array without checking it; a null or empty array fails only when Result is
        /// read, as NullReferenceException or IndexOutOfRangeException.
        /// </summary>
        public SEBIMTFPosCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Exposes a Model.clsZipFile from position 0 of the results array.
    /// </summary>
    public class getMarginDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        /// <summary>
        /// The cast needs the element to be a Model.clsZipFile or a type derived from it; any other
        /// object throws InvalidCastException, and null passes through as null.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getMarginDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// String completion data read from position 0, with the same shape as
    /// SEBIMTFPosCompletedEventArgs.
    /// </summary>
    public class CollateralDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public CollateralDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getExchMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getExchMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Carries three values: a Model.clsZipFile at position 0 and two strings at positions 1 and 2.
    /// </summary>
    public class getClientFundCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        /// <summary>
        /// The array needs at least one element here, and three before all three getters can be
        /// read.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads position 1, so for an array {zip, "A1", "out"} it returns "A1"; a two-element
        /// array still serves this getter but not datPath.
        /// </summary>
        public string cMemberCode {
            get {
                return ((string)(this.results[1]));
            }
        }

        /// <summary>
        /// Reads position 2; with {zip, "A1", "out"} it returns "out", and a shorter array throws
        /// IndexOutOfRangeException.
        /// </summary>
        public string datPath {
            get {
                return ((string)(this.results[2]));
            }
        }

        public getClientFundCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class CreateDATCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public CreateDATCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0, read on each access to Result.
    /// </summary>
    public class CreateZipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public CreateZipCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getExchForActInActCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getExchForActInActCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0; Error should be checked before Result
    /// is read.
    /// </summary>
    public class getActInactClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getActInactClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class CreateZipForActInactCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public CreateZipForActInactCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Pairs a Model.clsZipFile at position 0 with a list of strings at position 1.
    /// </summary>
    public class CreateKraUccfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// The cast needs exactly a List&lt;string&gt; or null; a string[] or another collection
        /// type in position 1 throws InvalidCastException, because no conversion is attempted.
        /// </summary>
        public System.Collections.Generic.List<string> lcOutFile {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public CreateKraUccfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Carries four Model.clsZipFile values at positions 0 through 3, read independently of each
    /// other.
    /// </summary>
    public class InterestCalcCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads position 1, the second of the four zip values.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }

        /// <summary>
        /// Reads position 2; an array of only two elements makes this getter throw
        /// IndexOutOfRangeException while Result and vFileDetail still work.
        /// </summary>
        public Model.clsZipFile GstIntDet {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }

        /// <summary>
        /// Reads position 3, so the array needs four elements; with three elements, only this
        /// getter fails.
        /// </summary>
        public Model.clsZipFile JvImport {
            get {
                return ((Model.clsZipFile)(this.results[3]));
            }
        }

        public InterestCalcCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Pairs a Model.clsZipFile at position 0 with a List&lt;string&gt; at position 1.
    /// </summary>
    public class getDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Returns the list object held in the array, so adding to or removing from it changes what
        /// later reads of this property see.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public getDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getIntCalcFirmCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getIntCalcFirmCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getIntCalcBranchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getIntCalcBranchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getIntCalcProductCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getIntCalcProductCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class getClientNameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public getClientNameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getAdhocDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getAdhocDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class ImportAdhocFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public ImportAdhocFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Pairs a list of Model.clsZipFile values at position 0 with a string at position 1.
    /// </summary>
    public class getExpoDemattransCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        /// <summary>
        /// The element must be exactly a List&lt;Model.clsZipFile&gt; or null; an array of
        /// clsZipFile throws InvalidCastException.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads position 1; for {list, null} it returns null rather than an empty string, so
        /// callers comparing text should allow for null.
        /// </summary>
        public string WarningMsg {
            get {
                return ((string)(this.results[1]));
            }
        }

        public getExpoDemattransCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class GetChatMessageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetChatMessageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getMasterLabelidentifierCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getMasterLabelidentifierCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class updateMasterlabelCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public updateMasterlabelCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getDalvezoMenuCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDalvezoMenuCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class UpdateDalvezoMenuSecurityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpdateDalvezoMenuSecurityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getSettleMastImportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getSettleMastImportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class ExProcDeleteOpeningDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public ExProcDeleteOpeningDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a Model.clsZipFile result at position 0, not a string as some other update classes
    /// here do.
    /// </summary>
    public class TerminalUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public TerminalUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getBranchCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBranchCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getDirectPayoutddetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDirectPayoutddetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getAutobenformulaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getAutobenformulaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class SaveDirectpayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveDirectpayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class ExportDirectpayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public ExportDirectpayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getreportdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getreportdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getReportwiseBodyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getReportwiseBodyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class SaveMailBodyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveMailBodyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getClientdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getClientFiltereddetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientFiltereddetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class ServerfileuploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public ServerfileuploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getInternetTradingvolumeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getInternetTradingvolumeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Pairs a Model.clsZipFile at position 0 with a string at position 1.
    /// </summary>
    public class getDosInternetTradingvolumeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads position 1; for {zip, "X"} it returns "X", and a one-element array throws
        /// IndexOutOfRangeException here even though Result works.
        /// </summary>
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }

        public getDosInternetTradingvolumeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class CALTATRAContractSCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public CALTATRAContractSCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class ExportNotionalDematCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public ExportNotionalDematCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class CtclExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public CtclExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class GetCreateNewFinancialYearCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetCreateNewFinancialYearCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// The only class here with a value-type result, a bool at position 0.
    /// </summary>
    public class GetTestConnectionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        /// <summary>
        /// Unboxes position 0, so a null element throws NullReferenceException instead of returning
        /// false, and a boxed int such as 1 throws InvalidCastException rather than becoming true.
        /// </summary>
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }

        public GetTestConnectionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class SetNewFinancialYearCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public SetNewFinancialYearCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class SetSystemConfigurationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetSystemConfigurationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getSebiMTFDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getSebiMTFDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Carries two Model.clsZipFile values, at positions 0 and 1.
    /// </summary>
    public class ExportSebiMTFDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads position 1, so a one-element array serves Result but makes this getter throw
        /// IndexOutOfRangeException.
        /// </summary>
        public Model.clsZipFile loGrid {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }

        public ExportSebiMTFDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getProductMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getProductMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getOperatorWiseSecurityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getOperatorWiseSecurityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getOperatorWiseDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getOperatorWiseDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class SaveOperatorWiseDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveOperatorWiseDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class ImportPoolTransctionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public ImportPoolTransctionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class GetSebiMtfdataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetSebiMtfdataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class PayoutuploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public PayoutuploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Unlike most classes here, the value at position 0 is a Model.ModDematDetails, not a
    /// clsZipFile.
    /// </summary>
    public class getClientmasterdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        /// <summary>
        /// The cast needs a Model.ModDematDetails or a derived type; a clsZipFile in that position
        /// throws InvalidCastException.
        /// </summary>
        public Model.ModDematDetails Result {
            get {
                return ((Model.ModDematDetails)(this.results[0]));
            }
        }

        public getClientmasterdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientlisttableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Defines no typed property, so a handler can use only the base-class Error, Cancelled and
    /// UserState; the stored array is not exposed.
    /// </summary>
    public class SavePayoutuploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SavePayoutuploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class DirectPayoutuploadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public DirectPayoutuploadCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class UpdateTilesThmCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpdateTilesThmCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Carries five values: three strings at positions 0 to 2 and two byte arrays at positions 3
    /// and 4, so the array needs five elements before all getters can be read.
    /// </summary>
    public class getBackImgColrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads position 1; for {"ok", "bg", "fg", w, l} it returns "bg".
        /// </summary>
        public string mBackground {
            get {
                return ((string)(this.results[1]));
            }
        }

        /// <summary>
        /// Reads position 2; for the same five-element array it returns "fg".
        /// </summary>
        public string mForeground {
            get {
                return ((string)(this.results[2]));
            }
        }

        /// <summary>
        /// Returns the byte array held at position 3 itself, so writing into it changes what later
        /// reads return.
        /// </summary>
        public byte[] vWallpaper {
            get {
                return ((byte[])(this.results[3]));
            }
        }

        /// <summary>
        /// Reads position 4, the last slot; a four-element array throws IndexOutOfRangeException
        /// here while the other four getters still work.
        /// </summary>
        public byte[] MyLogo {
            get {
                return ((byte[])(this.results[4]));
            }
        }

        public getBackImgColrCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class FrrNowVarmarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public FrrNowVarmarginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class SaveFrrNowVarmarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveFrrNowVarmarginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getMenuDetailaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getMenuDetailaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class UpdateMenusTilesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpdateMenusTilesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class GetStronPassCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetStronPassCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class GetDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }


    /// <summary>
    /// Wraps a Model.clsZipFile result at position 0, not a string as some other update classes
    /// here do.
    /// </summary>
    public class UpdateClientNameWithNetRateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public UpdateClientNameWithNetRateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0; the class name is used as written by
    /// any handler that refers to it.
    /// </summary>
    public class getCheckSettingOptionsCompletedEvenArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getCheckSettingOptionsCompletedEvenArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class FileImpExpstatCompletedEvenArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public FileImpExpstatCompletedEvenArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Wraps a single Model.clsZipFile result at position 0.
    /// </summary>
    public class getExchangefilenameCompletedEvenArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getExchangefilenameCompletedEvenArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Completion data holding one string result at position 0.
    /// </summary>
    public class SaveIntCalcCompletedEvenArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveIntCalcCompletedEvenArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Same layout as getExpoDemattransCompletedEventArgs: a List&lt;Model.clsZipFile&gt; at
    /// position 0 and a string at position 1.
    /// </summary>
    public class getPledgeSetupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        /// <summary>
        /// The list at position 0 is returned as stored; a null element gives null, not an empty
        /// list, so callers should check before iterating.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }

        /// <summary>
        /// Reads position 1; a one-element array serves Result but makes this getter throw
        /// IndexOutOfRangeException.
        /// </summary>
        public string WarningMsg {
            get {
                return ((string)(this.results[1]));
            }
        }

        public getPledgeSetupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
