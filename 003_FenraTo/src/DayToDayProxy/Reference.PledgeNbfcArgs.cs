/*
 * Carries the outcome of asynchronous service calls to their completion handlers. Each class
 * passes the error, cancellation flag and caller state to
 * System.ComponentModel.AsyncCompletedEventArgs and keeps the returned object array as it is. It
 * then exposes read-only properties that cast fixed positions of that array to a declared type.
 * Most classes read one value at index 0, typed either Model.clsZipFile or string, but a few map
 * several positions, so whoever builds the array must fill it in the order the properties expect.
 * Nothing is checked at construction: a missing, short or mistyped array fails only when a
 * property is read.
 */
namespace FenraTo.DayToDayProxy {
    
    
    /// <summary>
    /// Completion data for the company master search: one value, a Model.clsZipFile, taken from
    /// index 0 of the results array and nothing else.
    /// </summary>
    public class SearchCashCompanyMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Held by reference and not copied, so a later write to the caller's array changes what
        /// Result returns. Every getter in this file reads the array again on each access instead
        /// of caching the cast value.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// Performs no checks. A null or empty array is stored as given, and the failure shows up
        /// only when Result indexes into it, as NullReferenceException for null or
        /// IndexOutOfRangeException for an empty array.
        /// </summary>
        public SearchCashCompanyMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Runs after the base constructor has stored error, cancelled and userState, so the
            // object is complete once this assignment finishes.
            this.results = results;
        }
        
        /// <summary>
        /// Casts element 0 without consulting Error or Cancelled, so handlers that need a usable
        /// value check those first. A null element comes back as null, and an element of any other
        /// type throws InvalidCastException.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Same single-slot shape as the search args above: index 0 is cast to Model.clsZipFile and
    /// nothing else is read, so a one-element array is enough.
    /// </summary>
    public class getInternalCloseOutDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getInternalCloseOutDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// For example, results = new object[] { null } makes this return null without error, while
        /// results = new object[0] throws IndexOutOfRangeException on the first read.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Unlike the get classes around it, this one types index 0 as string. A null entry yields a
    /// null string rather than an exception, so handlers test for null before calling members on
    /// the value.
    /// </summary>
    public class SaveinternalCloseOutCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveinternalCloseOutCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Reads index 0 as Model.clsZipFile, while SaveNBFCtoPOACompletedEventArgs below reads the
    /// same index as string. Code that moves between the two handlers must change the expected type
    /// along with the class.
    /// </summary>
    public class getNBFCtoPOAdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getNBFCtoPOAdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// If the array holds a Model.clsZipFile at index 0 instead of a string, the cast in Result
    /// throws InvalidCastException at read time, not when the object is built.
    /// </summary>
    public class SaveNBFCtoPOACompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveNBFCtoPOACompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// A single Model.clsZipFile at index 0. Extra elements beyond the first are ignored, because
    /// no property reads them.
    /// </summary>
    public class getBuyInBookTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBuyInBookTypeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String result at index 0, read with a reference cast, so the array may hold null there
    /// without the getter throwing.
    /// </summary>
    public class SaveBuyinReversalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveBuyinReversalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile at index 0, following the same pattern as
    /// getBuyInBookTypeCompletedEventArgs.
    /// </summary>
    public class getBentoBendetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBentoBendetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0. An empty array throws IndexOutOfRangeException on the first read of
    /// Result, and a null array throws NullReferenceException.
    /// </summary>
    public class SaveBentoBenCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveBentoBenCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Reads two positions: index 0 as Model.clsZipFile and index 1 as List&lt;string&gt;. With a
    /// one-element array Result still works but RoleButton throws IndexOutOfRangeException, so the
    /// array needs at least two entries when both are read.
    /// </summary>
    public class getCustodialMarkupdetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getCustodialMarkupdetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Returns the list object stored in the array, not a copy, so adding or removing entries
        /// through it changes what every later read of RoleButton sees. A null at index 1 comes
        /// back as null.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// String result at index 0 only. This class has no RoleButton, unlike the get class before it,
    /// so a list placed at index 1 would never be read here.
    /// </summary>
    public class SaveCustodialMarkCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveCustodialMarkCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile at index 0. The cast runs on every read, so repeated reads return the
    /// same object as long as the array is left unchanged.
    /// </summary>
    public class getJVCheckerMakerDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getJVCheckerMakerDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0, the same single-slot pattern as the other save classes.
    /// </summary>
    public class InsertMakerCheckerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public InsertMakerCheckerCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0. A string placed there throws InvalidCastException when Result
    /// is read.
    /// </summary>
    public class getpledgeSummaryDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getpledgeSummaryDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0, read without checking Error. On a failed call the value is simply
    /// whatever the array holds at that position, or an exception if the array is null or empty.
    /// </summary>
    public class SavepledgeSummaryDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SavepledgeSummaryDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Single string result at index 0, with no properties beyond Result.
    /// </summary>
    public class SavePledgeResponceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SavePledgeResponceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0, with the same null and cast behaviour as the search args at the
    /// top.
    /// </summary>
    public class GetPledgeDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetPledgeDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0. The array reference is kept as passed, so it stays shared with
    /// the code that created it.
    /// </summary>
    public class getUnpledgeReqDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getUnpledgeReqDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0. A null results array makes Result throw NullReferenceException, while
    /// Error, Cancelled and UserState stay readable because the base class holds them.
    /// </summary>
    public class UpdateUnpledgerequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public UpdateUnpledgerequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Reads a Model.clsZipFile from index 0, while the save class below reads a string from the
    /// same index.
    /// </summary>
    public class getInsertStockDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getInsertStockDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String result at index 0. Cancelled and Error come from the base class and are independent
    /// of this value.
    /// </summary>
    public class SaveInsertStockDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveInsertStockDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Maps four positions to four properties: 0 to Result, 2 to lozip and 3 to JvOutFile, all
    /// Model.clsZipFile, and 1 to tcOutputfile as string. The index, not the name, decides the
    /// value, so the array must be filled in exactly this order. For example, swapping slots 1 and
    /// 2 makes both tcOutputfile and lozip throw InvalidCastException when both entries are
    /// non-null.
    /// </summary>
    public class ChequeBounceChargesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public ChequeBounceChargesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1 is the only string slot in this class. With a three-element array this property
        /// still works while JvOutFile throws IndexOutOfRangeException.
        /// </summary>
        public string tcOutputfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Reads index 2; the property name has no bearing on which element is returned.
        /// </summary>
        public Model.clsZipFile lozip {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Highest index read in this class, so the array needs at least four elements for this
        /// getter to succeed.
        /// </summary>
        public Model.clsZipFile JvOutFile {
            get {
                return ((Model.clsZipFile)(this.results[3]));
            }
        }
    }
    
    /// <summary>
    /// Two-slot layout, with Model.clsZipFile at index 0 and List&lt;string&gt; at index 1, the
    /// same shape as getCustodialMarkupdetailsCompletedEventArgs.
    /// </summary>
    public class RefreshNBFCValScCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public RefreshNBFCValScCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Cast to List&lt;string&gt; exactly. A string array or a list of another element type at
        /// index 1 throws InvalidCastException.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// String at index 0 only. Reading it does not modify the array.
    /// </summary>
    public class NBFCDataSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public NBFCDataSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0. Unlike RefreshStrikePriceCompletedEventArgs below, it exposes
    /// no role list, so index 1 is never read here.
    /// </summary>
    public class getStrikePriceDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getStrikePriceDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Reads index 0 as Model.clsZipFile and index 1 as List&lt;string&gt;. Each property can be
    /// read on its own, so a one-element array fails only for RoleButton.
    /// </summary>
    public class RefreshStrikePriceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public RefreshStrikePriceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Independent of Result: reading RoleButton does not need index 0 to be valid, and reading
        /// Result does not need index 1 to exist.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// String at index 0. An array built as new object[1] and never filled makes Result return
    /// null, since its only element is null.
    /// </summary>
    public class SaveStrikePriceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveStrikePriceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// One Model.clsZipFile at index 0; no other positions are read.
    /// </summary>
    public class getScripDemergerCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getScripDemergerCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Carries a get prefix yet reads index 0 as string, like the save classes. The type comes from
    /// the cast, not from the name.
    /// </summary>
    public class getScripDemergerSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getScripDemergerSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0, read with a reference cast that passes null through.
    /// </summary>
    public class GetChangeExecdateDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetChangeExecdateDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The only class here whose Result is a value type: index 0 is unboxed to bool. A null entry
    /// therefore throws NullReferenceException instead of yielding false, and a boxed value of
    /// another type, such as an int 1, throws InvalidCastException, because unboxing requires the
    /// exact type.
    /// </summary>
    public class SaveChangeExecDateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SaveChangeExecDateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Each read unboxes a fresh copy, so changing the returned bool has no effect on the
        /// array.
        /// </summary>
        public bool Result {
            get {
                return ((bool)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0, the same shape as the other single-slot get classes.
    /// </summary>
    public class getDeleteStockTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getDeleteStockTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0. The set prefix does not change the layout, which matches the save
    /// classes.
    /// </summary>
    public class setDeleteStockTransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public setDeleteStockTransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0, with no further positions.
    /// </summary>
    public class saveSEBIMtfOTPCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public saveSEBIMtfOTPCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0. If the array holds more elements, they are never exposed.
    /// </summary>
    public class SavePooltoPooltransferCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SavePooltoPooltransferCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two-slot layout with RoleButton at index 1 as List&lt;string&gt;. Result at index 0 must be
    /// a Model.clsZipFile or null for the cast to pass.
    /// </summary>
    public class getPledgeChargesDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getPledgeChargesDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
                // A null at index 1 returns null, so a handler that loops over the list checks for
                // null first.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0 only, with no role list, unlike the charges detail class above.
    /// </summary>
    public class ExProcPldgeeChargesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public ExProcPldgeeChargesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Has a get prefix but types index 0 as string. A handler that assigns Result to a
    /// Model.clsZipFile fails to compile rather than failing at run time.
    /// </summary>
    public class getDepositoryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getDepositoryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0. An empty array throws IndexOutOfRangeException on read.
    /// </summary>
    public class getSEBQtrlySummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getSEBQtrlySummaryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0; compare the refund class below, which reads seven positions.
    /// </summary>
    public class getTurnoverChargesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getTurnoverChargesDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Widest layout in this file, with seven slots: 0 Result and 2 SaveFile as Model.clsZipFile,
    /// and 1 tcOutputfile, 3 jvSaveFileMsg, 4 jvFileSave, 5 dpFileSave and 6 CsvFileName as string.
    /// Each getter touches only its own index, so with a five-element array indices 0 to 4 read
    /// fine while dpFileSave and CsvFileName throw IndexOutOfRangeException.
    /// </summary>
    public class getTurnoChargesRefundDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getTurnoChargesRefundDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1 as string, the same position tcOutputfile holds in the cheque bounce class.
        /// </summary>
        public string tcOutputfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2, the only Model.clsZipFile slot besides Result. A string here throws
        /// InvalidCastException.
        /// </summary>
        public Model.clsZipFile SaveFile {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Index 3 as string; a null entry passes through as null.
        /// </summary>
        public string jvSaveFileMsg {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        /// <summary>
        /// Index 4. The neighbouring dpFileSave reads index 5, so filling these two out of order
        /// silently swaps their values, since both are strings and neither cast fails.
        /// </summary>
        public string jvFileSave {
            get {
                return ((string)(this.results[4]));
            }
        }
        
        public string dpFileSave {
            get {
                return ((string)(this.results[5]));
            }
        }
        
        /// <summary>
        /// Index 6, the last slot, so the array must hold at least seven elements for this read to
        /// succeed.
        /// </summary>
        public string CsvFileName {
            get {
                return ((string)(this.results[6]));
            }
        }
    }
    
    /// <summary>
    /// String at index 0 despite the get prefix; nothing beyond the first element is read.
    /// </summary>
    public class getProductFOBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getProductFOBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0. The base class state, such as UserState, is set once in the
    /// constructor and does not depend on the array.
    /// </summary>
    public class getBranchListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBranchListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0, single slot.
    /// </summary>
    public class getClientAngleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getClientAngleCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0; compare getClientCompletedEventArgs below, which reads three
    /// positions.
    /// </summary>
    public class getClientListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getClientListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Three slots: Model.clsZipFile at 0 for Result, then strings at 1 for ClientExistMessage and
    /// at 2 for TransDateCheck. Because both string slots share a type, writing them in reverse
    /// order goes unnoticed by the casts and just swaps the two values.
    /// </summary>
    public class getClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1 as string. An empty string and null are both returned as stored, with no
        /// conversion between them.
        /// </summary>
        public string ClientExistMessage {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2 is the highest read here, so a two-element array breaks only this property.
        /// </summary>
        public string TransDateCheck {
            get {
                return ((string)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0, with no further slots.
    /// </summary>
    public class getDPCodesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getDPCodesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0; the insert and update class below reads a string from the same
    /// index.
    /// </summary>
    public class getDeliveryRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getDeliveryRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0, read again on every access of Result.
    /// </summary>
    public class InsertUpdateDeliveryRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public InsertUpdateDeliveryRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0, single slot.
    /// </summary>
    public class getSecuritytoNBFCCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getSecuritytoNBFCCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two-slot layout, with Model.clsZipFile at 0 and List&lt;string&gt; at 1; the export class
    /// below has only the first slot.
    /// </summary>
    public class getInterMktShortCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getInterMktShortCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Same index-1 List&lt;string&gt; read as the other RoleButton properties, and the list is
        /// likewise shared rather than copied.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0 only, so a list at index 1 is ignored.
    /// </summary>
    public class ExportIntMktShortCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public ExportIntMktShortCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The constructor parameter is spelled userstate. It is passed by position to the base, so it
    /// lands in UserState exactly as in the classes that spell it userState.
    /// </summary>
    public class getSebiMtfSqrOffCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getSebiMtfSqrOffCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0, with the same lower-case userstate parameter as the class
    /// above.
    /// </summary>
    public class getipoallocationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getipoallocationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// String at index 0, with the same constructor shape as its get counterpart above.
    /// </summary>
    public class saveipoallocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public saveipoallocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// String at index 0; nothing else is exposed.
    /// </summary>
    public class ExProcTurnbrokrestoremktprocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public ExProcTurnbrokrestoremktprocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Three slots: Model.clsZipFile at 0, string tcOutputfile at 1 and Model.clsZipFile
    /// vFileDetail at 2. The same property name vFileDetail sits at index 1 in
    /// GetJvForReversalFinanceCompletedEventArgs, so code moving between the two must not assume a
    /// fixed position for it.
    /// </summary>
    public class NonEligibleScripsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public NonEligibleScripsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string tcOutputfile {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Index 2. A two-element array makes this throw IndexOutOfRangeException while Result and
        /// tcOutputfile still work.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0, single slot.
    /// </summary>
    public class mtfstockmovementCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public mtfstockmovementCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0; getcompaylistCompletedEventArgs further down has the same
    /// layout.
    /// </summary>
    public class getCompanyListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getCompanyListCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two slots, both Model.clsZipFile, with Result at 0 and vFileDetail at 1. Since the types
    /// match, swapping the two slots passes both casts and silently exchanges the values.
    /// </summary>
    public class GetJvForReversalFinanceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetJvForReversalFinanceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1 here, not index 2 as in NonEligibleScripsCompletedEventArgs.
        /// </summary>
        public Model.clsZipFile vFileDetail {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0; the non-POA class below has the identical layout.
    /// </summary>
    public class getCustodialTradesPOARequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getCustodialTradesPOARequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Same layout as the POA request class above: Model.clsZipFile at index 0.
    /// </summary>
    public class getCustodialTradesNonPOARequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getCustodialTradesNonPOARequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0. Here the set prefix goes with a string result, unlike
    /// setOfferForSaleRequestCompletedEventArgs below.
    /// </summary>
    public class setCustodialTradesPOARequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public setCustodialTradesPOARequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0, single slot.
    /// </summary>
    public class getcompaylistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getcompaylistCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0; the update class below reads a string there.
    /// </summary>
    public class getOFSTrntrfdetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getOFSTrntrfdetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// String at index 0, single slot.
    /// </summary>
    public class UpdateOfsTrftranCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public UpdateOfsTrftranCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Despite the set prefix, index 0 is cast to Model.clsZipFile, so a string there throws
    /// InvalidCastException.
    /// </summary>
    public class setOfferForSaleRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public setOfferForSaleRequestCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two Model.clsZipFile slots, with Result at 0 and ExportDataView at 1. A swap of the two is
    /// not caught by the casts.
    /// </summary>
    public class OfferForSellExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public OfferForSellExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1. If the array has one element only, this throws IndexOutOfRangeException while
        /// Result still works.
        /// </summary>
        public Model.clsZipFile ExportDataView {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// String at index 0, single slot.
    /// </summary>
    public class UpdateClDailytraneditCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public UpdateClDailytraneditCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Reads a List&lt;Model.tblld&gt; from index 0 and a string from index 1. The list is returned
    /// as stored, so changes made through it show in later reads. A list of another element type at
    /// index 0 throws InvalidCastException.
    /// </summary>
    public class CheckSoftwareInstalledCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public CheckSoftwareInstalledCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public System.Collections.Generic.List<Model.tblld> Result {
            get {
                return ((System.Collections.Generic.List<Model.tblld>)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Index 1 as string. A one-element array makes this throw IndexOutOfRangeException while
        /// Result still works.
        /// </summary>
        public string IsSoftwareUsed {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0, single slot.
    /// </summary>
    public class getClearingExchdetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getClearingExchdetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Model.clsZipFile at index 0, with the same lower-case userstate parameter as its get
    /// counterpart.
    /// </summary>
    public class setSebiMtfSqrOffCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public setSebiMtfSqrOffCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0; userstate again goes straight to the base.
    /// </summary>
    public class CheckcusaaccountCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public CheckcusaaccountCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// Model.clsZipFile at index 0. This class takes userstate while the set class below spells it
    /// userState, which makes no difference to behaviour.
    /// </summary>
    public class getLotbrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getLotbrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userstate) : 
                base(error, cancelled, userstate) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// String at index 0, the common single-slot save layout.
    /// </summary>
    public class setLotbrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public setLotbrokCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }
}
