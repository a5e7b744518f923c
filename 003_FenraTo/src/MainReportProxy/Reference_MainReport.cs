/*
 * Carries the outcome of asynchronous operations back to their callers, one completed-event
 * argument class per operation. Each class derives from AsyncCompletedEventArgs, passes the error,
 * cancelled flag and user state to the base constructor, and keeps the raw object[] it was handed.
 * Typed read-only properties then pull fixed slots out of that array and cast them on every read,
 * with nothing cached. Most classes expose a Model.clsZipFile at slot 0, others a string, an int
 * or a list. Some add string or file values at slots 1 and 2. The code that builds the array must
 * put each value in the slot and type its class reads.
 */
namespace FenraTo.MainReportProxy {
    /// <summary>
    /// Uses two slots: a string at index 0 and a Model.clsZipFile at index 1. Reading SaveFile
    /// needs an array of at least two entries, while Result alone needs only one. With a
    /// one-element array, Result works and SaveFile throws IndexOutOfRangeException.
    /// </summary>
    public class JvParamListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// The only state in the class, assigned once by the constructor. It holds the caller's
        /// array itself, not a copy, so later writes to that array show through the properties.
        /// </summary>
        private object[] results;
        /// <summary>
        /// An explicit reference cast from object to string. A null slot yields null, and a slot of
        /// any other type throws InvalidCastException. The cast runs again on every read.
        /// </summary>
        public string Result { get { return ((string)(results[0])); } }
        /// <summary>
        /// Reads slot 1 with the same cast rules as Result. The order of slots is fixed by these
        /// indexes, so the array must place the string first and the file second.
        /// </summary>
        public Model.clsZipFile SaveFile { get { return ((Model.clsZipFile)(results[1])); } }
        /// <summary>
        /// Error, Cancelled and UserState come from the base class through this chain. The array is
        /// stored unchecked, so a null array is accepted here and only fails with
        /// NullReferenceException on the first property read.
        /// </summary>
        public JvParamListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single-slot class: only index 0 is read, so a one-element array is enough.
    /// </summary>
    public class getNCDClientBenCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        /// <summary>
        /// A null slot comes back as null rather than throwing. Any non-null object that is not a
        /// Model.clsZipFile throws InvalidCastException.
        /// </summary>
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getNCDClientBenCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Unlike most classes here, this one's single slot holds a string, not a file object.
    /// </summary>
    public class ImportMarginStatementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Neither Error nor Cancelled is checked before indexing, so a caller should test those
        /// first. What a read returns after a failure depends only on the array the constructor
        /// received.
        /// </summary>
        public string Result { get { return ((string)(results[0])); } }
        public ImportMarginStatementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Same single-slot layout as the other file-returning classes: index 0 cast to
    /// Model.clsZipFile.
    /// </summary>
    public class getNotionalProfitLossSummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getNotionalProfitLossSummaryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One-slot class; reading Result on an empty array throws IndexOutOfRangeException.
    /// </summary>
    public class PositionSquareOffCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public PositionSquareOffCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Returns a Model.clsZipFile at slot 0, while the companion class below returns a string at
    /// the same slot. A handler for both must read each through its own class.
    /// </summary>
    public class AutoPositionsqoffCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public AutoPositionsqoffCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Slot 0 is a string here. Casting a file object stored there would throw
    /// InvalidCastException.
    /// </summary>
    public class AutoPositionsqoffSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result { get { return ((string)(results[0])); } }
        public AutoPositionsqoffSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// String-result class with one slot; a null slot reads back as null.
    /// </summary>
    public class InsertTransiFundsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result { get { return ((string)(results[0])); } }
        public InsertTransiFundsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One-slot file-result class, built and read like its neighbours.
    /// </summary>
    public class AutoposReconcileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public AutoposReconcileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reads slot 0 only; any extra array entries are ignored.
    /// </summary>
    public class getNBFCRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getNBFCRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Same shape as the class above: Model.clsZipFile at index 0, base fields forwarded unchanged.
    /// </summary>
    public class getNotionalRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getNotionalRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot; nothing is cached, so each Result read recasts results[0].
    /// </summary>
    public class getPledgeRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getPledgeRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Three-slot class: a file at 0, then two strings at 1 and 2. The array needs at least three
    /// entries for every property to work. With a length-2 array, Result and XMLFileName succeed
    /// but ExpFileName throws IndexOutOfRangeException.
    /// </summary>
    public class getCashEquivalentBalanceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Reads slot 1 as a string; null passes through as null.
        /// </summary>
        public string XMLFileName { get { return ((string)(results[1])); } }
        /// <summary>
        /// Reads slot 2, the highest index any property in this class touches.
        /// </summary>
        public string ExpFileName { get { return ((string)(results[2])); } }
        public getCashEquivalentBalanceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class getImportedPOAStkCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// A non-file object at slot 0 throws InvalidCastException on each read.
        /// </summary>
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getImportedPOAStkCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single Model.clsZipFile at index 0.
    /// </summary>
    public class getDematRequestRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getDematRequestRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two slots: the file at 0 and a string at 1. The string property here is p_Output, while the
    /// sibling classes below name theirs p_OutputType.
    /// </summary>
    public class getDosPledgeRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Needs an array of at least two entries; slot 1 must be a string or null.
        /// </summary>
        public string p_Output { get { return ((string)(results[1])); } }
        public getDosPledgeRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Same two-slot layout as the pledge class above: file at 0, string at 1.
    /// </summary>
    public class getDosNBFCRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Cast from object to string each time it is read.
        /// </summary>
        public string p_OutputType { get { return ((string)(results[1])); } }
        public getDosNBFCRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two slots, read by index exactly like the NBFC class above.
    /// </summary>
    public class getDosNotionalRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public string p_OutputType { get { return ((string)(results[1])); } }
        public getDosNotionalRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// String-result class paired with the file-returning register class above.
    /// </summary>
    public class SaveDematReqRegisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result { get { return ((string)(results[0])); } }
        public SaveDematReqRegisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two slots: the file at 0 and a string at 1.
    /// </summary>
    public class getScheduleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Requires a second array entry; a one-element array makes this throw
        /// IndexOutOfRangeException while Result still works.
        /// </summary>
        public string tcXMLFileName { get { return ((string)(results[1])); } }
        public getScheduleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Same two-slot layout as the schedule class above.
    /// </summary>
    public class getBalanceSheetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Slot 1 string; null yields null.
        /// </summary>
        public string tcXMLFileName { get { return ((string)(results[1])); } }
        public getBalanceSheetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Third class with the file plus tcXMLFileName layout.
    /// </summary>
    public class getProfitlossCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public string tcXMLFileName { get { return ((string)(results[1])); } }
        public getProfitlossCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single-slot file-result class.
    /// </summary>
    public class getSttClientSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getSttClientSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One file slot at index 0.
    /// </summary>
    public class getCourierMasterSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getCourierMasterSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reads only slot 0 as Model.clsZipFile.
    /// </summary>
    public class getDebitCreditNoteDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getDebitCreditNoteDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot; base-class error and cancel data forwarded as given.
    /// </summary>
    public class getCashBankClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getCashBankClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class FinancedigitalclifilterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public FinancedigitalclifilterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reads index 0 only.
    /// </summary>
    public class GetFinanceDematConfDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public GetFinanceDematConfDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot.
    /// </summary>
    public class getClientPrintInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getClientPrintInformationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot, same casting rules as its neighbours.
    /// </summary>
    public class getClientEmailInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getClientEmailInformationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class getClientFDInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getClientFDInformationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Reads results[0] as Model.clsZipFile on every access.
    /// </summary>
    public class GetHoldingStatementDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public GetHoldingStatementDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot.
    /// </summary>
    public class DematTransactionReconciliationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public DematTransactionReconciliationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One-slot class, paired with the two-slot class below that adds an output-type string.
    /// </summary>
    public class ContractregisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public ContractregisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two slots: the file at 0 and p_OutputType at 1.
    /// </summary>
    public class getDosContractregisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public string p_OutputType { get { return ((string)(results[1])); } }
        public getDosContractregisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot.
    /// </summary>
    public class getCBCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getCBCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two slots: the file at 0 and a string named p_error at 1. Error from the base class is a
    /// separate Exception, and this string is simply whatever the array holds at index 1.
    /// </summary>
    public class ChequedetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Needs a two-entry array; a non-string at slot 1 throws InvalidCastException.
        /// </summary>
        public string p_error { get { return ((string)(results[1])); } }
        public ChequedetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Three slots of three different types: the file at 0, a List&lt;string&gt; at 1 and a string
    /// at 2. The array needs at least three entries for vBatchResult to be readable.
    /// </summary>
    public class ChequeexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
       public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// A reference cast, so the list returned is the very object stored in the array. Adding to
        /// or clearing it changes what later reads of FilePath see.
        /// </summary>
        public System.Collections.Generic.List<string> FilePath { get { return ((System.Collections.Generic.List<string>)(results[1])); } }
        /// <summary>
        /// Reads the last slot, index 2, as a string.
        /// </summary>
        public string vBatchResult { get { return ((string)(results[2])); } }
        public ChequeexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }

        }

    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class createChequeZipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public createChequeZipCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot at index 0.
    /// </summary>
    public class getChequeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getChequeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Unlike every other class here, Result is a List&lt;Model.clsZipFile&gt; rather than a single
    /// file object.
    /// </summary>
    public class PrintCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        /// <summary>
        /// Slot 0 must hold exactly a List&lt;Model.clsZipFile&gt; or null. An array or other
        /// collection of files throws InvalidCastException.
        /// </summary>
        public System.Collections.Generic.List<Model.clsZipFile> Result { get { return ((System.Collections.Generic.List<Model.clsZipFile>)(results[0])); } }

        /// <summary>
        /// Second slot, a string; needs an array of at least two entries.
        /// </summary>
        public string lcResult { get { return ((string)(results[1])); } }
        public PrintCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single file slot.
    /// </summary>
    public class getPhysicalregisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getPhysicalregisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class getMargindetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getMargindetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Two slots: the file at 0 and p_OutputType at 1, matching the other two-slot output-type
    /// classes.
    /// </summary>
    public class getDosMarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Reading this on a one-element array throws IndexOutOfRangeException.
        /// </summary>
        public string p_OutputType { get { return ((string)(results[1])); } }
        public getDosMarginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot.
    /// </summary>
    public class getFundReleaseClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getFundReleaseClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class getImageSEBICompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getImageSEBICompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Reads index 0 as Model.clsZipFile.
    /// </summary>
    public class getBouncedRecordsPDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getBouncedRecordsPDFCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot.
    /// </summary>
    public class getBranchCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getBranchCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class getclientlistMainReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getclientlistMainReportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single file slot, paired with the two-slot class below.
    /// </summary>
    public class getSMSDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getSMSDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two slots: the file at 0 and p_OutputType at 1.
    /// </summary>
    public class DosSMSDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public string p_OutputType { get { return ((string)(results[1])); } }
        public DosSMSDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot at index 0.
    /// </summary>
    public class getZonalCompairDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getZonalCompairDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// One-slot class, paired with the two-slot class that follows.
    /// </summary>
    public class getbrokdatecompareCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getbrokdatecompareCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Adds p_OutputType at slot 1 to the file at slot 0.
    /// </summary>
    public class getdosbrokdatecompareCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public string p_OutputType { get { return ((string)(results[1])); } }
        public getdosbrokdatecompareCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot.
    /// </summary>
    public class NbfcctrlCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public NbfcctrlCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Two slots: the file at 0 and p_OutputType at 1.
    /// </summary>
    public class DosNbfcctrlCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public string p_OutputType { get { return ((string)(results[1])); } }
        public DosNbfcctrlCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Three slots with two files: Model.clsZipFile at 0 and 2, a string at 1. If the array held
    /// the string at slot 2, vFileDetail would throw InvalidCastException, since a string object
    /// cannot be cast to Model.clsZipFile.
    /// </summary>
    public class GetIvrMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        /// <summary>
        /// Slot 1 string; null reads back as null.
        /// </summary>
        public string tcOutputFile { get { return ((string)(results[1])); } }
        /// <summary>
        /// A second file object, read from slot 2 with the same cast as Result.
        /// </summary>
        public Model.clsZipFile vFileDetail { get { return ((Model.clsZipFile)(results[2])); } }
        public GetIvrMasterDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single file slot, paired with the string-result class below.
    /// </summary>
    public class DematreversalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public DematreversalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// String-result class; slot 0 must hold a string or null.
    /// </summary>
    public class SaveDematreversalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result { get { return ((string)(results[0])); } }
        public SaveDematreversalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class ProvisionalauctiondrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public ProvisionalauctiondrCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// String at slot 0, paired with the file-returning class above.
    /// </summary>
    public class SaveProvauctiondrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result { get { return ((string)(results[0])); } }
        public SaveProvauctiondrCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single file slot.
    /// </summary>
    public class getreportdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getreportdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// String-result class with one slot.
    /// </summary>
    public class getUserProfDownldLoctnCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result { get { return ((string)(results[0])); } }
        public getUserProfDownldLoctnCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// The only class whose Result is a value type.
    /// </summary>
    public class CheckCommodityFirmCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// An unboxing conversion. A boxed int 1 at slot 0 reads as 1, but a null slot throws
        /// NullReferenceException. A boxed long such as 1L throws InvalidCastException, because
        /// unboxing needs the exact boxed type.
        /// </summary>
        public int Result { get { return ((int)(results[0])); } }
        public CheckCommodityFirmCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single file slot.
    /// </summary>
    public class CombineDatFilesServCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public CombineDatFilesServCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// String-result class; one slot.
    /// </summary>
    public class OpenPositionLimitCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;

        public string Result { get { return ((string)(results[0])); } }
        public OpenPositionLimitCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class GetExchangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public GetExchangeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Reads index 0 as Model.clsZipFile.
    /// </summary>
    public class GetCALTATRAContractScCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public GetCALTATRAContractScCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// Single file slot, paired with the string-result class below.
    /// </summary>
    public class PoaTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public PoaTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// String at slot 0.
    /// </summary>
    public class PoaTransferaddCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result { get { return ((string)(results[0])); } }
        public PoaTransferaddCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// One-slot file-result class.
    /// </summary>
    public class InsertDebarredEntiryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public InsertDebarredEntiryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// String-result class with one slot.
    /// </summary>
    public class getImportPinDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result { get { return ((string)(results[0])); } }
        public getImportPinDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Single file slot.
    /// </summary>
    public class AutoholdsettlementinstructionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public AutoholdsettlementinstructionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
    
    /// <summary>
    /// Reads only results[0], cast to Model.clsZipFile.
    /// </summary>
    public class getInterSettleDeliveryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public Model.clsZipFile Result { get { return ((Model.clsZipFile)(results[0])); } }
        public getInterSettleDeliveryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// String-result class; as in every class here, the array is kept by reference and cast on each
    /// read.
    /// </summary>
    public class SaveAutoholdtransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public string Result { get { return ((string)(results[0])); } }
        public SaveAutoholdtransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
