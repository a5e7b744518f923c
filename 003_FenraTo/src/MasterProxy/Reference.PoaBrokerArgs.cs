/*
 * Passes the outcome of each asynchronous service call to its completion handler. Every class
 * derives from AsyncCompletedEventArgs, hands the error, cancellation flag and caller state to the
 * base, and keeps the call's return values in a positional object array. Typed properties read
 * that array by fixed slot and cast on every read, so the order in which the producer fills the
 * array must match the getters. Slot 0 always holds the main result. Some classes also read an int
 * count, a role-button string list or a second string at slots 1 and 2. Nothing is checked at
 * construction, so a short, null or mistyped array fails only when a getter is read.
 */
namespace FenraTo.MasterProxy {
    /// <summary>
    /// Uses three slots: a zip-file model at slot 0, a boxed int count at slot 1 and the
    /// role-button list at slot 2. A handler that reads all three needs an array of length 3 or
    /// more.
    /// </summary>
    public class getPOAIDMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Holds the same array the caller passed in, not a copy, so later writes to that array
        /// change what these getters return.
        /// </summary>
        private object[] results;
        public Model.clsZipFile Result {
            get {
                // The cast runs on each read. A null slot yields null, while a slot holding any
                // other type throws InvalidCastException here rather than in the constructor.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Unboxes slot 1, which must hold exactly a boxed int. A boxed 7 returns 7, a boxed 7L
        /// throws InvalidCastException, and null throws NullReferenceException.
        /// </summary>
        public int count {
            get {
                return ((int)(this.results[1]));
            }
        }

        /// <summary>
        /// The role-button list sits at slot 2 here because the count takes slot 1. In the classes
        /// without a count it moves to slot 1.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        /// <summary>
        /// Forwards error, cancelled and userState to AsyncCompletedEventArgs and stores the array
        /// without checks. The getters in this type never look at Error or Cancelled, so a handler
        /// checks those before reading results.
        /// </summary>
        public getPOAIDMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses one slot, holding only a zip-file model at slot 0. Any further array elements are
    /// accepted and never read.
    /// </summary>
    public class getPOAIDDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// With a null results array this constructor still succeeds, and the first read of Result
        /// throws NullReferenceException.
        /// </summary>
        public getPOAIDDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Returns its details as a plain string at slot 0 rather than as a zip-file model.
    /// </summary>
    public class GetPOAIDDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                // This is a reference cast, so a null slot comes back as null and the handler must
                // allow for it. A non-string object throws InvalidCastException.
                return ((string)(this.results[0]));
            }
        }

        public GetPOAIDDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses two slots: the zip-file model at slot 0 and the role-button list at slot 1, with no
    /// count between them.
    /// </summary>
    public class getChqbouncemasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                // If the array has only one element, this read throws IndexOutOfRangeException
                // while Result still works.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public getChqbouncemasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Result is a string array at slot 0, and the role-button list follows at slot 1.
    /// </summary>
    public class RoleCheckforReqprocmastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string[] Result {
            get {
                // Returns the stored array object itself, so a handler that edits its elements
                // changes what later reads of Result see.
                return ((string[])(this.results[0]));
            }
        }

        /// <summary>
        /// A null in slot 1 gives a null list, not an empty one, so a caller that enumerates it
        /// needs a null check.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public RoleCheckforReqprocmastCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Carries a single zip-file model at slot 0 and nothing else.
    /// </summary>
    public class GetdataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Keeps userState through the base class, so a handler can match this completion to the
        /// call that started it when several calls are outstanding.
        /// </summary>
        public GetdataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Reports the insert outcome as a string at slot 0. This class passes the string through and
    /// does not interpret its content.
    /// </summary>
    public class InsertRequestprocMasCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertRequestprocMasCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Unlike most insert-style carriers here, slot 0 is cast to a zip-file model rather than a
    /// string, so a string placed there throws InvalidCastException on read.
    /// </summary>
    public class InsertCodeChangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array reference only. Slot 0 is not touched until Result is read.
        /// </summary>
        public InsertCodeChangeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Has the same two-slot shape as the other role-check carriers: a string array at slot 0 and
    /// the role-button list at slot 1.
    /// </summary>
    public class RoleCheckCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string[] Result {
            get {
                return ((string[])(this.results[0]));
            }
        }

