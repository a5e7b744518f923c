/*
 * Defines a family of completion argument types that all follow one pattern: the constructor
 * passes error, cancel flag and user state to AsyncCompletedEventArgs and keeps the raw object
 * array of results. Typed properties read fixed slots of that array and cast them on every access,
 * and slot 0 is named Result in each type. Most types expose slot 0 as a Model.clsZipFile, and
 * others expose it as a string or an int. Three types read a second slot: LDClientDebarred a bool,
 * getIntraDaySave an int, getIntraDayFilePayOut a string. None reads Error or Cancelled itself, so
 * every getter depends on the slot order set by whoever fills the array.
 */
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Keeps the results of a finished call and hands back slot 0 as a Model.clsZipFile, while
    /// Error, Cancelled and UserState come from the base class.
    /// </summary>
    public class GetTranasactionDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Held by reference, because the constructor neither copies nor checks the array.
        /// </summary>
        private object[] results;
        
        public GetTranasactionDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A slot holding another type throws InvalidCastException at this cast, not at
                // construction.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is the Model.clsZipFile in slot 0 of the stored array.
    /// </summary>
    public class NoDeliveryInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public NoDeliveryInfoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Reading Result twice casts twice and returns the same reference while the array
                // is unchanged, since nothing is copied.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments for a call whose outcome is a single string in slot 0.
    /// </summary>
    public class UpdateDelMarkingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateDelMarkingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // For example, a slot 0 of null gives a null Result, while a boxed int in that
                // slot throws InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a stored array and slot 0 cast to Model.clsZipFile on demand.
    /// </summary>
    public class GetCllistTableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetCllistTableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Accepts an array of any length, and a zero-length array only fails when Result is
            // read.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 of the results as a string.
    /// </summary>
    public class SetDeleteTransactionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SetDeleteTransactionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // This is a cast, not ToString, so a non-string value is not converted but
                // rejected with InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result reads slot 0 as a Model.clsZipFile.
    /// </summary>
    public class getBrTrnClientlisttableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBrTrnClientlisttableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // If results is null the object is still built, and Result then throws
            // NullReferenceException.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments carrying one string outcome from slot 0.
    /// </summary>
    public class CheckActiveInactiveClientsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CheckActiveInactiveClientsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Only slot 0 is read, so any further entries in the array are unreachable through
                // this type.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing the Model.clsZipFile in slot 0.
    /// </summary>
    public class GetBrTransCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetBrTransCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The base constructor runs first, so Error, Cancelled and UserState are set before
            // the array is stored.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading slot 0 of the stored array as a Model.clsZipFile.
    /// </summary>
    public class getclientnetrateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getclientnetrateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // The cast also accepts an instance of a type derived from Model.clsZipFile and
                // returns it as the base type.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose single exposed value is slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GetDematShareClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDematShareClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Nothing is cached, so a change to slot 0 after construction is seen on the next
                // read.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a Model.clsZipFile Result taken from slot 0.
    /// </summary>
    public class GetDematTransactionforDeleteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Set only in the constructor, so outside code cannot replace the reference.
        /// </summary>
        private object[] results;
        
        public GetDematTransactionforDeleteCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is the string stored in slot 0.
    /// </summary>
    public class DeleteDematShareDeltionFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DeleteDematShareDeltionFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A null in slot 0 is passed through as a null Result, not an error.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments returning slot 0 of the results as a Model.clsZipFile.
    /// </summary>
    public class getPhysicalSharesForDeleteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPhysicalSharesForDeleteCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Throws IndexOutOfRangeException for an empty array and InvalidCastException for
                // a slot of the wrong type.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments for a call reporting back one string in slot 0.
    /// </summary>
    public class setPhysicaltradesfordeleteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public setPhysicaltradesfordeleteCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // userState is only forwarded to the base class, and this class never reads it.
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose string Result comes from slot 0 of the stored results.
    /// </summary>
    public class CheckSettleLockCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public CheckSettleLockCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A boxed char or number in slot 0 is not turned into text, and the cast throws
                // instead.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 as a Model.clsZipFile.
    /// </summary>
    public class getDematShareEditionDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDematShareEditionDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // The returned object is the one in the array itself, so changes to it are visible
                // to every reader of these arguments.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading slot 0 as a Model.clsZipFile, in the same layout as
    /// getDematShareEditionDetCompletedEventArgs.
    /// </summary>
    public class getDematShareEditionDetZoomCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDematShareEditionDetZoomCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Stores the caller's array as is, and its length is never checked.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is the string in slot 0.
    /// </summary>
    public class SaveDematShareEditionDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveDematShareEditionDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Reads the array directly, without consulting Error or Cancelled.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a Model.clsZipFile Result from slot 0.
    /// </summary>
    public class GetDematshareCllstEditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDematshareCllstEditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // For results {zip}, Result returns zip; for {null} it returns null; for an empty
                // array it throws IndexOutOfRangeException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments that read slot 0 of the stored results as a Model.clsZipFile.
    /// </summary>
    public class GetDematTransactionforeditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetDematTransactionforeditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The same array instance backs every later read of Result.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 as a Model.clsZipFile.
    /// </summary>
    public class AutoDematCllistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public AutoDematCllistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Because the cast runs on each access, a slot of the wrong type fails every time
                // Result is read, not just once.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a Model.clsZipFile Result taken from slot 0.
    /// </summary>
    public class GetAutoDematTransModificationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetAutoDematTransModificationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // When error is null, the base Error property is null as well.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments for a call whose string outcome sits in slot 0.
    /// </summary>
    public class setClientradesforModiCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public setClientradesforModiCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Returns the stored reference itself, and since strings are immutable, callers
                // cannot change the array's entry through it.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is slot 0 read as a string.
    /// </summary>
    public class ClientradesforbrtrfCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ClientradesforbrtrfCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // For results {"OK"} Result is "OK", while for {42} the cast throws
                // InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 as a Model.clsZipFile.
    /// </summary>
    public class getDpCodeIDDepCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDpCodeIDDepCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Any exception from this cast surfaces in the handler that reads Result, not
                // where the arguments were built.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading a Model.clsZipFile from slot 0 of the results.
    /// </summary>
    public class getDirectClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDirectClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The base class keeps cancelled, and Result is still readable when it is true, as
            // long as slot 0 exists.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result reads slot 0 as a Model.clsZipFile.
    /// </summary>
    public class getParticularClientDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getParticularClientDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Slot 0 is the only entry this type reads.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 as a Model.clsZipFile.
    /// </summary>
    public class getPaymentRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPaymentRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // No copy is made, so refilling the array changes what handlers read afterwards.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments carrying a string Result from slot 0.
    /// </summary>
    public class SetPaymentRequest_SaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SetPaymentRequest_SaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A null slot gives a null Result, so callers comparing Result need to allow for
                // it.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with two outputs in one array: slot 0 as a Model.clsZipFile and slot 1
    /// as a bool.
    /// </summary>
    public class LDClientDebarredCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LDClientDebarredCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public bool ReplyMessage {
            get {
                // Unboxes slot 1: a boxed true gives true, null throws NullReferenceException, and
                // a boxed int such as 1 throws InvalidCastException.
                return ((bool)(this.results[1]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is the Model.clsZipFile in slot 0.
    /// </summary>
    public class LDGridDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LDGridDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Keeps the caller's own array and adds no length or type check.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading slot 0 as a Model.clsZipFile.
    /// </summary>
    public class LDUpdateQueryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LDUpdateQueryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Only null, a Model.clsZipFile or an instance of a type derived from it passes
                // this cast.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a string Result taken from slot 0.
    /// </summary>
    public class LDSave_PaymentPenToInProcCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LDSave_PaymentPenToInProcCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // An empty array throws IndexOutOfRangeException, and a null in slot 0 gives a
                // null Result.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 as a Model.clsZipFile.
    /// </summary>
    public class LDImport_PaymentRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public LDImport_PaymentRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The reference is stored after the base constructor has recorded error, cancelled and
            // userState.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is slot 0 read as a Model.clsZipFile.
    /// </summary>
    public class getIntraDayPayoutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getIntraDayPayoutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // The cast result is not stored, so every access repeats the array lookup and type
                // check.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading slot 0 of the results as a Model.clsZipFile.
    /// </summary>
    public class getIntraDayVerificationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getIntraDayVerificationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A slot 0 of the wrong type surfaces as InvalidCastException in the handler that
                // reads Result.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a string in slot 0 and an int in slot 1.
    /// </summary>
    public class getIntraDaySaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getIntraDaySaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Result needs at least one slot in the array, and tnBatchNo needs two.
                return ((string)(this.results[0]));
            }
        }
        
        public int tnBatchNo {
            get {
                // Unboxing demands an exact boxed int: a boxed 7 gives 7, while a boxed long 7
                // throws InvalidCastException and a null slot throws NullReferenceException.
                return ((int)(this.results[1]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GetCalloutDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetCalloutDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Only slot 0 is read, so a one-element array is enough.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a Model.clsZipFile in slot 0 and a string in slot 1.
    /// </summary>
    public class getIntraDayFilePayOutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getIntraDayFilePayOutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string Directrypath {
            get {
                // Needs a second slot: a one-element array throws IndexOutOfRangeException here
                // while Result still works.
                return ((string)(this.results[1]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result reads slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GetCustmrkupsumCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetCustmrkupsumCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The array is stored by reference and not checked.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments carrying a string Result from slot 0.
    /// </summary>
    public class UpdateCustmrkupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateCustmrkupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Slot contents other than a string or null throw InvalidCastException.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is an int unboxed from slot 0.
    /// </summary>
    public class GetContractCancelledCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetContractCancelledCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public int Result {
            get {
                // For a boxed 3 in slot 0, Result is 3; a boxed short or double 3 throws
                // InvalidCastException, and null throws NullReferenceException.
                return ((int)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GetfilepathnameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetfilepathnameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // A null entry yields a null Result.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GetfirmBehaviourCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetfirmBehaviourCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // No copy is made, so whoever built the array still shares it.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is the Model.clsZipFile in slot 0.
    /// </summary>
    public class GetBatchnoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetBatchnoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Unlike getIntraDaySaveCompletedEventArgs, this type reads no int slot, so Result
                // is its only output.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GetnetRateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetnetRateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Fails at read time, not at construction, if slot 0 is missing or of the wrong
                // type.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments exposing slot 0 of the results as a Model.clsZipFile.
    /// </summary>
    public class getClientlistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientlistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The array is the only state this class adds to the base class.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a Model.clsZipFile Result from slot 0.
    /// </summary>
    public class getcheckedclientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getcheckedclientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Returns the array's own object, not a copy.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments reading slot 0 as a Model.clsZipFile.
    /// </summary>
    public class GetInstitutionalsummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetInstitutionalsummaryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // cancelled and error are held by the base class, and this constructor only adds the
            // array.
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result is slot 0 cast to Model.clsZipFile.
    /// </summary>
    public class getfamilyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getfamilyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                // Needs at least one slot in the array.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments carrying a string outcome from slot 0.
    /// </summary>
    public class ExecuteInstupdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExecuteInstupdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // A null slot passes through as null.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments whose Result reads slot 0 as a string.
    /// </summary>
    public class ExecuteProcCashTurnbrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExecuteProcCashTurnbrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Throws InvalidCastException when slot 0 holds anything other than a string or
                // null.
                return ((string)(this.results[0]));
            }
        }
    }
}
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Completion arguments with a string Result from slot 0.
    /// </summary>
    public class ExecuteProcinstunmarkCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExecuteProcinstunmarkCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                // Reads the stored array directly on each access.
                return ((string)(this.results[0]));
            }
        }
    }
}
