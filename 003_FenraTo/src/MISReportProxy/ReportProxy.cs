/*
 * Wraps the outcome of each asynchronous report call in a typed event-argument object. The
 * constructor hands the error, cancellation flag and userState to AsyncCompletedEventArgs and
 * stores the untyped object[] of return values, and read-only properties cast fixed positions of
 * that array on every read. Every Result property reads slot 0; the findemexport,
 * BradeLinfindemexport, getLetterTheme and FinDemExportProgress types also read slot 1 for a
 * second value. No type checks the array's length or element types when it is built, so a mismatch
 * between what was put in a slot and what the property casts to shows up only when a handler reads
 * that property.
 */
namespace FenraTo.MISReportProxy {
    using System.ComponentModel;
    using System;
    using System.ServiceModel;
    
    
    /// <summary>
    /// Error, Cancelled and UserState come from the base class. Result below neither consults them
    /// nor raises the stored error; it only casts slot 0, so what it returns after a failed or
    /// cancelled call depends on what the array holds.
    /// </summary>
    public class getSettlementDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Holds the same array reference the constructor received, not a copy, so later changes to
        /// that array show through every property.
        /// </summary>
        private object[] results;

        public getSettlementDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A reference cast: a null slot yields null, an object of another type throws
                // InvalidCastException, and a null or empty array throws when indexed.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// A single string result at slot 0, exposed without parsing or trimming.
    /// </summary>
    public class SebiReportSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SebiReportSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Casting to string passes null through, so a handler gets null rather than an
                // exception when the slot is null.
                return ((string)(this.results[0]));
            }
        }
    }

    public class getClientLedgerAndStockClearanceDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getClientLedgerAndStockClearanceDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Uses the same one-slot clsZipFile layout as getSettlementDetailsCompletedEventArgs; only the
    /// type name differs.
    /// </summary>
    public class fundsecflushoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public fundsecflushoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class fundsecannexureCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public fundsecannexureCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }

    /// <summary>
    /// clifundsecflushout and fundsecflushout share this layout, but each derives directly from
    /// AsyncCompletedEventArgs. A handler typed for one therefore cannot take the other's arguments
    /// without a cast.
    /// </summary>
    public class clifundsecflushoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public clifundsecflushoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Holds two return values in a fixed order: the zip payload in slot 0 and a batch number in
    /// slot 1. The results array must have at least two elements before tnBatchnumber can be read.
    /// </summary>
    public class findemexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public findemexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int tnBatchnumber {
            get {
                // Unboxing needs exactly a boxed int: a null slot throws NullReferenceException
                // and a boxed long throws InvalidCastException. Example: results = { zip, 42 }
                // gives Result = zip and tnBatchnumber = 42.
                return ((int)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Same two-slot layout and property names as findemexportCompletedEventArgs, declared as a
    /// separate type.
    /// </summary>
    public class BradeLinfindemexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public BradeLinfindemexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int tnBatchnumber {
            get {
                return ((int)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// The list itself is handed out rather than a copy, so a handler that adds or removes items
    /// changes what later reads of Result return.
    /// </summary>
    public class lastchequenoAndShowCashCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public lastchequenoAndShowCashCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// The cast targets List&lt;string&gt; exactly. A string[] or any other IList&lt;string&gt;
        /// in slot 0 throws InvalidCastException, and a null slot gives null.
        /// </summary>
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
    }

    public class getSettlementmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getSettlementmasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Returns a zip payload together with a string, each in its own slot.
    /// </summary>
    public class getLetterThemeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getLetterThemeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string messageBody {
            get {
                // Slot 1 is cast to string, so null there comes back as null. A one-element array
                // throws IndexOutOfRangeException here even though Result reads fine.
                return ((string)(this.results[1]));
            }
        }
    }

    public class getExchangeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getExchangeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getExchangeDetailsWithBookTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getExchangeDetailsWithBookTypeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Carries two numbers rather than a payload: slot 0 through Result and slot 1 through
    /// TotalRecords, both doubles.
    /// </summary>
    public class FinDemExportProgressCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public FinDemExportProgressCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public double Result {
            get {
                // Unboxing requires a boxed double, so a boxed int such as 5 throws
                // InvalidCastException instead of becoming 5.0.
                return ((double)(this.results[0]));
            }
        }
        
        public double TotalRecords {
            get {
                // Example: results = { 250.0, 1000.0 } gives Result 250 and TotalRecords 1000, and
                // 250 / 1000 in double arithmetic is 0.25. A TotalRecords of 0 gives Infinity, or
                // NaN when Result is also 0, rather than throwing.
                return ((double)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// GetLayout and GetLayoutGrid both cast slot 0 to clsZipFile; of the layout types, only
    /// GetLayoutStreamGrid returns something else.
    /// </summary>
    public class GetLayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetLayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Shares its name stem with GetLayoutStreamGridCompletedEventArgs, but this type casts slot 0
    /// to clsZipFile while the grid variant returns byte[].
    /// </summary>
    public class GetLayoutStreamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetLayoutStreamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The Save, Update and Delete layout completions each carry one string at slot 0. Its content
    /// is passed on unparsed for the handler to interpret.
    /// </summary>
    public class SaveLayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SaveLayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class UpdateLayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public UpdateLayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class DeleteLayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public DeleteLayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class SaveMailBodyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SaveMailBodyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// A single string outcome at slot 0, read the same way as the layout save types above.
    /// </summary>
    public class InsertClientTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public InsertClientTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Fambrokmth and Robrokmth share the one-slot clsZipFile layout but are independent types.
    /// </summary>
    public class FambrokmthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public FambrokmthCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class RobrokmthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public RobrokmthCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getMisMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getMisMasterDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class GetLayoutGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetLayoutGridCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The only type here whose Result is a raw byte array rather than a clsZipFile.
    /// </summary>
    public class GetLayoutStreamGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetLayoutStreamGridCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public byte[] Result {
            get {
                // The cast does not copy, so the handler receives the very array held in slot 0,
                // and changes to it affect every later read of Result.
                return ((byte[])(this.results[0]));
            }
        }
    }

    public class SaveLayoutGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SaveLayoutGridCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class DeleteLayoutGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public DeleteLayoutGridCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class CTCLTerminalBrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public CTCLTerminalBrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getCTCLMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getCTCLMasterDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class FamilycrossmonthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public FamilycrossmonthCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class DalvezoInterfaceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public DalvezoInterfaceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Text result at index 0, unlike DalvezoInterface, which returns a clsZipFile.
    /// </summary>
    public class ExportDalvezoInterfaceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public ExportDalvezoInterfaceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// As with every property here, Result repeats the cast on each read but returns the same
    /// stored object each time.
    /// </summary>
    public class getDataCategoryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getDataCategoryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
