/*
 * Holds result carriers for asynchronous calls. Each class derives from AsyncCompletedEventArgs,
 * passes the error, cancel flag and user state to that base, and keeps the untyped results array
 * it was built with. Typed properties read fixed slots of that array and cast them: Result always
 * reads slot 0, and any extra properties read slots 1 and 2 in declaration order. The code that
 * builds an instance and the code that reads it share only that array, so both must agree on the
 * slot order and the type in every slot. No getter checks Error or Cancelled before reading.
 */
namespace FenraTo.AddonProxy {
    
    
    /// <summary>
    ///Args
    ///</summary>
    public partial class PaymentRequest_BritevanCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// The array is kept by reference exactly as passed. Nothing here copies it, checks its
        /// length or checks its slot types, so a wrong array shows up only when a getter reads it.
        /// </summary>
        private object[] results;
        /// <summary>
        /// The base constructor takes error, cancelled and userState, and the base class exposes
        /// them as Error, Cancelled and UserState. A handler can use userState to tell which
        /// started call this completion belongs to.
        /// </summary>
        public PaymentRequest_BritevanCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // The array is stored after the base call, and the base never sees any part of it.
            // Error and Result are therefore unrelated, so an instance can carry both an error and
            // a non-null Result.
            this.results = results;
        }
        /// <summary>
        /// Every class in this file uses the name Result for slot 0, whatever its type. A handler
        /// can rely on the name but not on the type behind it.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                // Slot 0 must hold a Model.clsZipFile, a derived type or null. Null comes back as
                // null, any other type throws InvalidCastException, and a null or empty array
                // throws before the cast is reached.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// tnLastReqAmtToken is read separately from Result, so with a one-element array Result
        /// still works while this getter throws IndexOutOfRangeException.
        /// </summary>
        public System.Collections.Generic.List<double> tnLastReqAmtToken {
            get {
                // The cast hands back the stored List<double> object itself, so a caller that adds
                // or removes items changes what every later read of this property returns.
                return ((System.Collections.Generic.List<double>)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class ExecYearSpanreverseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        /// <summary>
        /// No getter here calls the base's RaiseExceptionIfNecessary. When Error is set or
        /// Cancelled is true, the caller must check those first, because Result then reflects only
        /// whatever array was passed in, possibly null.
        /// </summary>
        public ExecYearSpanreverseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public System.Collections.Generic.List<Model.clsZipFile> Result {
            get {
                // The cast is to this exact generic list type. A List of another element type in
                // slot 0 throws InvalidCastException instead of being converted item by item.
                return ((System.Collections.Generic.List<Model.clsZipFile>)(this.results[0]));
            }
        }
        public System.Collections.Generic.List<string> lstError {
            get {
                // A null slot and an empty list both pass this cast, so code reading lstError must
                // test for null before looking at Count.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getChqRetDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getChqRetDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// This class reads only slot 0, so a longer array is accepted and its extra slots are
        /// never reached.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getStatusMemoDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getStatusMemoDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// RoleButton reads slot 1 here. In classes that also carry vCount, such as
        /// GetDpMasterCompletedEventArgs, the same name reads slot 2, so the slot behind a name
        /// must be checked per class.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class SaveChqRetDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SaveChqRetDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get {
                // A string Result is cast, not converted. A boxed number or any other non-string
                // object in slot 0 throws InvalidCastException rather than becoming text, while
                // null returns null.
                return ((string)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getLastRowCboxCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getLastRowCboxCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Example: results = { new List&lt;string&gt; { "a" } } gives a one-item list, while
        /// results = { null } gives null, not an empty list.
        /// </summary>
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getChqRetAuditDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getChqRetAuditDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Assigning the field is the constructor's only work besides the base call, so
            // building an instance never fails on a bad array. Any failure waits until the first
            // getter call.
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getImportClientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getImportClientMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetDpMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetDpMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Result, vCount and RoleButton read slots 0, 1 and 2. With a two-element array, Result
        /// and vCount work and only RoleButton throws IndexOutOfRangeException.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public int vCount {
            get {
                // vCount unboxes slot 1 and needs a boxed int exactly. A null slot throws
                // NullReferenceException and a boxed long or short throws InvalidCastException,
                // unlike the reference-type getters, which pass null through.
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
    ///Args
    ///</summary>
    public partial class getBasketBreakupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getBasketBreakupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // A null array is accepted here. The NullReferenceException appears only when Result
            // first indexes it, which may be far from where the instance was built.
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getExchangeDetailsWithBookTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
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
    ///Args
    ///</summary>
    public partial class UnMarkBankReconCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public UnMarkBankReconCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// This getter does nothing beyond the index and cast, so repeated calls are cheap and
        /// return the same object while the array is unchanged.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getstockexhcangecodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getstockexhcangecodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get {
                // Each read repeats the index and cast and nothing is cached, so a change to slot
                // 0 of the shared array after construction shows in the next read.
                return ((string)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class UpdateBankRecoVoucherDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public UpdateBankRecoVoucherDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Same string-result layout as SaveChqRetDetailsCompletedEventArgs: one slot cast to
        /// string, with no fallback when the slot holds another type.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getSettlementMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getSettlementMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class getSpanPenaltyMastersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getSpanPenaltyMastersCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class UpdateSpanPenaltyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// This class shares its one-slot Model.clsZipFile layout with
        /// getSpanPenaltyMastersCompletedEventArgs, so a handler can read Result the same way from
        /// either. The two types are unrelated, though, and cannot be cast to one another.
        /// </summary>
        private object[] results;
        public UpdateSpanPenaltyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Getters have no setter and the field is private, so outside code can change the values
        /// only through the array reference it passed in.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getAccountDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getAccountDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class VerifyDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public VerifyDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetFirmMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetFirmMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// ScripExcep reads slot 1 as a second Model.clsZipFile. The DayToDayProxy class of the
        /// same name has no slot-1 getter, so the two types are not interchangeable despite the
        /// shared name.
        /// </summary>
        public Model.clsZipFile ScripExcep {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class LASClientAutoMarkupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public LASClientAutoMarkupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    public partial class GetFirmChangeAmountHistoryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetFirmChangeAmountHistoryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class ShortageTradeFileScCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        /// <summary>
        /// Cancelled and Error come from the arguments given here, not from the array, so a
        /// cancelled instance may still return a value from Result if the array holds one.
        /// </summary>
        public ShortageTradeFileScCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class getArbitrialCloseOutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getArbitrialCloseOutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class ExchangeMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public ExchangeMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class NilBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public NilBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class JournalVoucherReinitilizeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public JournalVoucherReinitilizeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetTotalVoucherCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetTotalVoucherCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Result unboxes slot 0 to int, so the slot must hold a boxed int. A null here throws
        /// NullReferenceException rather than returning 0.
        /// </summary>
        public int Result {
            get {
                return ((int)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class GetHavalaCopySCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetHavalaCopySCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetCommodityDeliverySCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetCommodityDeliverySCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class ProductStockMovementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public ProductStockMovementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class EffectiveLedgerBalSCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public EffectiveLedgerBalSCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// tcFileName sits in slot 1 between two Model.clsZipFile slots, so the array mixes types
        /// by position. Swapping slots 1 and 2 would make both tcFileName and vFileDetail throw
        /// InvalidCastException.
        /// </summary>
        public string tcFileName {
            get {
                return ((string)(this.results[1]));
            }
        }
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class BankResponseFileSCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public BankResponseFileSCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// loOutFile reads slot 1 as a second Model.clsZipFile, separate from Result in slot 0. The
        /// two may be the same object or different ones, depending on what the array supplies.
        /// </summary>
        public Model.clsZipFile loOutFile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class NoDmtDeliverySCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public NoDmtDeliverySCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class RefreshMisMarketRateScCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public RefreshMisMarketRateScCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
    ///Args
    ///</summary>
    public partial class SaveMarketRateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SaveMarketRateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Result returns whatever object reference slot 0 holds, so two instances built from the
        /// same array return the same Model.clsZipFile object.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class GetCALTATRAContractSpecificationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetCALTATRAContractSpecificationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetSolvazaScripCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetSolvazaScripCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class AuditNotionalMFScCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public AuditNotionalMFScCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetBranchDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetBranchDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class SebiMtfOffsetdrcrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SebiMtfOffsetdrcrCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// tcOutputfile comes from slot 1 and is independent of Result, so a null in slot 1 returns
        /// null while Result may still hold a value.
        /// </summary>
        public Model.clsZipFile tcOutputfile {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getHRTEntryDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getHRTEntryDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Same three-slot layout as GetDpMasterCompletedEventArgs: slot 0 holds a
        /// Model.clsZipFile, slot 1 a boxed int and slot 2 a List&lt;string&gt;. Whoever builds the
        /// array must use exactly this order.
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
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class UpdateHRTEntryDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public UpdateHRTEntryDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Unlike getHRTEntryDetailsCompletedEventArgs above, this class carries only a string in
        /// slot 0 rather than the three-slot layout.
        /// </summary>
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class InsertAutoDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public InsertAutoDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetHirerchyDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetHirerchyDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class AddHirerchyMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public AddHirerchyMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetHierarchy_DataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetHierarchy_DataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Example: results = { file, 5, roles } gives vCount 5. results = { file, 5L, roles }
        /// makes vCount throw InvalidCastException, because a boxed long cannot be unboxed straight
        /// to int.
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
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class HierarchyExcelDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public HierarchyExcelDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class SaveDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SaveDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class GetFrontendTempDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetFrontendTempDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class getMasterDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getMasterDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// This class pairs Result with RoleButton in slot 1, like
        /// getStatusMemoDetailsCompletedEventArgs and RefreshMisMarketRateScCompletedEventArgs,
        /// with no count slot between them.
        /// </summary>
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
    ///Args
    ///</summary>
    public partial class getKycDocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getKycDocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class getExchfilenameCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getExchfilenameCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// tcFileFormat reads slot 1 as a second string beside the string Result. Each is cast
        /// separately, so one can be null while the other is set.
        /// </summary>
        public string tcFileFormat {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getCanclibankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getCanclibankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class getcanaraexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getcanaraexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class ManualpositionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public ManualpositionCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        public Model.clsZipFile toGridVal {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class getSampleFilesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getSampleFilesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public byte[] Result {
            get {
                // The stored byte array itself is returned, not a copy, so writing to its elements
                // changes what later reads of Result on this instance return.
                return ((byte[])(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class SendForgetPasswordCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SendForgetPasswordCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// vVerificationCode is read from slot 1 as a string beside the string Result. A
        /// one-element array leaves Result readable while this getter throws
        /// IndexOutOfRangeException.
        /// </summary>
        public string vVerificationCode {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class SetUserPasswordCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SetUserPasswordCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class getdealerrankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public getdealerrankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Example: results = { a, "n", b } gives Result a, lcFilename "n" and tcdealerfile b.
        /// results = { a, b, "n" } makes both lcFilename and tcdealerfile throw
        /// InvalidCastException.
        /// </summary>
        public string lcFilename {
            get {
                return ((string)(this.results[1]));
            }
        }
        public Model.clsZipFile tcdealerfile {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class GetFormDefaultParamCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetFormDefaultParamCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        public byte[] Result {
            get {
                // As in getSampleFilesCompletedEventArgs, slot 0 must hold a byte[] or null. A
                // null slot returns null, while an empty array returns a zero-length array, so the
                // two cases stay distinct.
                return ((byte[])(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class SaveDefSettingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SaveDefSettingCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    ///Args
    ///</summary>
    public partial class SendOTPCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public SendOTPCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// The cast accepts a Dictionary&lt;string, string&gt; or a derived type. A dictionary with
        /// other key or value types throws InvalidCastException, and the dictionary returned is the
        /// stored instance.
        /// </summary>
        public System.Collections.Generic.Dictionary<string, string> Result {
            get {
                return ((System.Collections.Generic.Dictionary<string, string>)(this.results[0]));
            }
        }
    }
    /// <summary>
    ///Args
    ///</summary>
    public partial class GetRolesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public GetRolesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Here the list of strings is Result itself in slot 0, whereas RoleButton in other classes
        /// sits in slot 1 or 2 beside a Model.clsZipFile.
        /// </summary>
        public System.Collections.Generic.List<string> Result {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[0]));
            }
        }
    }
}
