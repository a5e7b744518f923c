/*
 * Carries the outcomes of asynchronous service calls back to their completion handlers. Each class
 * hands the exception, the cancelled flag and the user state to AsyncCompletedEventArgs and keeps
 * the results array exactly as it was given. Its read-only properties each cast one fixed slot of
 * that array, and they do so on every read. Slot 0 is exposed as Result, which is a
 * Model.clsZipFile in most classes and a string in four of them. Further slots carry extra outputs
 * such as file names, an error text, a count or a list of role strings. Nothing checks the array's
 * length or contents when it is stored, so a short, null or mistyped array fails only when a
 * property is read.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.QueryDataProxy {
    
    /// <summary>
    /// Holds the bill summary outcome in two slots: the clsZipFile in slot 0 and an int in slot 1.
    /// The producer must therefore pass at least two items, or reading nCclposting throws
    /// IndexOutOfRangeException even though Result still reads fine.
    /// </summary>
    public class BillSummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Only the reference to the caller's array is kept, because assigning an array never
        /// copies its items. If the producer changes an item of that array later, every property
        /// here shows the new value.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// The exception, cancelled flag and user state go to the base class, which exposes them as
        /// Error, Cancelled and UserState. Only the results array is kept by this class, so the
        /// base class never sees the results and this class never sees the exception.
        /// </summary>
        public BillSummaryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A null slot 0 makes the cast return null. A slot holding any type other than
                // clsZipFile makes it throw InvalidCastException. Because of this, a null Result
                // is the only quiet sign that the producer stored nothing.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The name is kept exactly as it stands. The value is a plain int copied out of slot 1
        /// each time the property is read.
        /// </summary>
        public int nCclposting {
            get {
                // Unboxing needs a boxed int in slot 1, because unboxing does not convert the
                // value. A null slot throws NullReferenceException, and a boxed long or short
                // throws InvalidCastException. For example, a boxed 5L fails while a boxed 5
                // returns 5.
                return ((int)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Has a single output, so a one-item array is enough. Any items past slot 0 are kept in the
    /// array but no property can reach them.
    /// </summary>
    public class CreateCriteriaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CreateCriteriaCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// No getter here or in the other classes consults Error or Cancelled before casting. A
        /// handler that needs to know whether the call failed must test those base properties
        /// itself before it relies on Result.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Reads the clsZipFile from slot 0. An empty array makes Result throw
    /// IndexOutOfRangeException, and a null array makes it throw NullReferenceException. Both
    /// failures happen at the time of reading, never in the constructor.
    /// </summary>
    public class CreateXMLfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// Accepts a null results array without complaint. The constructor does nothing but store
        /// the array, so any problem with it shows up only when a property is read.
        /// </summary>
        public CreateXMLfileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class DosBillSumFileCreationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DosBillSumFileCreationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// The value is not cached. Each read repeats the index and the cast, so two reads return
        /// the same object only while slot 0 itself is unchanged.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The results field is private and is assigned only in the constructor. The exposed outcome
    /// therefore cannot be swapped through this class after construction; only the producer that
    /// still holds the array could change it.
    /// </summary>
    public class DosFONOPLFileCreationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DosFONOPLFileCreationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result here is a string rather than a clsZipFile. A (string) cast of a null slot gives null
    /// instead of throwing, so an empty outcome shows up as a null Result. A non-string slot, such
    /// as a boxed int, throws InvalidCastException.
    /// </summary>
    public class ExecuteProceduresCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExecuteProceduresCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0. The userState given to the constructor is available
    /// through the base UserState property, so a handler can tell apart several calls that share
    /// this args type.
    /// </summary>
    public class FillDelayedExchChgCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public FillDelayedExchChgCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Holds one clsZipFile in slot 0. This class has no typed date property, so the values that
    /// reach the handler are only what that clsZipFile object carries.
    /// </summary>
    public class GetDatesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDatesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Has a single slot, read as clsZipFile.
    /// </summary>
    public class GetExchangeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetExchangeDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// A handler that stores this Result keeps the same object that sits in the array. Changes
        /// made through either reference are visible through the other.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class GetExchangesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// The argument order is results, exception, cancelled, userState, so a producer must build
        /// the array before it creates the instance.
        /// </summary>
        public GetExchangesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result is a clsZipFile, not a number. This class exposes no numeric property of its own.
    /// </summary>
    public class GetLastSlipNumberCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetLastSlipNumberCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// The second of the four classes whose Result is a string. A null slot reads as null, and any
    /// other type in slot 0 throws InvalidCastException.
    /// </summary>
    public class GlobalBillDataGenerationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GlobalBillDataGenerationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Uses four slots, in this order: clsZipFile, string, clsZipFile, string. The producer must
    /// fill all four before the last property can be read. With a three-item array,
    /// lcExpXmlFileName throws IndexOutOfRangeException while the first three properties still
    /// work.
    /// </summary>
    public class MarginFundingriskfactorCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public MarginFundingriskfactorCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// This is a plain string taken from slot 1, separate from the base class's Error property.
        /// Error holds the exception passed to the constructor, while this holds whatever text the
        /// results array carries. One can be set while the other is null.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Slot 2 holds a second clsZipFile, distinct from Result in slot 0. Swapping the two slots
        /// in the producer would not fail, because both casts accept either object.
        /// </summary>
        public Model.clsZipFile ExpFileDet {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Slot 3 is read as a string. A null slot gives null instead of an exception, so an empty
        /// file name and an omitted file name both read as null.
        /// </summary>
        public string lcExpXmlFileName {
            get {
                return ((string)(this.results[3]));
            }
        }
    }

    /// <summary>
    /// Carries two outputs: the clsZipFile in slot 0 and a string in slot 1. Both properties read
    /// the same stored array.
    /// </summary>
    public class OmnenowRisklimitfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OmnenowRisklimitfileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reading this needs a two-item array. Slot 1 may hold null, which reads back as null.
        /// </summary>
        public string tcRiskfile {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Has a single output in slot 0, read as clsZipFile.
    /// </summary>
    public class RelRiskFactBreakupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public RelRiskFactBreakupCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Pairs the clsZipFile in slot 0 with a file name string in slot 1. Only the array's length
    /// decides whether the second property can be read.
    /// </summary>
    public class RelRiskFactCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public RelRiskFactCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// A non-string in slot 1, such as a clsZipFile placed there by mistake, throws
        /// InvalidCastException on the first read.
        /// </summary>
        public string lcXmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class SaveSebimtfSaudaothertransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveSebimtfSaudaothertransferCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Reading Result on an instance built with cancelled set to true still returns whatever
        /// slot 0 holds. The cancelled flag does not stop the read.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Third of the string-valued Result classes. Its only output is the string in slot 0.
    /// </summary>
    public class SaveStockLimitFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveStockLimitFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// A null slot yields null. An empty string and null stay different values, so a handler
        /// comparing against "" sees no match for null.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Has a single clsZipFile output in slot 0.
    /// </summary>
    public class SebimtfSaudaothtransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SebimtfSaudaothtransferCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Has a single clsZipFile output in slot 0.
    /// </summary>
    public class SebimtfSaudatransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SebimtfSaudatransferCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// The cast is repeated on each access. Reading Result several times inside one handler
        /// does the index and the type check several times.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class SebimtfclientreportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SebimtfclientreportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class StockrecoBreakupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public StockrecoBreakupCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class StockrecoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public StockrecoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Last of the four classes whose Result is a string.
    /// </summary>
    public class ValidateBillDataGenerationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ValidateBillDataGenerationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Only slot 0 is read. Any extra items the producer adds stay in the array but cannot be
        /// reached through this class.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Two slots: the clsZipFile in slot 0 and a file name string in slot 1, named vXmlFileName
    /// here.
    /// </summary>
    public class derpossummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public derpossummaryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// A one-item array lets Result work but makes this property throw
        /// IndexOutOfRangeException.
        /// </summary>
        public string vXmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getBillPrefixCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBillPrefixCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getBranchwiseExpenseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBranchwiseExpenseCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBrokerageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getBrokergeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBrokergeDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two slots: the clsZipFile in slot 0 and a path string in slot 1.
    /// </summary>
    public class getCashPlustTransactionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashPlustTransactionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The path is returned as the stored string, with no trimming or checks. Whatever text the
        /// producer placed in slot 1 reaches the handler unchanged.
        /// </summary>
        public string tcFullFilePath {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Three slots, in this order: clsZipFile, clsZipFile, string. The producer must pass at least
    /// three items for p_OutFile to be readable.
    /// </summary>
    public class getCashSegClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashSegClientListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// This second clsZipFile comes from slot 1 and is separate from Result in slot 0. Both may
        /// refer to the same object if the producer put one object in both slots.
        /// </summary>
        public Model.clsZipFile _ClientDet {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Slot 2 is read as a string, and a null entry comes back as null.
        /// </summary>
        public string p_OutFile {
            get {
                return ((string)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getCashSegCostBasisDosReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashSegCostBasisDosReportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same three-slot order as getCashSegClientListCompletedEventArgs: clsZipFile, clsZipFile,
    /// string.
    /// </summary>
    public class getCashSegmentClientPDFListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashSegmentClientPDFListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads slot 1 as the second clsZipFile.
        /// </summary>
        public Model.clsZipFile _ClientDet {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Reads slot 2 as a string. A two-item array throws IndexOutOfRangeException here only.
        /// </summary>
        public string p_OutFile {
            get {
                return ((string)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getCashSegmentCostBasisDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashSegmentCostBasisDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getCashSegmentCumulCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashSegmentCumulCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two slots: the clsZipFile in slot 0 and an output file name string in slot 1.
    /// </summary>
    public class getCashSegmentDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashSegmentDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 is read as a string, and a null slot reads back as null.
        /// </summary>
        public string tcOutputfile {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getCashSegmentDosReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCashSegmentDosReportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getClientInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientInfoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getCompanylisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCompanylisttableCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getDosBranchExpenCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosBranchExpenCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two slots: the clsZipFile in slot 0 and a string named OutputType in slot 1.
    /// </summary>
    public class getDosInitialmarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosInitialmarginCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The text is passed through unchanged. This class does not restrict or check which values
        /// slot 1 may carry.
        /// </summary>
        public string OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getDosNbfcFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosNbfcFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getExchProductDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchProductDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getExpenDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExpenDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getFormAssignSettingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFormAssignSettingCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getGlobalNetPostionDosReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getGlobalNetPostionDosReportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getIntialMarginClientlistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getIntialMarginClientlistCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getIntialMarginGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getIntialMarginGridCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getJVDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getJVDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getJobbingDeliveryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getJobbingDeliveryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getNbfcDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNbfcDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getNbfcExpoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNbfcExpoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same two-slot layout as getDosInitialmarginCompletedEventArgs: the clsZipFile in slot 0 and
    /// an OutputType string in slot 1.
    /// </summary>
    public class getPortfolioDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPortfolioDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Needs a two-item array, and a null slot 1 reads as null.
        /// </summary>
        public string OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getPortfoliopositionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPortfoliopositionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getSEBIMTFClientlistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSEBIMTFClientlistCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getSavedSettlementsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSavedSettlementsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two slots: the clsZipFile in slot 0 and a List of strings in slot 1.
    /// </summary>
    public class getSelectionDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSelectionDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The cast hands back the very list stored in slot 1, not a copy. Adding to or removing
        /// from it in a handler changes what any later reader of this property sees. A null slot
        /// gives null, and a string array in the slot throws InvalidCastException, because it is
        /// not a List.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Two slots: the clsZipFile in slot 0 and an int in slot 1.
    /// </summary>
    public class getSettlementmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSettlementmasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 must hold a boxed int. A null slot throws NullReferenceException rather than
        /// reading as zero, so a producer with no value has to store a boxed 0 explicitly.
        /// </summary>
        public int nCommodity {
            get {
                return ((int)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getStockLimitVioDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getStockLimitVioDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class getStockLimitViolationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getStockLimitViolationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same two-slot layout as getSelectionDetailsCompletedEventArgs: the clsZipFile in slot 0 and
    /// a List of strings in slot 1.
    /// </summary>
    public class getStocklimitMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getStocklimitMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Returns the stored list itself. A handler that edits it changes the array's contents for
        /// every later read.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
}

namespace FenraTo.QueryDataProxy {
    
    /// <summary>
    /// Declared in a second block of the same namespace. To the language it is simply another
    /// member of FenraTo.QueryDataProxy, alongside the classes above, and it exposes one clsZipFile
    /// from slot 0.
    /// </summary>
    public class getClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// Like the others, it stores the array untouched and passes the exception, cancelled flag
        /// and user state to the base class.
        /// </summary>
        public getClientlisttableCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
