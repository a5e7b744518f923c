/*
 * Supplies the completion event arguments for the proxy's asynchronous calls. Each class derives
 * from AsyncCompletedEventArgs, passes the exception, cancellation flag and caller state to the
 * base, and keeps the raw object array of returned values. Typed properties then cast fixed slots
 * of that array: slot 0 as Result, and slots 1 or 2 as extras such as vCount, count, SearchRecNo,
 * p_OutputType or RoleButton. Whoever raises an event must build the array in exactly that slot
 * order and with those runtime types. The getters read the array directly and never consult Error
 * or Cancelled, so handlers check those first.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.MasterProxy {
    
    /// <summary>
    /// Wraps the outcome of BankPledgeScripSave. Result is only slot 0 of the stored array cast to
    /// string, so a null slot gives null and a non-string slot throws InvalidCastException when it
    /// is read.
    /// </summary>
    public class BankPledgeScripSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// The array is kept by reference, not copied: the one passed to the constructor is the one
        /// every getter reads, so changing its items after the event is raised changes what
        /// handlers see.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// exception, cancelled and userState go straight to AsyncCompletedEventArgs, which exposes
        /// them as Error, Cancelled and UserState. UserState is how a handler tells apart
        /// overlapping calls of the same operation.
        /// </summary>
        public BankPledgeScripSaveCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Needs a non-null array with at least one item. A null array throws
                // NullReferenceException and an empty one IndexOutOfRangeException, and either
                // happens only when Result is read.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same single-string shape as BankPledgeScripSaveCompletedEventArgs; the meaning of the string
    /// is set by whoever fills slot 0, not by this class.
    /// </summary>
    public class BankPledgeUpdateDeleteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BankPledgeUpdateDeleteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            // The constructor checks nothing, so a null or short array is accepted here and fails
            // only later, when a getter indexes it.
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result is typed Model.clsZipFile. The cast runs on each read, so a slot holding another type
    /// fails inside the handler, not where the event is raised.
    /// </summary>
    public class BeneficiaryMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BeneficiaryMasterDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A null slot 0 passes the reference cast and comes back as null, so test Result
                // for null before using it.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Nothing is cached: each read of Result repeats the index and the cast, so a handler that
    /// reads it several times can keep it in a local.
    /// </summary>
    public class ClientEmailFaxSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ClientEmailFaxSaveCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Casts without converting: a boxed number or any other non-string object in slot
                // 0 throws InvalidCastException instead of becoming text.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Opens a run of ExProc classes that differ only in name, each exposing one string from slot
    /// 0. The distinct types give each completed event its own handler signature.
    /// </summary>
    public class ExProcBranchCTCLimitCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcBranchCTCLimitCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Result does not look at Error or Cancelled, so a handler must test those base properties
        /// first and trust Result only when both show success.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same shape as ExProcBranchCTCLimitCompletedEventArgs, but neither type derives from the
    /// other, so a handler typed for one cannot receive the other.
    /// </summary>
    public class ExProcCTCLterminalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcCTCLterminalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Returns whatever slot 0 holds, only cast; no trimming, parsing or default value
                // is applied here.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// These classes share no base beyond AsyncCompletedEventArgs, so code that treats several of
    /// them alike must use the base members or repeat the cast for each type.
    /// </summary>
    public class ExProcCategoryMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcCategoryMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            // Runs after the base constructor, so Error, Cancelled and UserState are already set
            // by the time the array is stored.
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Event and handler signatures use this type name exactly as written, so renaming it means
    /// renaming every place that mentions it.
    /// </summary>
    public class ExProcCustdionMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcCustdionMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Slot 0 is the only slot this class reads; any further items in the array are
                // kept but cannot be reached through these members.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result returns slot 0 whatever Cancelled says, so only the base flag tells a cancelled call
    /// from a finished one.
    /// </summary>
    public class ExProcDirectClientMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcDirectClientMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Needs the array to exist and have an item at index 0; the class gives no
                // fallback value when either condition fails.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// One string like the other ExProc classes. results is private, so a handler has no way to
    /// reach anything beyond slot 0.
    /// </summary>
    public class ExProcEmpMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcEmpMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// On a null array, reading Result throws NullReferenceException, not the exception stored in
    /// Error, so check Error first or the real cause stays hidden behind a different exception.
    /// </summary>
    public class ExProcInstrumentMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcInstrumentMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Kept to one string in slot 0, like its neighbours; the name stands as written and must match
    /// the event that carries it.
    /// </summary>
    public class ExProcNarrtionMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcNarrtionMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Worked case for this pattern: with results = { "x" }, Result is "x"; with results = { 5 },
    /// reading it throws InvalidCastException.
    /// </summary>
    public class ExProcNbfcpoaSlipMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcNbfcpoaSlipMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Holds one string reply. The base is built first, so Error is available even when the stored
    /// array is null.
    /// </summary>
    public class ExProcNeatMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcNeatMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Another single-string class. Only slot 0 matters here, so the raiser need only put the reply
    /// first.
    /// </summary>
    public class ExProcPoacatMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcPoacatMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// The string is returned as is. A handler that compares it with expected values should allow
    /// for null, since a null slot passes the cast.
    /// </summary>
    public class ExProcProsClientMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcProsClientMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result is computed on each read, so the value seen depends on what the array holds at that
    /// moment, not at construction.
    /// </summary>
    public class ExProcSqOffTermMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcSqOffTermMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Last of the ExProc run; like the others it adds only Result to the members inherited from
    /// AsyncCompletedEventArgs.
    /// </summary>
    public class ExProcTradingmemberMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExProcTradingmemberMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Despite the Get prefix, Result here is a plain string from slot 0, not a clsZipFile, so
    /// handlers must follow the declared type.
    /// </summary>
    public class GetBeneficiaryDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetBeneficiaryDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Reads three slots: Result from 0, vCount from 1 and RoleButton from 2, so the array needs at
    /// least three items for every getter to work.
    /// </summary>
    public class GetBeneficiaryMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetBeneficiaryMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Unboxes slot 1 to int. With results = { file, 25, list } it returns 25, but a boxed long
        /// such as 25L, or a null slot, throws, because unboxing requires the exact type.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Casts slot 2 to List&lt;string&gt;. Any other collection type, such as string[] or
        /// List&lt;object&gt;, throws InvalidCastException, while a null slot returns null.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// One clsZipFile in slot 0 and nothing else, so a one-item array is enough for this class.
    /// </summary>
    public class GetDiectDPmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDiectDPmasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Pairs a clsZipFile in slot 0 with the p_OutputType string in slot 1. Reading Result needs
    /// only one item; reading p_OutputType needs two.
    /// </summary>
    public class GetDosCTCLTerminalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDosCTCLTerminalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// With a one-item array this throws IndexOutOfRangeException while Result on the same
        /// array still succeeds, so the two getters fail independently.
        /// </summary>
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Same Result plus p_OutputType layout as GetDosCTCLTerminalCompletedEventArgs; p_OutputType
    /// is a reference cast, so a null slot 1 gives null.
    /// </summary>
    public class GetDosDirectClientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDosDirectClientMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Here clsZipFile is unqualified and resolves through the file's namespace and usings; a
    /// clsZipFile declared in FenraTo.MasterProxy itself would be chosen over Model's.
    /// </summary>
    public class GetDosISINMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDosISINMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The output type is read only on demand, so a handler that never asks for it never
        /// touches slot 1.
        /// </summary>
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Same two-slot layout again: file in slot 0, output-type string in slot 1.
    /// </summary>
    public class GetDosOpbalMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDosOpbalMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Like GetDosISINMasterCompletedEventArgs, it names clsZipFile without the prefix. Each getter
    /// indexes on its own, so neither depends on the other having been read first.
    /// </summary>
    public class GetDosSlipMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDosSlipMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Returns a string Result, unlike the clsZipFile-returning Get classes around it; handlers
    /// must be written for that type.
    /// </summary>
    public class GetExProcISINMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetExProcISINMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Single string in slot 0; any further slots the raiser adds are ignored.
    /// </summary>
    public class GetExProcSlipBookMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetExProcSlipBookMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// With results = { null }, Result returns null without error, because a reference cast lets
    /// null through.
    /// </summary>
    public class GetExProcVovSeriesMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetExProcVovSeriesMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two slots: clsZipFile in 0 and a List&lt;string&gt; RoleButton in 1, the same layout used by
    /// the getCTCLterminalDetails and getCategoryDetails arguments below.
    /// </summary>
    public class GetISINMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetISINMasterDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The short List&lt;string&gt; spelling comes from the System.Collections.Generic using
        /// and is the same type as the fully qualified form elsewhere in this file.
        /// </summary>
        public List<string> RoleButton {
            get {
                return ((List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Result only, a clsZipFile from slot 0; nothing reads further into the array.
    /// </summary>
    public class GetInstitutionalClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetInstitutionalClientCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result only, with clsZipFile written without the Model prefix.
    /// </summary>
    public class GetInternalCodesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetInternalCodesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result only. A null array or a wrong-typed slot 0 surfaces when the handler reads Result,
    /// not when the event is raised.
    /// </summary>
    public class GetMainClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetMainClientCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result from slot 0 plus a RoleButton from slot 1 that is typed object here rather than
    /// List&lt;string&gt;.
    /// </summary>
    public class GetSetupDividendReferenceDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetSetupDividendReferenceDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The (object) cast does nothing, so this returns slot 1 as is, null included. A handler
        /// that wants a list must cast it itself and be ready for InvalidCastException.
        /// </summary>
        public object RoleButton {
            get {
                return ((object)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Three slots, two of them int: Result from 0, vCount from 1 and SearchRecNo from 2.
    /// </summary>
    public class GetSetupDividendReferenceMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetSetupDividendReferenceMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Unboxed to int like vCount. With results = { file, 40, 3 }, vCount is 40 and SearchRecNo
        /// is 3; swapping the two ints would still read without error, so only the raiser keeps
        /// their order right.
        /// </summary>
        public int SearchRecNo {
            get {
                return ((int)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// String Result only, unlike the clsZipFile-returning SetupDividendReference classes before
    /// it.
    /// </summary>
    public class GetSetupDividendReferenceUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetSetupDividendReferenceUpdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Like GetBeneficiaryMasterCompletedEventArgs, but slot 1 is exposed as count rather than
    /// vCount, so code written against one name does not compile against the other.
    /// </summary>
    public class GetSetupParametersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetSetupParametersCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Unboxing needs a boxed int: a null slot 1 throws NullReferenceException, and a boxed
        /// short or long throws InvalidCastException.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// The Edit and View arguments under this name both return a clsZipFile; the Update arguments
    /// below return a string instead.
    /// </summary>
    public class GetWebAuthenticationMasterEditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetWebAuthenticationMasterEditCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// String Result in slot 0, cast without any check of Error or Cancelled.
    /// </summary>
    public class GetWebAuthenticationMasterUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetWebAuthenticationMasterUpdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same one-slot clsZipFile layout as the Edit arguments above; the two are separate types with
    /// no shared base beyond AsyncCompletedEventArgs.
    /// </summary>
    public class GetWebAuthenticationMasterViewCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetWebAuthenticationMasterViewCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// String Result only; the handler must test Error and Cancelled itself, since nothing here
    /// does.
    /// </summary>
    public class GetWebPortalBrokerageParaUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetWebPortalBrokerageParaUpdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Single clsZipFile in slot 0. The type name stands as written and must match the event that
    /// carries it.
    /// </summary>
    public class GetWebPortalBrokrageParaEditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetWebPortalBrokrageParaEditCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same layout as the Edit arguments just above: one clsZipFile and nothing more.
    /// </summary>
    public class GetWebPortalBrokrageParaViewCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetWebPortalBrokrageParaViewCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Single clsZipFile from slot 0, named without the Model prefix.
    /// </summary>
    public class GetcompanylisttblCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetcompanylisttblCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// One string from slot 0; the class keeps no other value beyond the base members.
    /// </summary>
    public class OpningBalSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OpningBalSaveCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same single-string shape; slot 0 must hold a string or null, or reading Result throws.
    /// </summary>
    public class SMSuseddefinedSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SMSuseddefinedSaveCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Only slot 0 is read, as a clsZipFile, so a one-item array satisfies this class.
    /// </summary>
    public class SearchBankPledgeMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SearchBankPledgeMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same single clsZipFile layout as SearchBankPledgeMasterCompletedEventArgs; only the type
    /// name differs.
    /// </summary>
    public class SearchBeneficiaryMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SearchBeneficiaryMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One clsZipFile from slot 0; a null there reaches the handler as a null Result.
    /// </summary>
    public class SearchSetupDividendReferenceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SearchSetupDividendReferenceCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// String Result only; a handler treats it as meaningful only when Error is null and Cancelled
    /// is false.
    /// </summary>
    public class SetSetupParametersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SetSetupParametersCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result is an int unboxed from slot 0: results = { 0 } gives 0, results = { null } throws
    /// NullReferenceException, and a string such as "0" throws InvalidCastException, since nothing
    /// is parsed.
    /// </summary>
    public class ValidateBrokerageSettNoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateBrokerageSettNoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public int Result {
            get {
                return ((int)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result is a bool unboxed from slot 0. A boxed true or false is required, and a null slot
    /// throws NullReferenceException rather than returning false.
    /// </summary>
    public class ValidateDividendAgreementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateDividendAgreementCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same bool layout; unboxing converts nothing, so a string "True" in slot 0 throws
    /// InvalidCastException.
    /// </summary>
    public class ValidateDividendReferenceRemovalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateDividendReferenceRemovalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Despite the Validate prefix, Result here is a string, not a bool, so callers need their own
    /// test to treat it as a yes or no.
    /// </summary>
    public class ValidateExchangeCsvDuplicateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateExchangeCsvDuplicateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Another bool in slot 0. Check Error and Cancelled first, since a null array throws before
    /// any bool is returned.
    /// </summary>
    public class ValidateExchangeRemovalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateExchangeRemovalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Bool Result from slot 0; there is no default value, so a missing item throws instead of
    /// reading as false.
    /// </summary>
    public class ValidateWebAuthenDuplicateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateWebAuthenDuplicateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same bool-in-slot-0 layout as ValidateWebAuthenDuplicateCompletedEventArgs, kept as a
    /// separate type for its own event.
    /// </summary>
    public class ValidateWebAuthenRemovalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateWebAuthenRemovalCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same three-slot layout as GetBeneficiaryMasterCompletedEventArgs: clsZipFile, then an int
    /// vCount, then a List&lt;string&gt; RoleButton.
    /// </summary>
    public class getBankPledgeMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBankPledgeMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int vCount {
            get {
                // A boxed int must sit in slot 1; with results = { file, 12, list }, vCount
                // returns 12.
                return ((int)(this.results[1]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// Single clsZipFile from slot 0 and nothing else.
    /// </summary>
    public class getBankPledgeScripCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBankPledgeScripCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// clsZipFile plus a List&lt;string&gt; RoleButton in slot 1, both written with the short type
    /// names.
    /// </summary>
    public class getBranchCTCLimitCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBranchCTCLimitCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        public List<string> RoleButton {
            get {
                return ((List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Two slots: file in 0, RoleButton list in 1; reading RoleButton on a one-item array throws
    /// IndexOutOfRangeException.
    /// </summary>
    public class getCTCLterminalDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCTCLterminalDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Same clsZipFile-plus-RoleButton layout; RoleButton is cast, not copied, so a handler that
    /// edits the list edits the one stored in the array.
    /// </summary>
    public class getCategoryDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCategoryDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Result only, from slot 0.
    /// </summary>
    public class getClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result only, with clsZipFile unqualified; it resolves the same way as in
    /// GetDosISINMasterCompletedEventArgs.
    /// </summary>
    public class getClientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same single-slot layout as getClientMasterCompletedEventArgs.
    /// </summary>
    public class getClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientlisttableCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// clsZipFile in slot 0 and RoleButton in slot 1; the handler reads each independently.
    /// </summary>
    public class getCustodianCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCustodianCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Same two-slot layout as getCustodianCompletedEventArgs.
    /// </summary>
    public class getDirectClientMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDirectClientMasterDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// File in slot 0 and p_OutputType string in slot 1, like the GetDos classes above.
    /// </summary>
    public class getDosInstMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosInstMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Same Result plus p_OutputType layout; both are reference casts, so null slots come back as
    /// null.
    /// </summary>
    public class getDosNarrMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosNarrMastCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Single clsZipFile from slot 0.
    /// </summary>
    public class getDpDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDpDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Both slots hold List&lt;string&gt;: Result from 0 and RoleButton from 1. Swapped lists would
    /// still cast without error, so only the raiser's order keeps them straight.
    /// </summary>
    public class getEmailButtonEnDeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getEmailButtonEnDeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Single clsZipFile from slot 0; the Grid arguments below add p_OutputType.
    /// </summary>
    public class getEmailFaxAutomateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getEmailFaxAutomateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Adds p_OutputType in slot 1 to the clsZipFile in slot 0, so its array needs two items where
    /// getEmailFaxAutomateCompletedEventArgs needs one.
    /// </summary>
    public class getEmailFaxAutomateGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getEmailFaxAutomateGridCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// clsZipFile plus RoleButton list, the common two-slot layout.
    /// </summary>
    public class getEmployerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getEmployerCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Same two-slot layout; a RoleButton slot holding a string[] would throw InvalidCastException,
    /// since arrays do not cast to List&lt;string&gt;.
    /// </summary>
    public class getInstrumentDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getInstrumentDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// clsZipFile and RoleButton written with the short type names, same layout as
    /// getBranchCTCLimitCompletedEventArgs.
    /// </summary>
    public class getNBFCPoaClientSlipBookMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNBFCPoaClientSlipBookMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        public List<string> RoleButton {
            get {
                return ((List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Same two-slot layout with short type names.
    /// </summary>
    public class getNEATeminalregCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNEATeminalregCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        public List<string> RoleButton {
            get {
                return ((List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// clsZipFile in slot 0, RoleButton in slot 1; the type name stands as written.
    /// </summary>
    public class getNarrtionMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNarrtionMasterDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Single clsZipFile from slot 0.
    /// </summary>
    public class getOpeningBalDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOpeningBalDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same one-slot layout as getOpeningBalDetailsCompletedEventArgs; only the type name differs.
    /// </summary>
    public class getOpeningBalancesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOpeningBalancesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two-slot layout: file, then RoleButton list.
    /// </summary>
    public class getPoacategoryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPoacategoryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Same two-slot layout; check Error before either getter, since both index the stored array
    /// directly.
    /// </summary>
    public class getProspClientDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getProspClientDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Single clsZipFile from slot 0.
    /// </summary>
    public class getSMSUseddefinedmessageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSMSUseddefinedmessageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// clsZipFile and RoleButton with short type names.
    /// </summary>
    public class getSlipBookMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSlipBookMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        public List<string> RoleButton {
            get {
                return ((List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Two-slot layout: file in 0, RoleButton list in 1.
    /// </summary>
    public class getSqOffCtclTerminalDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSqOffCtclTerminalDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Same two-slot layout as getSqOffCtclTerminalDetailsCompletedEventArgs.
    /// </summary>
    public class getTradingmemberdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getTradingmemberdetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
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
    }

    /// <summary>
    /// Single clsZipFile from slot 0, with no RoleButton.
    /// </summary>
    public class getTraidingClientDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getTraidingClientDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// clsZipFile and RoleButton with short type names, same as
    /// getSlipBookMasterCompletedEventArgs.
    /// </summary>
    public class getVovSeriesMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getVovSeriesMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        
        public List<string> RoleButton {
            get {
                return ((List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Ends the file with the object-typed RoleButton layout also used by
    /// GetSetupDividendReferenceDetailsCompletedEventArgs: clsZipFile in slot 0 and an untyped slot
    /// 1.
    /// </summary>
    public class getWebPortalBrokOtherDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getWebPortalBrokOtherDtlsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public object RoleButton {
            get {
                // Returns slot 1 unchanged. Code that expects a List<string> must cast it and be
                // ready for null or another type.
                return ((object)(this.results[1]));
            }
        }
    }
}
