/*
 * Wraps the outcome of asynchronous service calls in event-argument objects, one class per call,
 * each derived from System.ComponentModel.AsyncCompletedEventArgs. Each constructor passes the
 * error, the cancel flag and the user state to the base class and keeps the raw object[] it was
 * given. Typed read-only properties then cast fixed slots of that array every time they are read.
 * Every class reads Result from slot 0, and classes with extra values read them from slots 1, 2
 * and 3 in the order the properties are declared. Nothing is converted or validated up front, so a
 * wrong type, a short array or a null array only shows up when a property is read.
 */
namespace FenraTo.DayToDayProxy {
    /// <summary>
    /// Carries a Model.clsZipFile result and reads nothing beyond slot 0. Error, Cancelled and
    /// UserState come from AsyncCompletedEventArgs through the base constructor call.
    /// </summary>
    public class poatomarketinstructionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Holds the array passed to the constructor by reference, not a copy. Whoever built the
        /// array can still change the values that a later read returns. Only the constructor writes
        /// this field.
        /// </summary>
        private object[] results;
        public Model.clsZipFile Result {
            get {
                // A cast from object to a class type throws InvalidCastException when slot 0 holds
                // some other type, but it lets a null through. Result can therefore be null
                // without any error being raised.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// The base call runs first, so Error, Cancelled and UserState are set before the array is
        /// stored. None of the four arguments is checked here, and a null results array is accepted
        /// until a property reads it.
        /// </summary>
        public poatomarketinstructionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Exposes three values from one call, matched by position. For results = { zipA, "Check
    /// rates", zipB }, Result gives zipA, WarningMsg gives "Check rates" and loGrid gives zipB. If
    /// the last two slots were swapped, loGrid would throw InvalidCastException when the string is
    /// cast to Model.clsZipFile.
    /// </summary>
    public class poaExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Reads slot 1. Each property indexes the array on its own, so an array of length 1 makes
        /// this getter throw IndexOutOfRangeException while Result still works.
        /// </summary>
        public string WarningMsg {
            get {
                return ((string)(this.results[1]));
            }
        }
        /// <summary>
        /// Reads slot 2 and has the same element type as Result, so both slot 0 and slot 2 must
        /// hold a Model.clsZipFile or null.
        /// </summary>
        public Model.clsZipFile loGrid {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        /// <summary>
        /// Keeps the array reference for the life of the object. Three slots are expected, but the
        /// length is not checked here.
        /// </summary>
        public poaExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Result is a string here. A null in slot 0 comes back as null, not as an empty string, so
    /// code comparing the text should handle both.
    /// </summary>
    public class setPoastkupdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// No property is read during construction, so an array of the wrong shape is only noticed
        /// when Result is accessed.
        /// </summary>
        public setPoastkupdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single-slot Model.clsZipFile wrapper. The getter casts on every access instead of caching,
    /// so repeated reads index the stored array again each time.
    /// </summary>
    public class getMasterDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getMasterDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Uses the same slot 0 layout as the other Model.clsZipFile wrappers. Any extra elements in
    /// the array are ignored, because no property reads past index 0.
    /// </summary>
    public class CompanyForExchange_BooktypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public CompanyForExchange_BooktypeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result read from slot 0. A boxed number in that slot throws InvalidCastException,
    /// because a reference cast to string does not convert values.
    /// </summary>
    public class ClientNetRateDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public ClientNetRateDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Returns slot 0 as a string. The getter does not look at Error or Cancelled, so a handler
    /// should check those inherited properties before relying on Result.
    /// </summary>
    public class SaveManualTransEntryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public SaveManualTransEntryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Wraps a Model.clsZipFile from slot 0. Reading Result when the stored array is null throws
    /// NullReferenceException instead of returning null.
    /// </summary>
    public class getMTCClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getMTCClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Result is an int, so slot 0 must hold a boxed System.Int32 and nothing else.
    /// </summary>
    public class getCheckLockStatusCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public int Result {
            get {
                // Unboxing must match the exact type. A boxed long 1 or short 1 throws
                // InvalidCastException even though the value fits in an int. A null in slot 0
                // throws NullReferenceException, because an int cannot be null.
                return ((int)(this.results[0]));
            }
        }
        public getCheckLockStatusCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Two slots: slot 0 is the Model.clsZipFile Result and slot 1 is the FinUptoDate string. For {
    /// zip, null }, Result returns zip and FinUptoDate returns null without any error.
    /// </summary>
    public class AutoPayVoucherDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// FinUptoDate is kept as a string, not a DateTime, so no date parsing happens here. Any
        /// format rules belong to whatever fills slot 1.
        /// </summary>
        public string FinUptoDate {
            get {
                return ((string)(this.results[1]));
            }
        }
        public AutoPayVoucherDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Three slots: a Model.clsZipFile followed by two strings. lcFirstex reads slot 1 and
    /// lcSecondex reads slot 2. The array must keep that order, or the two strings swap without any
    /// error, since both casts succeed.
    /// </summary>
    public class payautoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string lcFirstex {
            get {
                return ((string)(this.results[1]));
            }
        }
        /// <summary>
        /// Needs an array of at least length 3. With { zip, "a" }, this getter throws
        /// IndexOutOfRangeException while Result and lcFirstex both succeed.
        /// </summary>
        public string lcSecondex {
            get {
                return ((string)(this.results[2]));
            }
        }
        public payautoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Pairs a Model.clsZipFile in slot 0 with the ResultVal string in slot 1. The two properties
    /// read the same stored array independently.
    /// </summary>
    public class payautoSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// ResultVal is separate from Result: Result carries the Model.clsZipFile and this property
        /// carries the string. Code that needs the text outcome must read ResultVal.
        /// </summary>
        public string ResultVal {
            get {
                return ((string)(this.results[1]));
            }
        }
        public payautoSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String Result from slot 0. No trimming or conversion is done, so the text comes back exactly
    /// as stored.
    /// </summary>
    public class getExportBonusallocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public getExportBonusallocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Casts slot 0 to Model.clsZipFile. A null there gives a null Result, which callers must check
    /// before dereferencing it.
    /// </summary>
    public class getdetforBonusallocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getdetforBonusallocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile wrapper with the usual slot 0 read. UserState goes straight to the base
    /// class, and this class never uses it itself.
    /// </summary>
    public class getLiquidbeesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getLiquidbeesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String outcome in slot 0. The class keeps no state other than this array and the inherited
    /// base values.
    /// </summary>
    public class saveliquidbeesallocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public saveliquidbeesallocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Casts slot 0 to string. Because the cast is a reference conversion, an object of another
    /// type in that slot throws InvalidCastException when Result is read, not during construction.
    /// </summary>
    public class checkisinCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public checkisinCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0, read the same way as the other single-slot wrappers, with no
    /// caching between reads.
    /// </summary>
    public class getMasterdetforBonusallocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getMasterdetforBonusallocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// The widest layout in the set: four slots, a Model.clsZipFile followed by three strings. For
    /// { zip, "name", "pan", "br" }, Result, ClientName, PanNo and Branchcode return those values
    /// in that order. A three-element array still serves the first three properties and throws
    /// IndexOutOfRangeException only for Branchcode.
    /// </summary>
    public class GetBankAccountCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string ClientName {
            get {
                return ((string)(this.results[1]));
            }
        }
        /// <summary>
        /// Reads slot 2. An empty string there is returned as it is, and a null stays null, because
        /// no default is applied.
        /// </summary>
        public string PanNo {
            get {
                return ((string)(this.results[2]));
            }
        }
        public string Branchcode {
            get {
                return ((string)(this.results[3]));
            }
        }
        public GetBankAccountCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Result is slot 0 as a Model.clsZipFile. This class and the next two receipt-request classes
    /// have exactly this layout and differ only in name.
    /// </summary>
    public class GetReceiptRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GetReceiptRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Same single-slot Model.clsZipFile read. Nothing in the class ties it to the receipt-request
    /// class above, and each keeps its own private array.
    /// </summary>
    public class GetClientReceiptRequestDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GetClientReceiptRequestDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 cast to Model.clsZipFile each time Result is read. A later change to the stored array
    /// by its creator shows up on the next read.
    /// </summary>
    public class GetReceiptRequestInitialDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GetReceiptRequestInitialDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Second class with an int result. Like getCheckLockStatusCompletedEventArgs, it unboxes slot
    /// 0, so a null or a different numeric type there throws on read instead of giving zero.
    /// </summary>
    public class SetReceiptRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public int Result {
            get {
                return ((int)(this.results[0]));
            }
        }
        public SetReceiptRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0. The class hands back the reference and does not inspect its
    /// content.
    /// </summary>
    public class getImageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getImageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile in slot 0. An array longer than one element is accepted, and the
    /// extra elements are never read.
    /// </summary>
    public class ImportUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public ImportUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Reads only slot 0 as Model.clsZipFile, like the grid-details class that follows.
    /// </summary>
    public class getColCashEquilanDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getColCashEquilanDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Same slot 0 Model.clsZipFile read as the class above. Each class keeps its own results array
    /// and shares nothing with it.
    /// </summary>
    public class ColCashEquilanGridDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public ColCashEquilanGridDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result from slot 0. A null array makes Result throw NullReferenceException, while a
    /// null element only returns null.
    /// </summary>
    public class UpdCashEquApprlCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public UpdCashEquApprlCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile from slot 0, cast on each access with no validation.
    /// </summary>
    public class getCompanyDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getCompanyDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single-slot Model.clsZipFile wrapper. Error and Cancelled come from the base class and do
    /// not affect what this getter returns.
    /// </summary>
    public class InstXLSGetClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public InstXLSGetClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Result is a whole list of Model.clsZipFile, not a single object.
    /// </summary>
    public class InstexcelreportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                // The cast is to List<Model.clsZipFile> exactly. A List<object> or a
                // Model.clsZipFile[] in slot 0 throws InvalidCastException, because generic class
                // types are not variant. The same list reference is returned each time, so a
                // caller's changes to it are seen by later reads.
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
        public InstexcelreportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Back to one Model.clsZipFile in slot 0. Unlike the class above, this one returns a single
    /// object, not a list.
    /// </summary>
    public class getFIIXLSFamilyMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getFIIXLSFamilyMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0. This class and the two SMS classes after it share this layout.
    /// </summary>
    public class getSmsMasterDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getSmsMasterDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 as Model.clsZipFile. A wrong element type surfaces as InvalidCastException only when
    /// Result is read.
    /// </summary>
    public class getSmsClientDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getSmsClientDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile result. The constructor stores the array without checking its
    /// length, so an empty array fails only when Result is read.
    /// </summary>
    public class GenerateSmsChargesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GenerateSmsChargesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile read from slot 0 with no caching.
    /// </summary>
    public class GetFirmNUmberCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GetFirmNUmberCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 Model.clsZipFile. This class, the filter variant and
    /// GetNBFCtoSecurityCompletedEventArgs below all expose only this one value.
    /// </summary>
    public class getNBFCtoSecuritiesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getNBFCtoSecuritiesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Same layout as the unfiltered class above: one Model.clsZipFile in slot 0.
    /// </summary>
    public class getNBFCtoSecuritiesDetailsFilterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getNBFCtoSecuritiesDetailsFilterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0, returned as is, including null.
    /// </summary>
    public class GetNBFCtoSecurityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public GetNBFCtoSecurityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result in slot 0, unlike the three Model.clsZipFile classes before it.
    /// </summary>
    public class insertNBFCtoSecurityCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public insertNBFCtoSecurityCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Mixes types across slots: a string Result, a string chequeno and a double cashamount. For {
    /// "OK", "000123", 2500.0 }, the three properties return "OK", "000123" and 2500.0.
    /// </summary>
    public class GetChequeDDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// chequeno stays a string, so leading zeros in slot 1 are kept.
        /// </summary>
        public string chequeno {
            get {
                return ((string)(this.results[1]));
            }
        }
        public double cashamount {
            get {
                // Unboxing needs a boxed double. A boxed int 2500 or a decimal 2500m in slot 2
                // throws InvalidCastException, and a null throws NullReferenceException, so
                // cashamount never quietly becomes zero.
                return ((double)(this.results[2]));
            }
        }
        public GetChequeDDCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0. Its layout matches the other receipt-request classes that return
    /// a Model.clsZipFile.
    /// </summary>
    public class AuditReceiptRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public AuditReceiptRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 cast to Model.clsZipFile. Nothing is read from the base state when building Result.
    /// </summary>
    public class ChangeDeliveryStatusCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public ChangeDeliveryStatusCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile result, read on demand from the stored array.
    /// </summary>
    public class getClientdefaulterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getClientdefaulterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result from slot 0. A boxed non-string there throws InvalidCastException on read.
    /// </summary>
    public class updateDefTagCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public updateDefTagCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0.
    /// </summary>
    public class getShortMarginCliCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getShortMarginCliCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Slot 0 Model.clsZipFile. An empty array makes Result throw IndexOutOfRangeException.
    /// </summary>
    public class getExchangeOfDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getExchangeOfDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Returns a Model.clsZipFile in slot 0 and a List&lt;string&gt; named RoleButton in slot 1.
    /// </summary>
    public class getDPDetAndFirmNumCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Casts to List<string>, so a string[] in slot 1 throws InvalidCastException. A
                // null passes through, so code that iterates RoleButton should expect it may be
                // null.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        public getDPDetAndFirmNumCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0. In this group of four classes, the instruction classes return a
    /// Model.clsZipFile and the updation classes return a string.
    /// </summary>
    public class poatonbfcinstructionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public poatonbfcinstructionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result in slot 0, returned exactly as stored.
    /// </summary>
    public class poatonbfcUpdationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public poatonbfcUpdationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0, with the same single-slot read as the other instruction
    /// wrappers.
    /// </summary>
    public class poaofftobeninstructionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public poaofftobeninstructionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result in slot 0. A null element comes back as null, not as an empty string.
    /// </summary>
    public class poaofftonbfcUpdationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public poaofftonbfcUpdationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile from slot 0, cast on every read.
    /// </summary>
    public class getQuasalixDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getQuasalixDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile result. Extra array elements are ignored.
    /// </summary>
    public class getSetupParameterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getSetupParameterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0. The reference is handed back, and no copy is made.
    /// </summary>
    public class RefreshOfflineDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public RefreshOfflineDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String outcome in slot 0.
    /// </summary>
    public class SaveOfflineEntryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public SaveOfflineEntryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Two strings: Result in slot 0 and Marketrate in slot 1. Marketrate is text, so any numeric
    /// conversion is left to the caller; for { "A", "101.50" } it returns "101.50" unparsed.
    /// </summary>
    public class getExchnageAndClosingMarketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public string Marketrate {
            get {
                return ((string)(this.results[1]));
            }
        }
        public getExchnageAndClosingMarketCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0, with no other values exposed.
    /// </summary>
    public class getBenHoldingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getBenHoldingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0 plus NextTrdDate in slot 1. The date is kept as text and is never
    /// parsed here.
    /// </summary>
    public class poatobendetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string NextTrdDate {
            get {
                return ((string)(this.results[1]));
            }
        }
        public poatobendetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0 and XmlFileName in slot 1. The name is returned as given, with no
    /// path handling or check that the file exists.
    /// </summary>
    public class poatobeninstructionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string XmlFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        public poatobeninstructionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile in slot 0.
    /// </summary>
    public class poatobenmarginshortfallCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public poatobenmarginshortfallCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Two slots, matching the first two slots of poaExportCompletedEventArgs but with no third
    /// value. An array built for that three-slot layout still works here, because slot 2 is never
    /// read.
    /// </summary>
    public class PoatobenexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public string WarningMsg {
            get {
                return ((string)(this.results[1]));
            }
        }
        public PoatobenexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0, cast without checks.
    /// </summary>
    public class poatobenSmsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public poatobenSmsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile result from slot 0.
    /// </summary>
    public class PoabenformulaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public PoabenformulaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0 and the p_OutputType string in slot 1.
    /// </summary>
    public class getDospoatomarketinstructionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Returned as a plain string. Whatever values it may take are not checked here.
        /// </summary>
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
        public getDospoatomarketinstructionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Same two-slot layout as the market-instruction class above: a Model.clsZipFile in slot 0 and
    /// p_OutputType in slot 1.
    /// </summary>
    public class getDospoatobeninstructionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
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
        public getDospoatobeninstructionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0.
    /// </summary>
    public class getScripwisedetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getScripwisedetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result in slot 0, read on demand.
    /// </summary>
    public class SaveInsertPhysicalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public SaveInsertPhysicalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Single Model.clsZipFile from slot 0. A null array throws when Result is read.
    /// </summary>
    public class getSharesDematDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getSharesDematDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String result in slot 0.
    /// </summary>
    public class InsertScripDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public InsertScripDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// A string Result in slot 0 and a List&lt;string&gt; RoleButton in slot 1. For { "Y", new
    /// List&lt;string&gt; { "Save" } }, RoleButton returns that same list instance.
    /// </summary>
    public class CheckRoleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        public CheckRoleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String Result only. Slot 1 is never read, even when present.
    /// </summary>
    public class CheckSettlementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public CheckSettlementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Same two-slot layout as CheckRoleCompletedEventArgs: a string in slot 0 and a
    /// List&lt;string&gt; in slot 1.
    /// </summary>
    public class CheckRoleOpeningBooksCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
        public CheckRoleOpeningBooksCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// Model.clsZipFile in slot 0.
    /// </summary>
    public class getOpeningStockdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public getOpeningStockdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
    /// <summary>
    /// String outcome in slot 0. As in every class here, Result does not check Error or Cancelled
    /// before reading the array.
    /// </summary>
    public class savePortfolioCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        public savePortfolioCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
