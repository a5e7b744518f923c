/*
 * Wraps the outcome of each asynchronous call of a report service client in its own event-argument
 * class, and every one of these classes derives from AsyncCompletedEventArgs. Each constructor
 * passes error, cancelled and userState to the base class and keeps the raw object array it was
 * given. The typed properties cast fixed positions of that array each time they are read, and
 * nothing is converted or checked when the object is built. Position 0 backs Result: in most
 * classes it is a Model.clsZipFile, in a few it is a string, and in GetChartData it is a list.
 * Some classes also expose positions 1 and 2 under their own names. No property looks at Error or
 * Cancelled, so a handler has to check those before it reads any result.
 */
namespace FenraTo.MISReportProxy {
    /// <summary>
    /// Position 0 of the array must hold a Model.clsZipFile or null. With results = new object[] {
    /// null }, Result returns null, while a string stored there throws InvalidCastException when
    /// Result is read.
    /// </summary>
    public class getCriteriaDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Holds the caller's array itself rather than a copy, so any later write to that array by
        /// whoever built it changes what Result returns.
        /// </summary>
        private object[] results;
        
        public getCriteriaDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Declared with new, but the base class has no Result of its own. Code that holds this
        /// object typed as AsyncCompletedEventArgs cannot see this property and must cast to this
        /// class first.
        /// </summary>
        public new Model.clsZipFile Result {
            get {
                // The cast runs again on every read and nothing is cached. A null results array
                // gives NullReferenceException and an empty one gives IndexOutOfRangeException.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result reads position 0 only. Any further entries in the array are kept, but no property of
    /// this class reaches them.
    /// </summary>
    public class getClientLevelnonusageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientLevelnonusageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// An array of length 1 is enough for this class. Error, Cancelled and UserState come from the
    /// base class and do not depend on what the array holds.
    /// </summary>
    public class ClientpiecomparisionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ClientpiecomparisionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getAllCriDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAllCriDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// If the call failed and the array passed in is null, reading Result throws
        /// NullReferenceException instead of surfacing Error, so read Error first.
        /// </summary>
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// userState is handed to the base class unchanged and comes back as UserState, so one handler
    /// can tell several outstanding requests apart by it.
    /// </summary>
    public class getProdForBookTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getProdForBookTypeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getExchForBooktypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchForBooktypeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Read-only, with no setter. The only way to change what Result returns is through the
        /// array that was given to the constructor.
        /// </summary>
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The cancelled flag is stored by the base class only. Result still returns whatever position
    /// 0 holds even when Cancelled is true.
    /// </summary>
    public class getBooktypeTurnCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBooktypeTurnCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class getBranchCodeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBranchCodeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                // Because this is a direct cast, a value of another type at position 0 fails when
                // Result is read, not when the object is constructed.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Construction never inspects the array, so a wrong length or element type first shows up on
    /// the first read of Result.
    /// </summary>
    public class GetNonTradeDaysCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetNonTradeDaysCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class GetClientOpeningDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClientOpeningDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Two reads of Result return the same object reference, because both reads cast the same
        /// array slot.
        /// </summary>
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Position 0 is the only slot this class uses. A longer array is accepted without complaint,
    /// and its extra entries are simply unreachable here.
    /// </summary>
    public class GetFranchiseeTurnoverCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetFranchiseeTurnoverCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The constructor only stores the array. Validation, if any is wanted, has to happen in the
    /// handler that reads Result.
    /// </summary>
    public class GetNavDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetNavDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The only change from the classes around it is that position 0 is read as a string instead of
    /// a Model.clsZipFile.
    /// </summary>
    public class InsertNavDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public InsertNavDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new string Result {
            get {
                // A null at position 0 yields a null string, so a check for an empty string alone
                // misses that case. string.IsNullOrEmpty covers both.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Error may be non-null while the array still holds an entry at position 0. Result does not
    /// consult Error, so it returns that entry regardless.
    /// </summary>
    public class GetBusinessDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetBusinessDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The error passed in is stored by the base class only. A failed call and a successful one
    /// read Result the same way here.
    /// </summary>
    public class GetPldgeUnPledgeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetPldgeUnPledgeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Position 0 is cast to string on each read. A boxed number placed there throws
    /// InvalidCastException rather than being converted to text.
    /// </summary>
    public class SaveDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new string Result {
            get {
                // Example: with results = new object[] { "a" }, Result is "a". With new object[] {
                // } it throws IndexOutOfRangeException.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Keeps a reference to the passed array. If the same array were reused for another call's
    /// results, this object's Result would change with it.
    /// </summary>
    public class getClientDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// When cancelled is true and results is null, Cancelled reports true, but reading Result
    /// throws NullReferenceException.
    /// </summary>
    public class getAuditClBrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditClBrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result is a Model.clsZipFile even though the operation name suggests a single value. Callers
    /// get the object at position 0 as is.
    /// </summary>
    public class getusernameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getusernameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// No work happens until Result is read. Building many of these objects costs only the stored
    /// array reference each.
    /// </summary>
    public class getTransBillDataCheckDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getTransBillDataCheckDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Casting null to Model.clsZipFile succeeds, so a service that returned nothing shows up here
    /// as a null Result rather than as an exception.
    /// </summary>
    public class getclientbrokslabdtlCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getclientbrokslabdtlCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Only position 0 matters to this class. For example, new object[] { x, y } returns x as
    /// Result, and y is never read.
    /// </summary>
    public class getAuditOffOrderEntryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditOffOrderEntryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The base constructor runs before results is assigned. That order does not matter here,
    /// because the base class never reads the array.
    /// </summary>
    public class getAuditClientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditClientMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Every read of Result casts position 0 anew, so reading it in a loop repeats the type check
    /// each time.
    /// </summary>
    public class getAuditClientDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditClientDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The array is accepted as given, including null. Whether Result can be read depends entirely
    /// on that argument.
    /// </summary>
    public class getAuditSegActiveDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditSegActiveDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result is typed Model.clsZipFile. A subclass instance at position 0 would also pass the
    /// cast, because casts to a class accept derived types.
    /// </summary>
    public class getAuditPhyCertificateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditPhyCertificateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The userState object is stored by reference in the base class, so the handler receives the
    /// very object the request was started with.
    /// </summary>
    public class getAuditFirmBehaviourCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditFirmBehaviourCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Reading Result after an error has been reported gives whatever position 0 holds, possibly
    /// null. Nothing here throws on the error's behalf.
    /// </summary>
    public class getAuditFrontEndLimitCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditFrontEndLimitCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// With results = new object[] { z }, Result returns z on every read, and Error and Cancelled
    /// remain whatever the constructor was given.
    /// </summary>
    public class getAuditJournalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditJournalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The private array has no other accessor, so Result is the only way this class exposes the
    /// call's return value.
    /// </summary>
    public class getAuditClientDpAccountsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditClientDpAccountsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// No property of this class writes to the array, so reading Result any number of times leaves
    /// it unchanged.
    /// </summary>
    public class getAuditCashBankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditCashBankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// An empty array here leads to IndexOutOfRangeException on the first read of Result, not to a
    /// null value.
    /// </summary>
    public class getAntiMoneyLaunderingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAntiMoneyLaunderingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Whether Result is null or throws depends on the array: a null element gives null, while a
    /// missing element throws.
    /// </summary>
    public class getAuditUserModificationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditUserModificationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result, Error, Cancelled and UserState are all read-only after construction, so an instance
    /// does not change apart from its array's contents.
    /// </summary>
    public class getAuditUserLogonCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditUserLogonCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The object at position 0 is returned directly without copying, so changes a handler makes to
    /// it are seen by every other holder of the same object.
    /// </summary>
    public class getAuditDematCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditDematCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The cast at read time is the only type check. Any object at position 0 is accepted by the
    /// constructor.
    /// </summary>
    public class getInstitutionalMarketDifferenceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getInstitutionalMarketDifferenceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-slot layout: only position 0 is used, and it is cast to Model.clsZipFile.
    /// </summary>
    public class BusinessVolumeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BusinessVolumeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Uses two slots. Result and p_OutputType are read independently, so one can succeed while the
    /// other throws.
    /// </summary>
    public class DosBusinessVolumeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DosBusinessVolumeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads position 1, so the array needs at least two entries. With new object[] { z, "x" },
        /// Result is z and p_OutputType is "x", while a one-element array still serves Result but
        /// makes this getter throw IndexOutOfRangeException.
        /// </summary>
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Only position 0 is used. A null array makes the first read of Result throw
    /// NullReferenceException.
    /// </summary>
    public class getAuditCollateralDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditCollateralDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The error, the cancelled flag and the state object go straight to the base class. This class
    /// adds only the array-backed Result.
    /// </summary>
    public class getAuditTransactionChangesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditTransactionChangesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// A handler that receives this with Cancelled set should not rely on Result, since the getter
    /// does not look at that flag.
    /// </summary>
    public class getAuditFatcaDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditFatcaDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Position 0 is cast on demand, so an object of the wrong type here stays undetected until
    /// some code reads Result.
    /// </summary>
    public class getAuditJobbingDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditJobbingDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The stored array is shared with whoever built it. Replacing position 0 later makes Result
    /// return the new object.
    /// </summary>
    public class getAuditDeliveryDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditDeliveryDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Uses two slots: position 0 is Result and position 1 is tcXMLFileName, each cast separately
    /// on every read.
    /// </summary>
    public class getFirmTurnplusbrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFirmTurnplusbrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Position 1 is cast to string, and a null there is returned as null. With new object[] {
        /// z, "f" }, tcXMLFileName is "f".
        /// </summary>
        public string tcXMLFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Unlike the classes around it, position 0 here holds a list of Model.getFirmTurnplusbrok
    /// items rather than a Model.clsZipFile.
    /// </summary>
    public class GetChartDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetChartDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new System.Collections.Generic.List<Model.getFirmTurnplusbrok> Result {
            get {
                // The cast must match the exact list type. An array, or a List with a different
                // element type, at position 0 throws InvalidCastException. The list itself is
                // returned, so a handler that adds or removes items changes it for every later
                // reader.
                return ((System.Collections.Generic.List<Model.getFirmTurnplusbrok>)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single slot only. Result returns position 0 as a Model.clsZipFile or null, and other
    /// positions are ignored.
    /// </summary>
    public class getBrOprProfileBasicDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBrOprProfileBasicDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Uses two slots. Result at position 0 and RoleButton at position 1 come from the same array
    /// but are read and cast separately.
    /// </summary>
    public class getBranchOptProfileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getBranchOptProfileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Needs an array of length 2 or more and a List<string> or null at position 1. The
                // list is returned by reference, so adding to it changes what later reads of
                // RoleButton see.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Position 0 is read as a string, and this class exposes no other slot of the array.
    /// </summary>
    public class BranchOptProfileUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public BranchOptProfileUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new string Result {
            get {
                // A null or missing entry behaves differently: null yields a null string, while a
                // one-short array throws IndexOutOfRangeException.
                return ((string)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Only position 0 is used. It is cast to Model.clsZipFile on each access and never cached.
    /// </summary>
    public class getITTurnoverReportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getITTurnoverReportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same two-slot layout as DosBusinessVolumeCompletedEventArgs: Result is at position 0 and
    /// p_OutputType is a string at position 1.
    /// </summary>
    public class DosITTurnoverCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public DosITTurnoverCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_OutputType {
            get {
                // With new object[] { z } this getter throws IndexOutOfRangeException even though
                // Result works, so the array length decides which properties are readable.
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Single slot. A null array makes Result throw NullReferenceException regardless of Error.
    /// </summary>
    public class getChangePymtReqStatusCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getChangePymtReqStatusCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Both exposed values are strings. Result comes from position 0 and p_Error from position 1.
    /// </summary>
    public class SaveChangePymtReqStatusCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public SaveChangePymtReqStatusCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public string p_Error {
            get {
                // p_Error is separate from the base class's Error: it is a string read from
                // position 1, while Error holds the exception passed to the constructor. With new
                // object[] { "a", null }, Result is "a" and p_Error is null.
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Position 0 is returned as a Model.clsZipFile. Error and Cancelled are not checked before the
    /// cast.
    /// </summary>
    public class getClientriskDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getClientriskDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The array given here fixes what Result can return, because the class keeps no other state of
    /// its own.
    /// </summary>
    public class GetFilterDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetFilterDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Nothing validates the array when it is stored, so the first read of Result is where a bad
    /// element type appears.
    /// </summary>
    public class GetProbablespanDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetProbablespanDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Uses two slots, both typed Model.clsZipFile: Result at position 0 and tcOutputfile at
    /// position 1.
    /// </summary>
    public class getAFLFileExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAFLFileExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile tcOutputfile {
            get {
                // Position 1 is independent of position 0. The two may hold the same object or
                // different ones, and either may be null. A one-element array makes this getter
                // throw.
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Only position 0 is used, and it is cast to Model.clsZipFile or returned as null.
    /// </summary>
    public class getAuditMFNotionalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditMFNotionalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The stored array reference is never replaced after construction, though its elements can
    /// still change.
    /// </summary>
    public class getAuditTerminalBrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditTerminalBrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// With results = new object[] { s } and s a Model.clsZipFile, Result returns s. A non-null
    /// value of another type there throws instead.
    /// </summary>
    public class getAuditStateDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditStateDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Reading Result on a cancelled call returns position 0 as is, so a handler checks Cancelled
    /// first.
    /// </summary>
    public class getAuditBenMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditBenMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// A null at position 0 returns null without error, so callers test Result for null before
    /// using it.
    /// </summary>
    public class getAuditLockTableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditLockTableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The base constructor keeps userState unchanged, and this class adds only the stored array
    /// for Result.
    /// </summary>
    public class getAuditOpeningBalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditOpeningBalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Position 0 alone feeds Result. Extra array entries are allowed and go unused.
    /// </summary>
    public class getAuditHavalaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditHavalaCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Because the getter casts on every call, two reads taken before and after the array is
    /// changed can return different objects.
    /// </summary>
    public class getAuditBillSumCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditBillSumCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Single-slot class. An empty array makes every read of Result throw IndexOutOfRangeException.
    /// </summary>
    public class getAuditNoDeliveryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getAuditNoDeliveryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The error stays in the base class. Result returns position 0 whether or not the call failed.
    /// </summary>
    public class getHrtBlockAuditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getHrtBlockAuditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Construction cannot fail on the array, so any problem with its contents appears only when
    /// Result is read.
    /// </summary>
    public class getEmailregisterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getEmailregisterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Result here is a Model.clsZipFile, not a string, so handlers treat it like the other report
    /// results even though the operation inserts data.
    /// </summary>
    public class InsertEmailLogCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public InsertEmailLogCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Uses two slots: Result at position 0 and p_opType, a string, at position 1.
    /// </summary>
    public class dosEmailLogRegCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public dosEmailLogRegCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string p_opType {
            get {
                // Example: new object[] { z, "t" } gives p_opType "t". A null at position 1 gives
                // null, and a one-element array throws IndexOutOfRangeException here.
                return ((string)(this.results[1]));
            }
        }
    }

    /// <summary>
    /// Only position 0 is read, and it is cast to Model.clsZipFile on each access.
    /// </summary>
    public class getPledgeCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getPledgeCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Same two-slot layout as getAFLFileExportCompletedEventArgs: Result and tcOutputfile are both
    /// Model.clsZipFile values.
    /// </summary>
    public class getomnyfileexpCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getomnyfileexpCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public Model.clsZipFile tcOutputfile {
            get {
                // Needs the array to have at least two entries. Result and tcOutputfile can be
                // read independently, and only this one depends on position 1.
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }

    public class getInspBookofAccountsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getInspBookofAccountsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The only class here that uses three slots: Result at 0, tcBankAcfile at 1 and vFileDetail at
    /// 2.
    /// </summary>
    public class ExportInspBookofAccountsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ExportInspBookofAccountsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcBankAcfile {
            get {
                // tcBankAcfile is cast to string from position 1. With new object[] { z, "b", v },
                // it returns "b".
                return ((string)(this.results[1]));
            }
        }
        
        public Model.clsZipFile vFileDetail {
            get {
                // Reads position 2, so the array must hold at least three entries. A two-element
                // array still serves Result and tcBankAcfile but makes this getter throw
                // IndexOutOfRangeException.
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// Single slot: Result is position 0 cast to Model.clsZipFile, and Error and Cancelled are left
    /// for the caller to check.
    /// </summary>
    public class GetRMClientDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetRMClientDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Like the other single-slot classes, it stores the array by reference and casts position 0
    /// only when Result is read.
    /// </summary>
    public class getDormantSuspensionDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDormantSuspensionDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public new Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
