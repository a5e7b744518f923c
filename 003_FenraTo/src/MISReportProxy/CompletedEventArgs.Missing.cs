/*
 * Carries the outputs of asynchronous MIS report service calls to completion handlers. Each class
 * derives from AsyncCompletedEventArgs, keeps the object[] handed to its constructor, and exposes
 * every output as a typed property that casts one fixed slot of that array. Result is always slot
 * 0, and any further named output sits at the index its getter reads, so slot order is the
 * contract between caller and handler. No getter looks at Error or Cancelled, so a handler checks
 * Error before reading outputs. A null array makes every getter throw NullReferenceException, and
 * a too-short one throws IndexOutOfRangeException.
 */
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace FenraTo.MISReportProxy {
    
    /// <summary>
    /// Two outputs: a Model.clsZipFile in slot 0 and the CsvFileName string in slot 1. Reading
    /// Result needs only one entry, but CsvFileName needs at least two.
    /// </summary>
    public class ArbitrageinterestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Kept by reference, not copied, so any later change to the array shows through the
        /// getters.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// The exception, the cancellation flag and the user state go to AsyncCompletedEventArgs,
        /// which exposes them as Error, Cancelled and UserState; only the results array is stored
        /// here.
        /// </summary>
        public ArbitrageinterestCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // The cast runs on every read and nothing is cached. A null slot yields null, and
                // an object of another type throws InvalidCastException here, not when the args
                // are built.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string CsvFileName {
            get {
                // With a one-entry array this getter throws IndexOutOfRangeException while Result
                // still works.
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// One output, a string in slot 0. A null entry comes back as null, so handlers test the string
    /// before use.
    /// </summary>
    public class BulkExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BulkExportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            // The same array reference that Result indexes later; it is not checked when stored,
            // so a bad array only fails when a property is read.
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// One string output in slot 0, read the same way as the BulkExport result. Any further entries
    /// in the array are ignored.
    /// </summary>
    public class CreateBulkZipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CreateBulkZipCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One string output in slot 0. With a null results array the getter throws
    /// NullReferenceException, so Error is checked first.
    /// </summary>
    public class DebtCrdtSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DebtCrdtSaveCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile output in slot 0; any further entries are ignored.
    /// </summary>
    public class DosDelBrokChkFileCreationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DosDelBrokChkFileCreationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// The one class here whose Result is a byte array.
    /// </summary>
    public class DownloadPDFCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DownloadPDFCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// The cast returns the very array stored in slot 0, not a copy, so changes made by one
        /// reader are seen by every later reader.
        /// </summary>
        public byte[] Result {
            get {
                return ((byte[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0, read by a plain cast like the other zip-file results.
    /// </summary>
    public class DownloadZipCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DownloadZipCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Result casts slot 0 to Model.clsZipFile without calling RaiseExceptionIfNecessary, so a
    /// failed or cancelled call shows only through Error and Cancelled.
    /// </summary>
    public class DuplicateEmailDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DuplicateEmailDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Same layout as DuplicateEmailDetailsCompletedEventArgs: one Model.clsZipFile in slot 0.
    /// </summary>
    public class DuplicateMobileDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DuplicateMobileDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. Cancelled is stored apart from the array, and Result reads
    /// slot 0 whatever Cancelled says.
    /// </summary>
    public class FambreakupbrokmthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public FambreakupbrokmthCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. This type is separate from the firm-details args of
    /// FenraTo.AddonProxy that LoginWindow handles; the two share no members.
    /// </summary>
    public class FirmDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public FirmDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. Unlike GetClientRiskDetailsCompletedEventArgs it has no
    /// count slot.
    /// </summary>
    public class GetClientRiskDetailsBrowseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClientRiskDetailsBrowseCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two outputs: the Model.clsZipFile in slot 0 and an int count in slot 1.
    /// </summary>
    public class GetClientRiskDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClientRiskDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 is unboxed to int. A null entry throws NullReferenceException, and a boxed value
        /// of another numeric type, such as a long, throws InvalidCastException, since unboxing
        /// needs the exact type.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Three outputs in a fixed order: Model.clsZipFile at 0, int count at 1 and the RoleButton
    /// list at 2. Reading RoleButton needs at least three entries.
    /// </summary>
    public class GetClientRiskTemplateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClientRiskTemplateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Same unboxing rule as the client-risk count: the slot must hold a boxed int, never null.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Returns the stored list itself, not a copy; a null slot gives a null list. Here the list
        /// is at index 2, while GetTemplateCode and SpanIntCalFillDetails keep it at index 1.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0, read by a plain cast.
    /// </summary>
    public class GetFirmListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetFirmListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. An empty results array throws IndexOutOfRangeException on
    /// the first read of Result.
    /// </summary>
    public class GetMarginTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetMarginTypeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; no other slot is read.
    /// </summary>
    public class GetRiskIDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetRiskIDCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, returned as stored, with the same reference on each read.
    /// </summary>
    public class GetRiskTemplateDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetRiskTemplateDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; the getter reads it whether or not Error is set.
    /// </summary>
    public class GetStatusAndExchangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetStatusAndExchangeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two outputs: Model.clsZipFile at slot 0 and the RoleButton string list at slot 1.
    /// </summary>
    public class GetTemplateCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetTemplateCodeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1 here, unlike the index 2 used by GetClientRiskTemplate, so the array must be
        /// built in this class's own order.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0; a null slot reads as null, not as an error.
    /// </summary>
    public class GetTransactionlessdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetTransactionlessdateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; the array is kept as given and never checked in the
    /// constructor.
    /// </summary>
    public class GetTurnoverCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetTurnoverCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, cast on every read.
    /// </summary>
    public class IntrobreakupbrokmthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public IntrobreakupbrokmthCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; any extra entries are never read.
    /// </summary>
    public class IntrobrokcompmthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public IntrobrokcompmthCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; a slot holding another type throws InvalidCastException when
    /// Result is read.
    /// </summary>
    public class IntrobrokmthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public IntrobrokmthCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, read like the other single-output zip-file args.
    /// </summary>
    public class IntrocrossmonthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public IntrocrossmonthCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. UserState from the base class is passed back unchanged and
    /// has no link to the array.
    /// </summary>
    public class MenuOperatorLoadedEventCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public MenuOperatorLoadedEventCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, with no further outputs.
    /// </summary>
    public class OrdAssistChrgDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OrdAssistChrgDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. The OutSourceStatic, OutSourceStaticSummary and
    /// OutSourceStaticnewformat args share this layout.
    /// </summary>
    public class OutSourceStaticCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OutSourceStaticCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, laid out like OutSourceStaticCompletedEventArgs.
    /// </summary>
    public class OutSourceStaticSummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OutSourceStaticSummaryCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, laid out like the two OutSourceStatic args above.
    /// </summary>
    public class OutSourceStaticnewformatCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public OutSourceStaticnewformatCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// The one output here is a bool in slot 0.
    /// </summary>
    public class SaveAuditBranchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveAuditBranchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Slot 0 is unboxed to bool, so it must hold a boxed bool. A null entry throws
        /// NullReferenceException instead of reading as false.
        /// </summary>
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// One string output in slot 0, returned as stored.
    /// </summary>
    public class SetClientRiskDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SetClientRiskDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One string output in slot 0, read like the SetClientRiskDetails result.
    /// </summary>
    public class SetClientRiskTemplateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SetClientRiskTemplateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; reading it needs a non-null array with at least one entry.
    /// </summary>
    public class SoftwareTypeLoadCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SoftwareTypeLoadCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two outputs: Model.clsZipFile at slot 0 and the RoleButton list at slot 1, the same order as
    /// GetTemplateCodeCompletedEventArgs.
    /// </summary>
    public class SpanIntCalFillDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SpanIntCalFillDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Returns the stored list reference; a handler that edits it changes what later reads of
        /// RoleButton see.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0, read by a plain cast.
    /// </summary>
    public class SpaninterestcalculationCSVCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SpaninterestcalculationCSVCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, cast on each read with no caching.
    /// </summary>
    public class billplusfinanceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public billplusfinanceCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. The DOS variant, getDosActualProfitLoss, adds an output-type
    /// string at slot 1.
    /// </summary>
    public class getActualProfitLossCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getActualProfitLossCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; extra slots are ignored.
    /// </summary>
    public class getAdvanceSelectionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAdvanceSelectionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two outputs, both Model.clsZipFile: Result at slot 0 and loUccDetails at slot 1.
    /// </summary>
    public class getAuditAcGeneralDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditAcGeneralDtlsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 cast to Model.clsZipFile. Reading it needs two entries, and a null entry reads as
        /// null.
        /// </summary>
        public Model.clsZipFile loUccDetails {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0. Its bool counterpart for saving is
    /// SaveAuditBranchCompletedEventArgs.
    /// </summary>
    public class getAuditBranchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditBranchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, read by a plain cast.
    /// </summary>
    public class getAuditMasterDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditMasterDtlsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; the array is stored as given.
    /// </summary>
    public class getBranchIncomeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBranchIncomeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, returned as stored.
    /// </summary>
    public class getBulkdealdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBulkdealdetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; a wrong-typed slot throws only when Result is read.
    /// </summary>
    public class getBuySellCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBuySellCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two outputs: Model.clsZipFile at slot 0 and an int, lnAllowOtherIncome, at slot 1.
    /// </summary>
    public class getCrossMonthDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCrossMonthDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Unboxed from slot 1, so the entry must be a boxed int. A null entry throws
        /// NullReferenceException and a boxed long throws InvalidCastException.
        /// </summary>
        public int lnAllowOtherIncome {
            get {
                return ((int)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0, with no further outputs.
    /// </summary>
    public class getCrossMonthDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCrossMonthDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. It is a type apart from getCrossMonthDetails, which adds an
    /// int at slot 1.
    /// </summary>
    public class getCrossmonthCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getCrossmonthCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, read by a plain cast.
    /// </summary>
    public class getDailyHitDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDailyHitDataCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// The widest layout here: Model.clsZipFile at 0, lcXmlFileName at 1, the RoleButton list at 2
    /// and tcSebiageingdate at 3. The array needs four entries for the last getter.
    /// </summary>
    public class getDebtCredtAnalysisCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDebtCredtAnalysisCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 cast to string; a null entry reads as null.
        /// </summary>
        public string lcXmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2 here, the same as in GetClientRiskTemplate, because slot 1 holds the file-name
        /// string.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Slot 3 cast to string. It is the only getter in these classes that reads index 3, so a
        /// three-entry array makes it throw IndexOutOfRangeException.
        /// </summary>
        public string tcSebiageingdate {
            get {
                return ((string)(this.results[3]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0; a null slot reads as null.
    /// </summary>
    public class getDeliverybrokeragecheckCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDeliverybrokeragecheckCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// Two outputs: Model.clsZipFile at slot 0 and the string tcDormantAccfile at slot 1.
    /// </summary>
    public class getDormantaccountdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDormantaccountdetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 cast to string. It needs at least two entries even when Result alone is present.
        /// </summary>
        public string tcDormantAccfile {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Two outputs: Model.clsZipFile at slot 0 and the string p_OutputType at slot 1.
    /// </summary>
    public class getDosActualProfitLossCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosActualProfitLossCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 cast to string; the value is handed back as stored.
        /// </summary>
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// One Model.clsZipFile in slot 0, read by a plain cast.
    /// </summary>
    public class getDupIDMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDupIDMasterCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. The DOS-file variant that follows has the same layout.
    /// </summary>
    public class getDuplicateIDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDuplicateIDCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, the same layout as getDuplicateIDCompletedEventArgs.
    /// </summary>
    public class getDuplicateIDDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDuplicateIDDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; extra entries are ignored.
    /// </summary>
    public class getExchCompInitialDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchCompInitialDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, cast on every read.
    /// </summary>
    public class getExchangeOfDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchangeOfDateCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, returned as stored.
    /// </summary>
    public class getExchourCompareCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchourCompareCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. The DOS-file variant below shares this layout.
    /// </summary>
    public class getExtraLeviesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExtraLeviesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, the same layout as getExtraLeviesCompletedEventArgs.
    /// </summary>
    public class getExtraLeviesDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExtraLeviesDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; a slot of another type throws InvalidCastException on read.
    /// </summary>
    public class getHRRTReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getHRRTReportCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, read by a plain cast.
    /// </summary>
    public class getInstturnbrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getInstturnbrokerageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; the array is not checked when stored.
    /// </summary>
    public class getLienFundTrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getLienFundTrCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, with no further outputs.
    /// </summary>
    public class getMasterDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getMasterDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; a null entry reads as null.
    /// </summary>
    public class getNetIncomeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getNetIncomeDetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. It is a type apart from
    /// OrdAssistChrgDetailsCompletedEventArgs, though both read slot 0 the same way.
    /// </summary>
    public class getOrderAssistchargesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOrderAssistchargesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, cast on each read.
    /// </summary>
    public class getOurGainCalcCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOurGainCalcCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, returned as stored.
    /// </summary>
    public class getPercOfExchTurnCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPercOfExchTurnCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, read by a plain cast.
    /// </summary>
    public class getThirdPartychequedetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getThirdPartychequedetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0, the same as getTurnover's layout though the two types are
    /// unrelated.
    /// </summary>
    public class getTurnOverDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getTurnOverDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0; extra slots are ignored.
    /// </summary>
    public class getValtetoSchedulerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getValtetoSchedulerCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. It has the same layout as getusedunusedchequedetails below.
    /// </summary>
    public class getusedunusedDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getusedunusedDosFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile in slot 0. Like every Result here it reads index 0 and does not check
    /// Error.
    /// </summary>
    public class getusedunusedchequedetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getusedunusedchequedetailsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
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