        /// <summary>
        /// Each read casts again and returns the same list instance, so two reads hand back one
        /// shared object.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public RoleCheckCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Carries one zip-file model, and slot 0 is the only element read.
    /// </summary>
    public class GetDetailsfromtblCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetDetailsfromtblCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Has the same one-slot shape as GetDetailsfromtblCompletedEventArgs but is a separate type
    /// with no inheritance between them, so one cannot be assigned where the other is expected.
    /// </summary>
    public class GetDetailsfromImpCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetDetailsfromImpCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0. With an empty array, Result throws
    /// IndexOutOfRangeException.
    /// </summary>
    public class getScripCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getScripCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Carries a string at slot 0. A failed call is reported separately through the base Error
    /// property, not through this string.
    /// </summary>
    public class CheckActiveBranchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public CheckActiveBranchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0, cast lazily only when Result is read.
    /// </summary>
    public class SearchAccountTableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public SearchAccountTableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads only slot 0. A longer array from the producer is accepted, and its extra entries are
    /// never reached.
    /// </summary>
    public class FillBranchLookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public FillBranchLookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0. Because the cast repeats on every access, a handler that
    /// uses it several times can keep it in a local.
    /// </summary>
    public class getExchangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getExchangeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0 for a lookup. UpdatePosLimitCompletedEventArgs below
    /// carries a string instead.
    /// </summary>
    public class getPosLimitCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getPosLimitCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Has a single string slot and no other values.
    /// </summary>
    public class UpdatePosLimitCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the array as given. An array whose slot 0 holds a non-string fails only on the
        /// first Result read.
        /// </summary>
        public UpdatePosLimitCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0. A null there is passed through as a null Result.
    /// </summary>
    public class getClientClosingListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientClosingListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Carries a zip-file model and fails like the others here: a null array, an empty array or a
    /// wrong type each throw only when Result is read.
    /// </summary>
    public class getSegmentClosureDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getSegmentClosureDocumentCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds only a zip-file model at slot 0.
    /// </summary>
    public class getFirmCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getFirmCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// This is the only carrier here whose slot 0 is cast to Model.modMastDetSynch rather than to a
    /// zip-file model, a string or a string array.
    /// </summary>
    public class GetSynchDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.modMastDetSynch Result {
            get {
                // Because this is a reference cast, the object returned is the one stored in the
                // array, not a copy.
                return ((Model.modMastDetSynch)(this.results[0]));
            }
        }

        public GetSynchDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class GetTurnBrokClilistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetTurnBrokClilistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds the insert outcome as a string at slot 0.
    /// </summary>
    public class InsertDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0. Any error details come from the base Error property rather
    /// than from this array.
    /// </summary>
    public class DeleteDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public DeleteDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0 and nothing more.
    /// </summary>
    public class GetJournalDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetJournalDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string at slot 0. A null slot gives null rather than an empty string.
    /// </summary>
    public class CheckClientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public CheckClientMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses the role-check shape again: a string array at slot 0 and the role-button list at slot
    /// 1. Reading both needs an array of at least two elements.
    /// </summary>
    public class RoleCheckforTurnBrokStDtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string[] Result {
            get {
                return ((string[])(this.results[0]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        /// <summary>
        /// Passes the cancellation flag to the base. Results should only be read after checking
        /// Cancelled, since these getters read the array regardless.
        /// </summary>
        public RoleCheckforTurnBrokStDtCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class BrokTypeClientlistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public BrokTypeClientlistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Carries a list result wrapped in a zip-file model at slot 0, not as a typed collection.
    /// </summary>
    public class GetExchangeListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetExchangeListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class GetBrokTypeDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetBrokTypeDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads only slot 0, as a zip-file model.
    /// </summary>
    public class GetBrokeTypeBrokCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetBrokeTypeBrokCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// This is another insert-style carrier whose slot 0 is a zip-file model rather than a string
    /// status.
    /// </summary>
    public class InsertBrokTypeDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public InsertBrokTypeDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string at slot 0. This class attaches no meaning to its value.
    /// </summary>
    public class ClientCodeExistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public ClientCodeExistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class GetClientNamelistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public GetClientNamelistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads a zip-file model from slot 0, casting it on each access.
    /// </summary>
    public class getStatelookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getStatelookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getcommodityDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getcommodityDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Carries a string at slot 0. Its format is decided by whatever filled the array.
    /// </summary>
    public class getGenerateJvInvoicenumberCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public getGenerateJvInvoicenumberCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getDisplayJvInvoicenumberCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getDisplayJvInvoicenumberCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class InsertUpdateComDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertUpdateComDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getStateWiseStampCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getStateWiseStampCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0, with no role-button list or count.
    /// </summary>
    public class SetStateWiseStampCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SetStateWiseStampCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses three slots but has no count: a zip-file model at slot 0, the role-button list at slot
    /// 1 and a second string at slot 2.
    /// </summary>
    public class getBranchGrpMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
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

        /// <summary>
        /// Reads slot 2 as a string, so all three getters need an array of length 3. With length 2,
        /// Result and RoleButton still work and this read throws IndexOutOfRangeException.
        /// </summary>
        public string lcResult {
            get {
                return ((string)(this.results[2]));
            }
        }

        public getBranchGrpMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class InsertBrGroupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertBrGroupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class DelBranchGrpCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public DelBranchGrpCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getCTCLIPMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getCTCLIPMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0 for the save.
    /// </summary>
    public class SaveCTCLIPMastCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveCTCLIPMastCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class InsertUpdateAppPersonCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertUpdateAppPersonCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class InsertUpdateChqRetMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertUpdateChqRetMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses two slots: a zip-file model at slot 0 and the role-button list at slot 1.
    /// </summary>
    public class getChequeBounceBoxMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// A handler that reads this on a one-element array gets IndexOutOfRangeException, even
        /// though Result on the same object succeeds.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public getChequeBounceBoxMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class InsertUpdateChqBoxCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertUpdateChqBoxCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Has the same three-slot layout as getPOAIDMasterCompletedEventArgs: a zip-file model, a
    /// boxed int count and the role-button list, in that order.
    /// </summary>
    public class getSubProductMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Slot 1 must be a boxed int. Unlike the reference-typed getters, a null here throws
        /// rather than returning null.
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

        public getSubProductMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string at slot 0.
    /// </summary>
    public class GetSubProductDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetSubProductDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getCouriermasterdaytodayCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getCouriermasterdaytodayCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0, for grid data.
    /// </summary>
    public class getCourierGridDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getCourierGridDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class InsertUpCorierDispatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public InsertUpCorierDispatchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getSpanPickUpDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getSpanPickUpDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Returns search results as a zip-file model at slot 0.
    /// </summary>
    public class ChargeCodeSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public ChargeCodeSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses two slots with a count but no role buttons: a zip-file model at slot 0 and a boxed int
    /// at slot 1.
    /// </summary>
    public class SpanPickupExcelScCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Count with a capital C here and count in lower case elsewhere read the same slot
        /// position under the same unboxing rules.
        /// </summary>
        public int Count {
            get {
                return ((int)(this.results[1]));
            }
        }

        public SpanPickupExcelScCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class ModifySpanDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public ModifySpanDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Has the same zip-file-plus-count shape as SpanPickupExcelScCompletedEventArgs.
    /// </summary>
    public class SpanPickupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// A boxed 0 returns 0. A missing second element throws IndexOutOfRangeException rather
        /// than giving a default.
        /// </summary>
        public int Count {
            get {
                return ((int)(this.results[1]));
            }
        }

        public SpanPickupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses two slots: a zip-file model at slot 0 and the role-button list at slot 1.
    /// </summary>
    public class getSExchangeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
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

        public getSExchangeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses three slots and names its count vCount. The slot order matches the other counted
    /// carriers.
    /// </summary>
    public class GetBrokerMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        /// <summary>
        /// Unboxes slot 1. A boxed short or long there throws InvalidCastException even though the
        /// value would fit in an int.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }

        public GetBrokerMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getBrokerAccCriteriaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBrokerAccCriteriaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getBrokerDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBrokerDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0 for the update.
    /// </summary>
    public class UpdateBrokerMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public UpdateBrokerMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getScripvaluationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getScripvaluationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class SaveclientscripvalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveclientscripvalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Reports the import as a string at slot 0. How the string marks success is left to the
    /// producer.
    /// </summary>
    public class ImportScripFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public ImportScripFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getClientBrokDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getClientBrokDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses two slots: a zip-file model at slot 0 and the role-button list at slot 1.
    /// </summary>
    public class getpoductCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Returns the stored list itself, so adding or removing buttons through it changes
                // the list every later read returns.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }

        public getpoductCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getBrokCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getBrokCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a zip-file model at slot 0.
    /// </summary>
    public class getExtraChargesCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }

        public getExtraChargesCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0.
    /// </summary>
    public class SaveBrokVariatnCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public SaveBrokVariatnCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Holds a string outcome at slot 0, with the same single-slot shape as
    /// SaveBrokVariatnCompletedEventArgs.
    /// </summary>
    public class SaveExtraVariatnCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        /// <summary>
        /// Stores the caller's array unchanged. As with every carrier here, the producer must put
        /// the string at index 0 for Result to read it.
        /// </summary>
        public SaveExtraVariatnCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
